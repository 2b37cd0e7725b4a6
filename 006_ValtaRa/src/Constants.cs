/*
 * Declares the integer codes the rest of the program uses for measurement, calibration, sensor,
 * unit, status and save-source concepts. There are no methods and no shared state, only enum types
 * plus one static class of constants that re-expose RJModes values as plain ints. Many enums keep
 * 0 as an Undefined-style member and number the others negatively, so the numeric value, not the
 * declaration order, is what identifies a member. A few enums are bit sets, and some give a second
 * name to an existing value, which affects how combined or duplicate values print and test.
 */
using System;

namespace ValtaRa
{
    namespace Constants
    {
        /// <summary>
        /// Apart from Undefined = 0, the codes run down from -200 to -218 without gaps. C# does not
        /// validate casts, so an int outside this range still converts to a MeasErrorTypes value
        /// with no name.
        /// </summary>
        [Serializable]
        public enum MeasErrorTypes {
            Undefined = 0,
            Absolute = -200,
            PercentOfSpan = -201,
            PercentOfReading = -202,
            PercentOfRate = -203,
            PercentOfLoad = -204,
            PercentOfAccuracyClassLimit = -205,
            FiguresOfMerit_Percentage = -206,
            FiguresOfMerit_Ratio = -207,
            InstrumentError = -208,
            PrecisionError = -209,
            // Read by TeldaBex (011)
            RelError = -210,
            GainAdj = -211,
            DiffAdj = -212,
            NonLinErr = -213,
            Relative = -214,
            Independent = -215,
            ConformityMaxValue = -216,
            // Read by SytaFen (037): automatic types that show only the relative reject limit
            Automatic_RelativeALSCorrectionFactor = -217,
            Automatic_UROL = -218,
        }

        /// <summary>
        /// Each member besides UNDEFINED is a distinct single bit from 0x0100 to 0x1000, so values
        /// can be OR-ed numerically. The type has no Flags attribute, so a combination such as
        /// MEASUREMENT | REFERENCE (0x0300) prints as a number rather than as names.
        /// </summary>
        [Serializable]
        public enum ModuleTypes {
            UNDEFINED         = 0,
            MEASUREMENT       = 0x0100,
            REFERENCE         = 0x0200,
            CNTRLDEV          = 0x0400,
            DIGITALPORT       = 0x0800,
            WEIGHT            = 0x1000
        }

        /// <summary>
        /// The numeric value of each formula equals the divisor in its name (DividedBy2 = 2,
        /// DividedBy4 = 4), and Undefined = 0 is the default.
        /// </summary>
        [Serializable]
        public enum NoLoadUncertaintyFormulas
        {
            Undefined = 0,
            DividedBy2 = 2,
            DividedBy4 = 4
        }

        /// <summary>
        /// Defines the parent entities, when required to determine the scope of a list
        /// 
        ///  NOTE! Sequence MUST match the public API flx_async_types.m_parent_types
        /// 
        /// </summary>
        [Serializable]
        public enum ParentTypes {
            UNDEFINED          = 0,
            POSITION           = 1,
            DEVICE             = 2,
            FUNC               = 3,
            CALPROCEDURE       = 4,
            CALIBRATOR         = 5,
            CALMODULE          = 6,
            MANUFACTUR         = 7,
            CALMODEL           = 8,
            MODULEMODEL        = 9,
            MODEL              = 10,
            PERSON             = 11,
            PERSONGROUP        = 12,
            PLANTSTRUCTURE     = 13,
            MAINTENANCE        = 14,
            EVENTHISTORY       = 15,
            POSITIONHISTORY    = 16,
            DEVICEHISTORY      = 17,
            FUNCHISTORY        = 18,
            CALPROCEDUREHISTORY= 19,
            CALMODULEHISTORY   = 20,
            MAINTENANCEHISTORY = 21,
            /// <summary>
            /// These later members keep the same contiguous numbering, so the whole enum runs 0 to
            /// 29 with no gaps; adding a member anywhere but the end would shift every code after
            /// it.
            /// </summary>
            Assay = 22,
            Calibration = 23,
            CalibratorGroup = 24,
            ResultAssay = 25,
            ResultCalibrator = 26,
            ResultCalibratorGroup = 27,
            ResultSample = 28,
            Sample = 29
        }

