/*
 * Bit flags giving the reasons a driver failed to start or attach to a calibrator; several can be
 * set at once, e.g. CALIBRATOR_NO_RESPONSE | HARDWARE_ERROR = 0x0880.
 */
using System;

namespace IPC
{
	[FlagsAttribute]
	public enum Reasons : short
	{
		NO_ERROR = 0,
		REQUIRED_DRIVER_NOT_DEFINED = 0x0001,
		SERIALPORT_INITIALIZATION = 0x0002,
		REQUIRED_DLL_NOT_FOUND = 0x0004,
		INITIALIZATION_FUNCTION_MISSING = 0x0008,
		CLOSING_FUNCTION_MISSING = 0x0010,
		DRIVER_FUNCTION_MISSING = 0x0020,
		TRANSFERRING_FUNCTION_MISSING = 0x0040,
		CALIBRATOR_NO_RESPONSE = 0x0080,
		DRIVER_DOESNT_SUPPORT_CALIBRATOR = 0x0100,
		UNSUPPORTED_CALIBRATOR_VERSION = 0x0200,
		INITIALIZATION_BCP_ERROR = 0x0400,
		HARDWARE_ERROR = 0x0800,
		NO_QCAL_OPTION = 0x1000,
		AUTO_DETECTION_RESULT = 0x4000,
		/// <summary>
		/// The OR of every defined flag, 0x5FFF, which leaves bit 0x2000 unset.
		/// </summary>
		All = 0x5FFF
	}
}
