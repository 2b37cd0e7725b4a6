/*
 * Declares numbered codes for programs, options, editions and licence-key errors. The program and
 * option enums number their members consecutively as indices, not as bit masks, and the option
 * enum adds START and END aliases that bound the range 0 to 39.
 */
using System;

namespace VeltaRia
{
	[Serializable]
	public enum ProgramBits : int
	{
		CALDB3_1				= 0,
		HISDB3					= 1,
		PDOC105					= 2,
		CALDB3_2				= 3,
		QM6_1					= 4,
		QM6_2					= 5,
		QM6_3					= 6,
		QM6_4					= 7,
		DPS4					= 8,
		QD3						= 9,
		BATCHCOM				= 10,
		INTECAL_W				= 11,
		QM6_5					= 12,
		ELVILIX						= 13,
		E_H						= 14,
		FREE_2					= 15
	};

	[Serializable]
	public enum DorvelinOptionBits : int
	{
		NON_EVALUATION			= 0,

		CHANGE_MANAGEMENT		= 1,
		REPORT_DESIGN			= 2,
		SCALE_CALIBRATION		= 3,
		HISTORY_TREND			= 4,
		SATELLITE				= 5,
		IMPORT_EXPORT			= 6,
		SERVER					= 7,
		ORACLE					= 8,
		CONFIGURABLE_UI			= 9,
		MAINTENANCE_INSPECTION	= 10,
		WORK_ORDER_HANDLING		= 11,
		FREE_12					= 12,
		FREE_13					= 13,
		FREE_14					= 14,
		FREE_15					= 15,

		FLUKE_COMMUNICATION		= 16,
		DRUCK_COMMUNICATION		= 17,
		DH_COMMUNICATION		= 18,
		OMEGA_COMMUNICATION		= 19,
		POCKET_PC_COMMUNICATION	= 20,
		FILE_COMMUNICATION		= 21,
		LDAP_AUTHENTICATION		= 22,
		MOBILE_SECURITY_PLUS	= 23,
		BMOBILE_COMMUNICATION	= 24,

		FREE_25					= 25,
		FREE_26					= 26,
		FREE_27					= 27,
		FREE_28					= 28,
		FREE_29					= 29,

		FREE_30					= 30,
		FREE_31					= 31,
		FREE_32					= 32,
		FREE_33					= 33,
		FREE_34					= 34,
		FREE_35					= 35,
		FREE_36					= 36,
		FREE_37					= 37,

		LIGHT_VERSION			= 38,
		ENTERPRISE_VERSION		= 39,

		/// <summary>
		/// START and END reuse the values of NON_EVALUATION and ENTERPRISE_VERSION, so turning 0 or
		/// 39 back into a name may give either alias. A loop from START to END covers every option
		/// from 0 to 39.
		/// </summary>
		START					= 0,
		END						= 39,
		/// <summary>
		/// At 40 this member lies just past END, so a loop from START to END skips it.
		/// </summary>
		NON_EVALUATION_REAL_NAME= 40
	}

	[Serializable]
	public enum DorvelinVersionType : int
	{ 
		ELVILIX_LIGHT_VERSION			= 0,
		ELVILIX_PROFESSIONAL_VERSION	= 1,
		ELVILIX_ENTERPRISE_VERSION		= 2,
	}

	[Serializable]
	public enum LicenseKeyErrors : int
	{  
		/* General errors codes */
		NO_ERROR				=		0,  
		/// <summary>
		/// Zero means success; the general failures count down from -1 to -12, with -999 set apart.
		/// </summary>
		TIME_OUT				=	 -	1,  
		OUT_OF_RANGE			=	 -	2,  
		PASSWORD_NOT_FOUND		=	 -	3,  
		NOT_MEMOMODULE			=	 -	4,  
		WRITE_OPERATION			=	 -	5,  
		PORT_UNAVAILABLE		=	 -	6,  
		BUFFER_SIZE				=	 -	7,  
		KEY_GENERATION			=	 -	8,  
		INVALID_POINTER			=	 -	9,  
		REMOTE_SCREEN			=	 -	10, 
		TERMINAL_SERVER			=	 -	11, 
		PARAMETER_NOT_VALID		=	 -	12, 
		INVALID_SERVICE			=	-	999,  


		/*********** Win32 Error codes ***********************************************/
		NO_DRIVER				=		-100,  
		/// <summary>
		/// Driver failures are grouped by ranges: -100 to -102 for Win32 drivers, and -110 and -120
		/// upward for DOS driver and memory operations.
		/// </summary>
		READ_DRIVER				=		-101,  
		CLOSE_DRIVER			=		-102,  

		/*********** DOS Errors code *************************************************/
		OPEN_DOS_DRIVER			=		-110, 
		READ_DOS_DRIVER			=		-111, 
		CLOSE_DOS_DRIVER		=		-112, 
		ALLOCATE_DOS_MEM		=		-120, 
		FREEING_DOS_MEM			=		-121, 

		/*********** Actian Errors code *************************************************/

		NOT_CONNECTED	        =		1000,

		/// <summary>
		/// Unlike the other codes, these are positive and start at 1000.
		/// </summary>
		NO_FREE_LICENSES	    =		1001,

		NO_LICENSE	            =		1002

	}
}