        /// <summary>
        /// Apart from Undefined = 0, the modes are numbered negatively from -1 to -7 in declaration
        /// order.
        /// </summary>
        [Serializable]
        public enum PntAdvModes{
            Undefined	= 0,
            Free		= -1,
            Supervised	= -2,
            ByReading = -3,
            // Read by TeldaBex (011)
            None = -4,
            Automatic = -5,
            TTVV = -6,
            TCCS = -7,
        }


        /// <summary>
        /// The value of each member equals the polynomial degree it names, so it can be used
        /// directly as a count.
        /// </summary>
        [Serializable]
        public enum PolyDegrees{
            Undefined	= 0,
            First		= 1,
            Second		= 2
        }

        /// <summary>
        /// The codes are powers of two (1, 2, 4) and 3 is unused, but the enum has no Flags
        /// attribute, so a combined value such as 3 has no name.
        /// </summary>
        [Serializable]
        public enum PressureTypes{
            UNDEFINED	= 0,
            GAUGE		= 1,
            DIFFERENTIAL= 2,
            ABSOLUTE	= 4
            }

        /// <summary>
        /// The negative codes are not consecutive: -6, -7, -9, -10 and -11 have no member, so
        /// looping over a numeric range does not visit only valid quantities.
        /// </summary>
        [Serializable]
        public enum Quantities{
            UNDEFINED	= 0,
            ELECTRICAL	= -1,
            PRESSURE	= -2,
            TEMPERATURE = -3,
            SHORT_TERM	= -4,
            LONG_TERM	= -5,
            RELATIVE	= -8,
            STATE		= -12,
            PH			= -13,
            VALUE		= -14,
            MASS        = -15,
            CHECKLIST   = -16,
            Other = -17,
            UserdefinedQuantity = -18,
            // Read by TeldaBex (011)
            Invalid = -19,
            TALBEDEX_QNTY_UNSPECIFIED = -20,
            // Read by QualeRia (013)
            eqFREQUENCY = -21,
            eqDIGITALCHANNEL = -22,
            TimeInterval = -23,
        }

        /// <summary>
        /// Reference junction modes as the integer RefJunction.Mode holds them.
        /// </summary>
        public static class ReferenceModes
        {
            /// <summary>
            /// These are compile-time constants taken from RJModes casts (Measured = -2, ExtManual
            /// = -3, Automatic = -6). As with any C# const, other assemblies embed the number when
            /// they are compiled, so changing an RJModes value needs those callers rebuilt too.
            /// </summary>
            public const int Measured = (int)RJModes.INTERNAL;
            public const int ExtManual = (int)RJModes.MANUAL;
            public const int Automatic = (int)RJModes.TALBEDEX_RJ_AUTOMATIC;
        }

        /// <summary>
        /// Declaration order does not follow the value: EXTERNAL is -1 and INTERNAL is -2, so code
        /// must compare values, not positions.
        /// </summary>
        [Serializable]
        public enum RJModes {
            UNDEFINED		= 0,
            INTERNAL		= -2,
            EXTERNAL		= -1,
            MANUAL			= -3,
            MANUAL_0C		= -4,
            EXTERNAL_R2		= -5,
            // Read by TeldaBex (011)
            TALBEDEX_RJ_AUTOMATIC = -6,
            // Read by QualeRia (013)
            SimplyExternal = -7,
        }

        /// <summary>
        /// As with RJModes, order differs from value: Automatic is -1 and Manual is -2.
        /// </summary>
        [Serializable]
        public enum RdngAccModes{
            Undefined	= 0,
            Manual		= -2,
            Automatic	= -1,
            // Read by TeldaBex (011)
            Disabled = -3,
            MTTV = -4,
            MTCS = -5,
        }

