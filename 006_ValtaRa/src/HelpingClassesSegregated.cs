using System;

namespace ValtaRa
{
    /// <summary>
    /// Formats a Value for display; the instance given decides the digits shown.
    /// </summary>
    public delegate string FormatAccordingTodValueDelegate(Value val);

	/// <summary>
	/// Groups transfer function, polynomial degree, error reference side and display error type so
	/// they travel as one value copy.
	/// </summary>
	public struct TemporaryDataBasket
	{
		public ValtaRa.Constants.TrFunTypes Type;
		public ValtaRa.Constants.PolyDegrees PolyDegree;
		public ErrCalculation.ReferenceSides ErrorReferenceSide;
		public ValtaRa.Constants.MeasErrorTypes DispErrType;
	}
}

namespace ValtaRa.Constants
{
	/// <summary>
	/// Numbers 1 to 9 follow the order of the limit classes in AccuracyClassErrorLimits; CUSTOM has
	/// no table there.
	/// </summary>
	[Serializable]
	public enum AccuracyClasses : int
	{
		UNDEFINED = 0,
		OIML_CLASS_I = 1,
		OIML_CLASS_II = 2,
		OIML_CLASS_III = 3,
		OIML_CLASS_IV = 4,
		HB44_CLASS_I = 5,
		HB44_CLASS_II = 6,
		HB44_CLASS_III = 7,
		HB44_CLASS_IIIL = 8,
		HB44_CLASS_IV = 9,
		CUSTOM = 10,
		// Read by QualeRia (013): the fixed-table classes of the scale reject limits (CalProcedure)
		PI_5Ds = 11,
		PI_6Cs = 12,
		PI_7F1s = 13,
		PI_8F2s = 14,
		PI_9M = 15,
		Class_0_5 = 16,
		Class_1 = 17,
		Class_2 = 18,
		Class_3 = 19,
	}

	[Serializable]
	public enum ActivationDirections : int
	{
		INCREASE = 0,
		DECREASE = 1
	}

	/// <summary>
	/// There are various errors that cannot be attributed to the instrument
	/// because the whole calibration procedure has been performed in a faulty manner
	/// </summary>
	public enum AdditionalErrorStatuses : int
	{
		NoAdditionalError = 0,
		PassedAdjust = 1,
		PassedDoNotAdjust = 2,
		FailedExceptionReport = 3
	}

	[Serializable]
	public enum AuditTrailStates : int
	{
		UNDEFINED = 0,
		ALL = 1,
		REVIEWED = 2,
		NOTREVIEWED = 3
	}

	[Serializable]
	public enum CalPointsStd : int
	{
		UNDEFINED = 0,
		SPANVALUES = 1,
		STANDARDIZED = 2,
		PERCENT = 3,
		Fixed = 4,
		Variable = 5,
		// Read by TeldaBex (011)
		kcp10Points = 6,
		kcpUserDefined = 7,
	}

	[Serializable]
	public enum CalibratorOverdueWarning : int
	{
		UNDEFINED = 0,
		NO = 1,
		YES = 2
	}

	[Serializable]
	public enum CalibratorSortOrder : int
	{
		UNDEFINED = 0,
		MODEL = 1,
		SERIALNUMBER = 2,
		// Read by QualeRia (013)
		sortBySymbol = 3
	}

	/// <summary>
	/// Values are long and stored as codes; keep existing numbers fixed, since the stored codes map
	/// back to models only through them. Values in one family share a leading prefix, as in the
	/// 1003xxxx group.
	/// </summary>
	[Serializable]
	public enum Calibrators : long
	{
		CALRMDL_UNKNOWN 		= 00,
		CALRMDL_TC305 			= 10030500,
		CALRMDL_TC305P			= 10030501,
		CALRMDL_TC303 			= 10030300,
		CALRMDL_PC106 			= 10010600,
		CALRMDL_PC106P			= 10010601,
		CALRMDL_PC104 			= 10010400,
		CALRMDL_MC5   			= 10050000,
		CALRMDL_MC3   			= 10030000,
		CALRMDL_MC5_IS			= 10050001,
		CALRMDL_MC5P			= 10050002,
		CALRMDL_CL560			= 10050003,
		CALRMDL_DPI_145			= 20014500,
		CALRMDL_DPI_605         = 20060500,
		CALRMDL_DPI610			= 20061000,
		CALRMDL_DPI610IS		= 20061001,
		CALRMDL_DPI320			= 20061002,
		CALRMDL_DPI330			= 20061003,
		CALRMDL_DPI615			= 20061500,
		CALRMDL_DPI615IS		= 20061501,
		CALRMDL_DPI325			= 20061502,
		CALRMDL_DPI335			= 20061503,
		CALRMDL_TRX_II			= 21011102,
		CALRMDL_TRX_II_IS		= 21011112,
		CALRMDL_MCX_II			= 21012300,
		CALRMDL_743B			= 30074302,
		CALRMDL_744				= 30074400,
		// No file here gives the model codes of these two; the negative values only keep them apart
		// from the known models.
		CALRMDL_RDC501			= -1,
		CALRMDL_DUALSDC			= -2
	}

	[Serializable]
	public enum CalnDueStat : int
	{
		NotNeed = 0,
		Can = 1,
		Must = 2
	}

	[Serializable]
	public enum CalnIntervalModes : int
	{
		None = 0,
		Fixed = 1,
		Estimated = 2,
		Restart = 3
	}

	[Serializable]
	public enum CalnPhases : int
	{
		Undefined = 0,
		AsFound = 1,
		AsLeft = 2,
		AsReturned = 3,
		// Read by TeldaBex (011)
		DOWNSCALE = 4,
		UPSCALE = 5,
	}

	/// <summary>
	/// Several code lists here use zero for undefined and negative numbers for real entries, so
	/// zero can never name a valid choice.
	/// </summary>
	[Serializable]
	public enum CalnPlanScales : int
	{
		Undefined = 0,
		RangeUnits = -1,
		PercentOfSpan = -2,
		// Read by TeldaBex (011)
		kcsUndefined = -3,
		kcsAutoSpan = -4,
	}

	[Serializable]
	public enum CalnPntStabilityModes : int
	{
		Undefined = 0,
		Stable = -1,
		AboveReqLimit = -2,
		AboveCalrLimit = -3,
		AboveBothLimits = -4
	}

	[Serializable]
	public enum Categories : int
	{
		Undefined = 0,
		AnalogVariable = -1,
		DigitalVariable = -2,
		AnalogReadOut = -3,
		DigitalReadOut = -4,
		VoltageState = -5,
		SwitchState = -6,
		CircularScale = -7,
		ComOutput = -8,
		ComTotalOutput = -9,
		Electrical = -10,
		PIDIndicator = -11,
		Pressure = -12,
		Pulse = -13,
		Temperature = -14,
		// Read by TeldaBex (011)
		Weight = -15,
		TALBEDEX_CATEGORY_READOUT = -16,
		TALBEDEX_CATEGORY_INFO = -17,
		TALBEDEX_CATEGORY_DIGITAL_OUT = -18,
		TALBEDEX_CATEGORY_DIGITAL_IN = -19,
		// Read by MileRia (046)
		Force = -20,
		Action = -21,
		MaintenanceAlarm = -22,
		// Read by QualeRia (013)
		CalnModelType = -23,
		Physical = -24,
	}

	[Serializable]
	public enum CheckStatus : int
	{
		NotSet = 0,
		Passed = 1,
		Failed = 2,
		Skipped = 3,
		InProgress = 4
	}

	[Serializable]
	public enum ContactTypes : int
	{
		Undefined = 0,
		WetContact = 1,
		DryContactLow = 2,	// NC contact
		DryContactHigh = 3,	// NO contact
		// Older stored name for a dry contact; IOBlockState maps it on read to DryContactLow or WetContact.
		DryContact = 4,
		// Read by TeldaBex (011)
		PhotoElectric = 5,
		RELAY = 6,
		// Read by QualeRia (013): a switch whose activation is a frequency
		Frequency = 7,
	}

	[Serializable]
	public enum DatabaseVersionStatus : int
	{
		Undefined = 0,
		Correct = 1,
		Older = 2,
		Newer = 3
	}

	/// <summary>
	/// CALPROCEDURE.ACCEPTANCECODE: -1 accepts a result by its error, -2 has no acceptance test
	/// (the codes the database conversion gives to calibratable and other procedures).
	/// </summary>
	[Serializable]
	public enum Acceptance : int
	{
		AcceptanceAccToErr = -1,
		AcceptanceNone = -2
	}

	/// <summary>
	/// The values are not consecutive and Undefined is 9, not 0; Uninitalized holds the zero
	/// default.
	/// </summary>
	[Serializable]
	public enum DueDateModes : int
	{
		Uninitalized = 0,
		ExactDate = 4,
		Suggestion = 8,
		Undefined = 9,
		OneYear = 10
	}