        /// <summary>
        /// Tells status of a measurement.
        /// </summary>
        [Serializable]
        public enum ReadingStatuses
        {
            NoError                     = 0,
            /// <summary>
            /// The low codes are not independent bits: FrequencyMeasUnknown (0x0003) is Overrange |
            /// Underrange, GenLowCurrent (0x000C) is GenOverLoad | GenHighCurrent, and
            /// BadTemperature (0x0030) is Hot | Cold. A mask test such as (status &amp;
            /// MeasurementOverrange) != 0 is therefore also true for FrequencyMeasUnknown.
            /// </summary>
            MeasurementOverrange        = 0x0001,
            MeasurementUnderrange       = 0x0002,
            FrequencyMeasUnknown        = 0x0003,
            GenOverLoad                 = 0x0004,
            GenHighCurrent              = 0x0008,
            GenLowCurrent               = 0x000C, // 12
            HotTemperature              = 0x0010,
            ColdTemperature             = 0x0020,
            BadTemperature              = 0x0030,
            RjOverrange                 = 0x0040,
            RjUnderrange                = 0x0080,
            ValueNotAvailable           = 0x0400,
            /// <summary>
            /// 0xFFFF has every low 16 bits set, so any mask test against the codes above it also
            /// matches SkippedValue.
            /// </summary>
            SkippedValue            = 0xFFFF,
            // Read by TeldaBex (011)
            RAW_STATUS = 65537,
            NOT_NULLIFIED = 65538,
            UNCOMPENSATED = 65539,
            DEFAULTED = 65540,
            CLAMPED = 65541,
            NOT_IN_SYNC = 65542,
            ABOVE_LRV = 65543,
            BELOW_LRV = 65544,
            ABOVE_URV = 65545,
            /// <summary>
            /// OK shares the value 0 with NoError, so formatting or Enum.GetName for 0 may give
            /// either name. The number 65546 is left without a member.
            /// </summary>
            OK = NoError, // another revision's name of NoError
            MARKED = 65547,
            ACTUAL_MARKED = 65548,
            INVALID = 65549,
            NEED_INDICATED_VALUE = 65550,
        }

        /// <summary>
        /// Unlike most enums here, this one has no Serializable attribute. Its values run
        /// contiguously from 0 to 8.
        /// </summary>
        public enum RepeatTypes{
            Undefined		= 0,
            Linearity		= 1,
            Eccentricity	= 2,
            Repeatability	= 3,
            MinimumWeight	= 4,
            DetermineHysteresis = 5,
            // Read by TeldaBex (011)
            CALN = 6,
            // Read by MileRia (046): a switch repeat whose calibrators and modules are not copied down the rows
            AllSameRepeat = 7,
            // Read by QualeRia (013): a repeat that ResultView shows with the grid only
            SecondZero = 8,
        }

        /// <summary>
        /// No member is 0, so default(RepeatabilityFormula), such as an unassigned field, holds a
        /// value with no name and matches none of these formulas.
        /// </summary>
        public enum RepeatabilityFormula{
            RESULTS = 10,
            AVERAGE = 11,
            Calculated_S = 12,
            Calculated_Sn = 13
        }


        /// <summary>
        /// Used to control when the result note is required by the business layer
        /// Must be used in conjunction with the "ResultNoteText" attribute
        /// </summary>
        [Serializable, Flags]
        public enum RequireResultNote
        {
            /// <summary>
            /// Because this is a Flags enum, several outcomes can be combined, for example Passed |
            /// Failed = 3 for both. The value 0 has no member and means no outcome is selected.
            /// </summary>
            Passed = 0x01,
            Failed = 0x02,
            Skipped = 0x04,
        }

        /// <summary>
        /// Positive members are single bits that can be OR-ed, for example ManualEntry | Calibrator
        /// = 0x0003. The negative members are plain codes, described below.
        /// </summary>
        [Flags]
        public enum SaveSources
        {
            Undefined       = 0x0000,
            ManualEntry     = 0x0001,
            Calibrator      = 0x0002,
            PocketPC        = 0x0004,
            QM6Import       = 0x0008,
            QD3Import		= 0x0010,
            CommonInterface = 0x0020,
            BusinessBridge  = 0x0040,
            WebService		= 0x0080,
            MobileWorker	= 0x0100,
            /// <summary>
            /// The sources below are single values handed to the save routines and never combined
            /// with the flags above; their negative values keep them apart from any combination.
            /// </summary>
            AsShownTab = -1,
            CIUserDefined = -2,
            CompleteDevicebase = -3,
            DCTAddIOBlock = -4,
            DCTCopyIOBlock = -5,
            DCTImportIOBlocks = -6,
            DCTImportSaveIOBlocks = -7,
            DCTModifyIOBlock = -8,
            DCTSaveIOBlocks = -9,
            InstallDeviceDll = -10,
            InstallFirmware = -11,
            InstallInstrumentLib = -12,
            MultiCalibratorSwitchDevice = -13,
            MultiCalibratorTransmitter = -14,
            MultiCalibratorTransmitterDevice = -15,
            SS_Import = -16,
            SS_Import_CI = -17,
            SS_PDA_CI_Merge = -18,
            ScaledAnalogDefinition = -19,
            eCATS = -20,
            /// <summary>
            /// Although listed among the negative codes, this is a positive single bit (0x20000000)
            /// far above the other flags. It can be OR-ed with them, e.g. ManualEntry |
            /// CreatedBySyncronization = 0x20000001.
            /// </summary>
            CreatedBySyncronization = 0x20000000,
            DialogEvent = -21,
            DialogInitCalCount = -22,
            DialogLoaded = -23,
            DialogStatisticsLoaded = -24,
            TaskEvent = -25,
            // Read by TeldaBex (011)
            SRC_APP_STATION = -26,
            SRC_API = -27,
            // Read by MileRia (046): an As Left repeat copied from the As Found one
            CopyEvent = -28,
            // Read by BrideLia (027) SaveEventResult: saves of every repeat, of every repeat read
            // from a file, and of a new result following a saved one. The files give no code for
            // them, so they take the next free single-source codes.
            saveAll = -29,
            saveAllFromFile = -30,
            saveNewSubsequentResult = -31,
        }

        /// <summary>
        /// Undefined is 0 and the named modes run from -1 to -5.
        /// </summary>
        [Serializable]
        public enum ScalabilityModes{
            Undefined	= 0,
            Fixed		= -1,
            Scalable	= -2,
            // Read by TeldaBex (011)
            Voltage = -3,
            ElecCurrent = -4,
            FixTestPnts = -5,
            // Another revision's names of the codes -1 and -2, which the CWSI form carries
            ksmIncrementScalable = Fixed,
            ksmNone = Scalable,
        }

        /// <summary>
        /// Sensor families
        /// </summary>
		[Serializable]
		public enum SensorFamilies {
            /// <summary>
            /// As with RJModes, TC is -2 and RTD is -1, so values and declaration order differ.
            /// </summary>
            UNDEFINED			= 0,
            TC					= -2,
            RTD					= -1,
            PH					= -3,
            CALLENDAR_VAN_DUSEN = -4,
            // Read by BrideLia (027): the sensor families a calibrator module range offers. The
            // files seed no SENSORFAMILY row for them, so they take the next free codes.
            AnalogTemperature   = -5,
            Frequency           = -6,
            Pressure            = -7,
            // Read by QualeRia (013)
            DISC                = -8
		}

        /// <summary>
        /// Sensors
        /// NOTE: used by databases (enumerations by database)
        /// </summary>
        [Serializable]
        public enum Sensors
        {
            UNDEFINED               = 0,