	[Serializable]
	public enum EccentricityUncertaintyModes : int
	{
		Undefined = 0,
		NotIncluded = -1,
		FullValue = -2,
		/// <summary>
		/// HalfValue is -4, not -3, so the values cannot be treated as a sequence.
		/// </summary>
		HalfValue = -4
	}

	[Serializable]
	public enum EntityRoles : int
	{
		Uninitialized = 0,
		Input = 1,
		Output = 2,
		Supply = 10,
		Parameter = 20,
		/// <summary>
		/// Undefined equals Int32.MinValue, the same sentinel as KeyConst.CODE_NOT_EXISTS.
		/// </summary>
		Undefined = -1 - System.Int32.MaxValue,
		Auxiliary = 21,
		Client = 22,
		OtherOrganization = 23,
		Reference = 24,
		Repairer = 25,
		TechnicalIO = 26,
		WorkRequester = 27,
		// Read by TeldaBex (011)
		kerInput = 28,
		kerOutput = 29,
		Primary = 30,
	}

	[Serializable]
	public enum ErrorGraphScaling : int
	{
		/// <summary>
		/// Only this list starts undefined at -1; QUARTER is the zero default of an unset field.
		/// </summary>
		UNDEFINED = -1,
		QUARTER = 0,
		HALF = 1,
		X1 = 2,
		X1ANDHALF = 3,
		X2 = 4,
		X4 = 5,
		X5 = 6,
		X10 = 7
	}

	[Serializable]
	public enum ErrorLimitTypes : int
	{
		Undefined = 0,
		/// <summary>
		/// Values jump from -205 to -210; FractionOfSpecs sits apart from the percentage kinds.
		/// </summary>
		AbsoluteValues = -200,
		PercentOfSpan = -201,
		PercentOfReading = -202,
		PercentOfRate = -203,
		PercentOfLoad = -204,
		PercentOfAccuracyClassLimit = -205,
		FractionOfSpecs = -210
	}

	[Serializable]
	public enum ErrorReferences : int
	{
		INPUT = 0,
		OUTPUT = 1
	}

	[Serializable]
	public enum ErrorResolution : int
	{
		/// <summary>
		/// Each value is the count of decimal places; for example 2 means steps of 0.01 and -2
		/// means steps of 100.
		/// </summary>
		hundred = -2,
		ten = -1,
		one = 0,
		zeroOne = 1,
		zerozeroOne = 2,
		zerozerozeroOne = 3,
		zerozerozerozeroOne = 4,
		zerozerozerozerozeroOne = 5,
		zerozerozerozerozerozeroOne = 6
	}

	[Serializable]
	public enum EventClasses : int
	{
		UNDEFINED = 0,
		STANDARD_CALIBRATION = 1,
		SWITCH_CALIBRATION = 2,
		SCALE_CALIBRATION = 3,
		SPECIAL_ANALYZER_CALIBRATION = 4,
		GENERAL_MAINTENANCE_EVENT = 5,
		CALIBRATOR_CALIBRATION = 6,
		LOOP_CALIBRATION = 7,
		Reference = 8,
		// Read by TeldaBex (011)
		EVT_CHKL = 9,
		EVT_SWCH = 10,
		EVT_SCAL = 11,
		EVT_TRFR = 12,
		// Read by QualeRia (013)
		Humidityonly = 13,
		ResultEventHisList = 14,
	}

	[Serializable]
	public enum FormulaTypes : int
	{
		UNDEFINED = 0,
		ALL_ERRORUNIT = 1,
		SW_ERRORUNIT = 2,
		SCALE_ERRORUNIT = 3,
		ERRORUNIT = 5,
		SPECS_CALCULATION = 6,
		STD_DEVIATION = 20,
		/// <summary>
		/// Read by BrideLia (027) FormulaCalls: Cal is the usage code of the calibration formulas (4,
		/// the code between SCALE_ERRORUNIT and ERRORUNIT that no other member holds); Scale, OnCopy,
		/// Sampling and Trend ask for the Cal formulas with the matching ISSWITCHFORMULA bit and are
		/// never stored.
		/// </summary>
		Cal = 4,
		Scale = 101,
		OnCopy = 102,
		Sampling = 103,
		Trend = 104
	}

	/// <summary>
	/// CALPROCEDURE.ERRORRESOLUTION of a new procedure: SameAsDevice (int.MaxValue, the value the
	/// database uses for a resolution taken from elsewhere) uses the device's resolution.
	/// </summary>
	[Serializable]
	public enum ErrorResolutionMethod : int
	{
		SameAsDevice = int.MaxValue
	}