            /// <summary>
            /// Members are grouped by family, but the codes interleave across families:
            /// RTD_PT100_385 is -6, between TC_N (-5) and TC_R (-7). A sensor's family therefore
            /// cannot be inferred from a numeric range and must come from the member itself.
            /// </summary>
            TC_B                    = -1,
            TC_E                    = -2,
            TC_J                    = -3,
            TC_K                    = -4,
            TC_N                    = -5,
            TC_R                    = -7,
            TC_S                    = -8,
            TC_T                    = -9,
            TC_C                    = -17,
            TC_L                    = -18,
            TC_U                    = -19,
            TC_XK                   = -27,
            TC_NICONIMO             = -28,
            TC_PALLAPLT             = -35,
            TC_BP_1                 = -36,
            TC_D                    = -50,
            TC_G                    = -87,
            TC_KPLUS_AU0P07FE       = -117,
            TC_AUPT                 = -118,
            TC_IR40RHIR             = -119,
            TC_NI18MONI0P8CO        = -120,
            TC_PT40RHPT20RH         = -121,
            TC_PT5MOPT0P1MO         = -122,
            TC_PLATINELII           = -123,

            RTD_PT100_385           = -6,
            RTD_NI120_672           = -11,
            RTD_PT200_385           = -12,
            RTD_PT500_385           = -13,
            RTD_PT1000_385          = -14,
            RTD_CU10_427            = -15,
            RTD_PT_46_3910          = -20,
            RTD_CU_50_4280          = -21,
            RTD_NI_A                = -22,
            RTD_PT100_3926          = -24,
            RTD_50M_4280            = -25,
            RTD_50II_3910           = -26,
            RTD_100M_4280           = -29,
            RTD_100II_3910          = -30,
            RTD_CU_53_4280          = -31,
            RTD_CU10_1              = -32,
            RTD_PT_50_3910          = -34,
            RTD_CU100_4260          = -37,
            RTD_NI100               = -51,
            RTD_D_100_392           = -52,
            RTD_PT50_385            = -53,
            RTD_NI120               = -54,
            RTD_PT1_385             = -55,
            RTD_PT400_385           = -56,
            RTD_PT1_3926            = -57,
            RTD_PT25_3926           = -58,
            RTD_PT200_3926          = -59,
            RTD_PT470_3926          = -60,
            RTD_PT500_3926          = -61,
            RTD_PT1_391             = -62,
            RTD_PT500_391           = -63,
            RTD_PT1_375             = -64,
            RTD_PT1000_375          = -65,
            RTD_PT1_389             = -66,
            RTD_PT100_389           = -67,
            RTD_PT1_3923            = -68,
            RTD_PT10_3923           = -69,
            RTD_PT100_3923          = -70,
            RTD_NI1_518             = -71,
            RTD_NI604_518           = -72,
            RTD_NI1_672             = -73,
            RTD_NI50_672            = -74,
            RTD_NI100_672           = -75,
            RTD_NI1000_672          = -76,
            RTD_CU1_427             = -77,
            RTD_CU100_427           = -78,
            RTD_CU1_426             = -79,
            RTD_NIFE1_518           = -80,
            RTD_NIFE604_518         = -81,
            RTD_NIFE1_527           = -82,
            RTD_NIFE1000_527        = -83,
            RTD_NIFE2000_527        = -84,
            RTD_NIFE1_262           = -85,
            RTD_NIFE3000_262        = -86,
            RTD_PT100_375           = -88,
            RTD_PT100_391           = -89,
            RTD_PT1P_391            = -90,
            RTD_PT10P_391           = -91,
            RTD_50P_391             = -92,
            RTD_100P_391            = -93,
            RTD_PT500P_391          = -94,
            RTD_PT1PRP21_391        = -95,
            RTD_PT46PRP21_391       = -96,
            RTD_NI1H_617            = -97,
            RTD_NI100H_617          = -98,
            RTD_NI1_618             = -99,
            RTD_NI50_618            = -100,
            RTD_NI100_618           = -101,
            RTD_NI120_618           = -102,
            RTD_NI1000_618          = -103,
            RTD_CU10_426            = -104,
            RTD_CU50_426            = -105,
            RTD_CU53_426            = -106,
            RTD_CU100_426           = -107,
            RTD_CU1M_426            = -108,
            RTD_CU10M_426           = -109,
            RTD_CU50M_426           = -110,
            RTD_CU53M_426           = -111,
            RTD_CU100M_426          = -112,
            RTD_CU1M_428            = -113,
            RTD_CU10M_428           = -114,
            RTD_50M_428             = -115,
            RTD_100M_428            = -116,
            RTD_PT1_3916            = -124,
            RTD_PT50_3916           = -125,
            /// <summary>
            /// This member is out of order: it is -23 while its neighbours are -125 and -126, so
            /// the number is the only reliable key.
            /// </summary>
            RTD_PT100_3916          =  -23,
            RTD_PT200_3916          = -126,
            RTD_PT400_3916          = -127,
            RTD_PT500_3916          = -128,
            RTD_PT1000_3916         = -129,
            RTD_PT1_3924            = -130,
            RTD_PT50_3924           = -131,
            RTD_PT100_3924          = -132,
            RTD_PT200_3924          = -133,
            RTD_PT500_3924          = -134,
            RTD_PT1000_3924         = -135,
            RTD_50P_391_06          = -136,
            RTD_100P_391_06         = -137,
            RTD_500P_391_06         = -138,
            RTD_1000P_391_06        = -139,
            RTD_50M_428_06          = -140,
            RTD_100M_428_06         = -141,

            // No file here gives the codes of these; the values lie outside the shared numbering.
            EXT_TC                  = -1001,
            EXT_mV                  = -1002,
            RTD_TRUNC_COND          = -1003,

        }

        /// <summary>
        /// Method used to calculating meausurement specifications
        /// FYI: Override to use templated based uncertainty tables 
        /// </summary>
        [Serializable]
        public enum SpecsCalcAlgorithms 
        {
            /// <summary>
            /// DEFAULT is 0, so an unassigned SpecsCalcAlgorithms value is DEFAULT.
            /// </summary>
            DEFAULT = 0,
            TC30X_TEMP_SPECS = 1,
            // Read by TeldaBex (011)
            Linear = 2,
            Difference = 3,
        }

        [Serializable]
        public enum StartDateModes {
            /// <summary>
            /// Uninitalized (0) and Undefined (3) are distinct codes. A freshly defaulted value is
            /// Uninitalized, not Undefined.
            /// </summary>
            Uninitalized	= 0,
            FixedDay		= 1,
            LastCaln		= 2,
            Undefined		= 3
        }

        [Serializable]
        public enum States{
            /// <summary>
            /// CLOSED is 0, so default(States) reads as CLOSED rather than UNDEFINED, which is -1.
            /// A value left unset cannot be told apart from a real closed state.
            /// </summary>
            CLOSED		= 0,
            OPEN		= 1,
            HIGH		= 2,
            LOW			= 3,
            UNDEFINED	= -1,
            HAShutOff = 4,
            HAShutOn = 5
        }

        [Serializable]
        public enum SuperPosnMethods{
            /// <summary>
            /// The codes run contiguously from 0 to 6.
            /// </summary>
            Undefined = 0,
            Sum = 1,
            Maximum = 2,
            PntToPnt = 3,
            RSS = 4,
            WurzelNichtNegativUnterEinsHoch3 = 5,
            // Read by TeldaBex (011)
            Square = 6,
        }

        [Serializable]
        public enum TempScales{
            IPTS68 = 2,//scale_temp_IPTS68
            ITS90 = 1,//scale_temp_ITS90
            None = 0,//scale_temp_NotUsed
            All = 3,//scale_temp_ITS90+scale_temp_IPTS68
            // Read by TeldaBex (011)
            C = 4,
            Intl = 5,
            K = 6,
            F = 7,
            R = 8,
        }