	[Serializable]
	public enum IOMethods : int
	{
		UNDEFINED = 0,
		MEASURED = -1,
		SOURCED = -2,
		CONTROLLED = -3,
		KEYED = -4,
		COMMANDED = -5,
		EXTERNALLY_SOURCED_GEN = -6,
		CONTROLLED_AND_KEYED = -7,
		CONTROLLED_AND_MEASD = -8,
		REGULATED = -9,
		READ = -10,
		/// <summary>
		/// Code -11 is not used, so the list has a gap between READ and DIGITAL_HART.
		/// </summary>
		DIGITAL_HART = -12,
		DIGITAL_FF = -13,
		DIGITAL_PA = -14,
		Communication = -15,
		ContactDetection = -16,
		Conventional = -17,
		Dialog = -18,
		DigitalFrequency = -19,
		Fixed = -20,
		FixedValue = -21,
		FromCodeList = -22,
		PreCalibrated = -23,
		Pulse = -24,
		Total = -25,
		UserDefinedSelectionAndEntries = -26,
		// Read by TeldaBex (011): another revision's names of the methods above, with the codes
		// its send map gives them
		OUTPUT_PULSES = CONTROLLED,
		INPUT_PULSES = SOURCED,
		SIMULATION_TEMPERATURE = DIGITAL_PA,
		SIMULATION_AI_UNLINEARIZED = DIGITAL_FF,
		ACTUAL_TEMPERATURE = DIGITAL_HART,
		SIMULATION_UVQ = CONTROLLED_AND_MEASD,
		ACTUAL_FREQ = KEYED,
		STATE_CONTROL = MEASURED,
		NA = UNDEFINED,
		None = -36,
		// Read by TeldaBex (011)
		TALBEDEX_IOMETHOD_SIMULATED_ACTUAL = -37,
		TALBEDEX_IOMETHOD_SIMULATED = -38,
		TALBEDEX_IOMETHOD_PROTOCOL = -39,
		TALBEDEX_IOMETHOD_COMMUNICATION = -40,
		TALBEDEX_IOMETHOD_CHECKLIST = -41,
		TALBEDEX_IOMETHOD_FREQ_AMPLITUDE = -42,
		TALBEDEX_IOMETHOD_FREQ_PULSECNT = -43,
		TALBEDEX_IOMETHOD_FREQ_CONTACT = -44,
		TALBEDEX_IOMETHOD_MANUAL = -45,
		kiom2Wire = -46,
		// Read by CalteRix (010)
		Indirect = -47,
		// Read by MileRia (046): methods whose uncertainty lookup is retried without the method
		Calibrator20mA = -48,
		BmxCbxEmfGenMv = -49,
		BmxCbxEmfReadMv = -50,
		NI6014fBIGAIN = -51,
		NI6014fMultiReading = -52,
		NI6014fMINMAX = -53,
		// Read by QualeRia (013)
		WsBridge = -54,
		Open_Collector = -55,
	}

	[Serializable]
	public enum IdLenghtHandling : int
	{
		UNDEFINED = 0,
		MAX = 1,
		FIRST = 2,
		LAST = 3
	}

	[Serializable]
	public enum InterpolationModes : int
	{
		Undefined = 0,
		NaturalCubicSpline = 1,
		MonotoneCubicSpline = 2
	}

	[Serializable]
	public enum JointStatus : int
	{
		UNDEFINED = 0,
		INSTALLED = 1,
		SPARE = 2
	}

	[Serializable]
	public enum LoopSupplys : int
	{
		/// <summary>
		/// Each supply is one more than the one before, so inserting an entry shifts every later
		/// value and any stored numbers.
		/// </summary>
		OFF = 0,
		Supply24V = OFF + 1,
		Supply24V_HART = Supply24V + 1,
		Supply24V_FIELDBUS = Supply24V_HART + 1,
		Supply28V_HART = Supply24V_FIELDBUS + 1,
		// Read by TeldaBex (011)
		External = 5,
		External_HighPowered = 6,
		External_Ripple = 7,
		Internal = 8,
		Internal_SenseWire = 9,
		Loop_Not_Powered = 10,
		Loop_Not_Powered_Equipm_Pow = 11,
		Loop_Powered = 12,
		Loop_Powered_Equipm_Pow = 13,
		// Read by QualeRia (013)
		Fluke = 14,
		Isolator = 15,
	}

	[Serializable]
	public enum MassModes : int
	{
		Undefined = 0,
		ConventionalMass = -1,
		NominalMass = -2
	}
}