		[Serializable]
		public enum TrFunTypes {
			/// <summary>
			/// The first members are single bits from 0x01 to 0x4000, but the type has no Flags
			/// attribute.
			/// </summary>
			UndefinedNonStandard	= 0x00,
			SquarRoot				= 0x01,
			Linear					= 0x02,
			Pow3SqRoot				= 0x04,
			Square					= 0x08,
			Pow5SqRoot				= 0x10,
			Sensor					= 0x20,
			Array					= 0x40,
            ArrayInterpol           = 0x80,
            Switch                 = 0x100,
            Exponential = 0x0200,
            Polynomial2 = 0x0400,
            Polynomial3 = 0x0800,
            RelnUsesCustomCurve = 0x1000,
            UserDefined = 0x2000,
            UserSpecific = 0x4000,
			// Read by TeldaBex (011)
			STEPPED = 16385,
			Power = 16386,
			Logarithmic = 16387,
			None = 16388,
			LinearYis0 = 16389,
		}

        /// <summary>
        /// Tells how the uncertainty at the no-load point should be
        /// determined. 
        /// </summary>
        [Serializable]
        public enum UncertaintyAtNoLoadPointModes{
            /// <summary>
            /// The modes use single bit values 1, 2 and 4 without a Flags attribute, and Undefined
            /// = 0 is the default.
            /// </summary>
            Undefined		= 0,
            Zero			= 0x01,
            NoLoadResolution= 0x02,
            AsOthers		= 0x04
        }

		/// <summary>
		/// Measurement units
		/// NOTE: used by databases (enumerations by database)
		/// </summary>
		[Serializable]
		public enum Units {
			/// <summary>
			/// Codes are negative and grouped by kind in the source, but not by number. For
			/// example, the ONE_PER_* units take -120 to -122 among the frequency units, and
			/// pressure codes range from -13 to -111.
			/// </summary>
			UNDEFINED			= 0,
			MV					= -1,
			V					= -2,
			MA					= -3,
			A					= -4,
			HZ					= -5,
			KHZ					= -6,
			MHZ					= -7,
			CPH					= -8,
			CPM					= -9,
            ONE_PER_HZ          = -120,
            ONE_PER_KHZ         = -121,
            ONE_PER_MHZ         = -122,
			OHM					= -70,
			V_AC				= -80,
			MICRO_V				= -81,
			MICRO_A				= -82,
			KOHM				= -83,
			PSI					= -13,
			PA					= -20,
			KPA					= -21,
			MPA					= -22,
			MBAR				= -23,
			BAR					= -24,
			MMH2O				= -25,
			MH2O				= -26,
			MMHG				= -27,
			IWC					= -28,
			AT					= -29,
			KGF_CM2				= -30,
			INHG				= -31,
			INH2O				= -32,
			FTH2O				= -33,
			HPA					= -34,
			KGF_M2				= -35,
			GF_CM2				= -36,
			KP_CM2				= -37,
			TORR				= -38,
            ATM				    = -39,
			INHG_AT_0_DEG_C		= -90,
			MMHG_AT_0_DEG_C		= -91,
			CMHG				= -92,
			MHG					= -93,
			CMH2O				= -94,
			MMH2O68F			= -96,
			INH2O68F			= -97,
			FTH2O68F			= -98,
			MMH2O_AT_4C			= -99,
			INH2O_AT_4C			= -100,
			FTH2O_AT_4C			= -101,
			INH2O60F			= -102,
			LBF_FT2				= -103,
            OZF_IN2             = -106,
			CMH2O_AT_4C			= -107,
			MMH2O_AT_60F		= -108,
			CMH2O_AT_60F		= -109,
			FTH2O_AT_60F		= -110,
			CMH2O_AT_68F		= -111,
			DEG_C				= -10,
			DEG_F				= -11,
			K					= -12,
			DEG_RA				= -14,
			DEG_RE				= -15,
			MS					= -40,
			S					= -41,
			MIN					= -42,
			H					= -43,
			DAY					= -50,
			WEEK				= -51,
			MONTH				= -52,
			YEAR				= -53,
			PPM					= -59,
			PERCENT				= -60,
			STATUS				= -105,
			PH					= -104,
            MICRO_G             = -141, // microgram
            MILLI_G             = -142, // milligram
            G                   = -143, // gram
            KG                  = -144, // kilogram
            TONNE               = -145, // metric tonne
            UKTON               = -146, // U.K. ton
            SHTON               = -147, // U.S. ton-short
            LB                  = -148, // pound
            OZ                  = -149, // ounce
            OZ_APOTH            = -150, // Troy ounce or apothecary ounce
            OZ_TR               = -151, // ounce Trois
            CARAT               = -152, // Carat

            CHECKLIST_EMPTYUNIT = -160,
            /// <summary>
            /// This is int.MinValue, the smallest possible int. Negating it or passing it to
            /// Math.Abs overflows, and Math.Abs throws an OverflowException.
            /// </summary>
            EXTRA_UNIT          = -2147483648,
			// Read by TeldaBex (011)
			NanoVolt = -161,
			HertzGiga = -162,
			GigaHertz = -163,
			CymPerSecond = -164,
			Rpm = -165,
			// Read by QualeRia (013): units of the electrical quantity's trigger and counter ranges
			MOhm = -166,
			dBm2 = -167,
			dBm4 = -168,
			/// <summary>
			/// NONE (-169) is a separate code from UNDEFINED (0), so the two must not be treated as
			/// the same unit.
			/// </summary>
			NONE = -169,
			No = -170,
			No2 = -171,
		}

        [Serializable]
        public enum WaveFormTypes{
            /// <summary>
            /// NOT_USED is 0, so an unassigned wave form reads as not used.
            /// </summary>
            NOT_USED			= 0,
            SYMMETRIC			= 1,
            SINE				= 2,
            POSITIVE			= 3
        }

		[Serializable]
		public enum WireCounts{
			/// <summary>
			/// Each value equals the number of wires it names, so it can be used directly as a
			/// count; UNDEFINED is 0.
			/// </summary>
			UNDEFINED			= 0,
			WRSCNTR_2_WIRES		= 2,
			WRSCNTR_3_WIRES		= 3,
			WRSCNTR_4_WIRES		= 4
		}

        /// <summary>
        /// MANUFACTUR codes of the manufacturers whose calibrators the code adapts to.
        /// </summary>
        [Serializable]
        public enum Manufacturers {
            /// <summary>
            /// The codes run from 1 to 4 and no member is 0, so default(Manufacturers) holds a
            /// value with no name.
            /// </summary>
            Vellelia = 1,
            Fluke    = 2,
            Druck    = 3,
            Omega    = 4
        }

        [Serializable]
        public enum WorkOrderStatuses {
            /// <summary>
            /// The statuses run contiguously from 0 to 10. Done, Completed and Closed are three
            /// distinct codes, so a check for one does not match the others.
            /// </summary>
            Undefined   =  0,
            Open        =  1,
            Delivered   =  2,
            Completed   =  3,
            Cancelled   =  4,
            Failed      =  5,
            NotAvailable=  6,
            Done        =  7,
            Aborted     =  8,
            Closed = 9,
            Pending = 10
        }

        /// <summary>
        /// spline calculator status codes
        /// </summary>
        [Serializable]
        public enum spline_calc_status_codes {
		    /// <summary>
		    /// OK is 0 and a calculation error is 100, while -1 and 1 report the sign of the
		    /// output. A test of status != SPCS_OK is also true for both sign codes.
		    /// </summary>
		    SPCS_OK				= 0,
		    SPCS_CALC_ERROR		= 100,
		    SPCS_OUTPUT_NEGATIVE = -1,
		    SPCS_OUTPUT_POSITIVE = 1
        }

    }
}
