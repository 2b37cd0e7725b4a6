/*
 * Result codes for calibrator driver calls, stored as plain int values in numbered bands. The FCI_
 * members take 0–35, ERR_ validation codes take 100–104 and 110–161, driver-internal codes start
 * at 200, and a fully explicit block runs from 203 to 247. Many members take their value
 * implicitly from the one above. Inserting or reordering such a line therefore shifts every later
 * implicit value and can collide with the next explicit one.
 */
namespace DordaLixInterface
{
    public enum ComStatus
    {
        /// <summary>
        /// FCI_OK is 0, so a defaulted ComStatus equals FCI_OK.
        /// </summary>
        FCI_OK,
        FCI_FAILED,		//General error
        FCI_COMM_ERROR,
        FCI_REVISION_ERROR,
        FCI_CANCELED,
        FCI_NOT_SUPPORTED,
        FCI_ALREADY_OPEN,
        FCI_WRONG_SESSION,
        FCI_WRONG_CALIBRATOR,
        FCI_ERR_IN_RANGE,
        FCI_ERR_IN_UNITS,
        FCI_ERR_IN_TYPE,
        FCI_ERR_IN_MANUAL,
        FCI_ERR_OUT_RANGE,
        FCI_ERR_OUT_UNITS,
        FCI_ERR_OUT_TYPE,
        FCI_ERR_OUT_MANUAL,
        FCI_ERR_INOUT,
        FCI_ERR_RELATION,
        FCI_ERR_PROBE,
        FCI_ERR_RJC,
        FCI_ERR_ENUM,
        FCI_ERR_RESOURCE,
        FCI_ERR_TESTPOINT,
        FCI_ERR_TESTTYPE,
        FCI_ERR_POWER,
        FCI_ERR_TAG,
        FCI_MEM_FULL,
        FCI_MEM_EMPTY,	// No instrument definitions in calibrator
        FCI_MEM_HAS_DATA,	// Instrument has test results
        FCI_END_OF_UPLOAD,
        FCI_ERR_DOWNLOAD,
        FCI_ERR_TAGLENGTH,    // Tag too long
        FCI_ERR_SNLENGTH,		// Serial number too long
        FCI_ERR_MAXPOINTS,
        /// <summary>
        /// FCI_END is 35, the last value of the first band.
        /// </summary>
        FCI_END,

        /// <summary>
        /// The explicit 100 restarts the numbering, so the next four members are 101–104.
        /// </summary>
        ERR_ERROR = 100,
        ERR_INVALID_PARAMETER,
        ERR_INVALID_FILE_NAME,
        ERR_BAD_PATH,
        ERR_NO_DATA_AVAILABLE,
        /// <summary>
        /// Values 105–109 have no name. From 110 the implicit run climbs to
        /// ERR_INVALID_SWITCH_PRESCANNING at 150.
        /// </summary>
        ERR_INVALID_INSTRUMENT_TYPE = 110,
        ERR_INVALID_UNIT,
        ERR_INVALID_IOMETHOD,
        ERR_INVALID_WAVEFORM,
        ERR_INVALID_CALIBRATION_METHOD,
        ERR_INVALID_TRIGGER_LEVEL,
        ERR_INVALID_SW_TEST_CYCLES,		// Switch tests
        ERR_INVALID_ERROR_TYPE,
        ERR_INVALID_SENSOR_TYPE,
        ERR_INVALID_TRANSFER_FUNCTION,
        ERR_INVALID_INPUT_OUTPUT_COMBINATION,
        ERR_INVALID_FREQUENCY_DUTY_CYCLE,
        ERR_INVALID_LOOP_SUPPLY,
        ERR_INVALID_TEMPERATURE_SCALE,
        ERR_INVALID_CHANNEL,
        ERR_INVALID_CVD_SENSOR,
        ERR_INVALID_TEST_POINT_REPEAT_MODE,
        ERR_INVALID_GRAPH_SCALING,
        ERR_COMBINED_ERROR_LIMITS,
        ERR_INVALID_ERRORCALC_SIDE,
        ERR_INVALID_CONTACT_TYPE,
        ERR_INVALID_PRESSURE_TYPE,
        ERR_INVALID_ACCEPTANCE_METHOD,
        ERR_INVALID_ADVANCEMENT_METHOD,
        ERR_INVALID_SWITCH_ERROR_DIRECTION,
        ERR_INVALID_DUEDATE_CALCULATION_MODE,
        ERR_INVALID_RJ_MODE,
        ERR_REMOVAL_OF_UNSUPPORTED_INSTRUMENT_VERSION,
        ERR_INVALID_FREQUENCY_AMPLITUDE,
        ERR_INVALID_TEST_POINT_SCALABILITY_MODE,
        ERR_INVALID_PRESCAN_STEP_DELAY,
        ERR_INVALID_FINAL_RAMP_DELAY,
        ERR_INVALID_NOTEQUAL_PRESSURE_UNIT,
        ERR_INVALID_NOTEQUAL_TEMPERATURE_SENSOR,
        ERR_NO_TEST_POINTS_DEFINED,
        ERR_UNIT_NAME_TOO_LONG,
        ERR_UD_PRESSURE_UNIT_NOT_SUPPORTED,
        ERR_PERCENT_OF_READING_NOT_SUPPORTED,
        ERR_INVALID_SWITCH_SET_RESET_POINT,
        ERR_INVALID_SWITCH_SET_ACTION,
        ERR_INVALID_SWITCH_PRESCANNING,

        /// <summary>
        /// 151 follows straight after 150. A member added to the block above would therefore also
        /// get 151, and C# accepts duplicate enum values without error, so the clash would pass
        /// silently.
        /// </summary>
        ERR_CONTROLLERS_NOT_SUPPORTED = 151,
        ERR_COMM_CAL_NOT_CONNECTED,
        ERR_COMM_CAL_NOT_ONLINE,
        ERR_COMM_TIMEOUT,
        ERR_FILES_COULD_NOT_READ_LIST,
        ERR_FILES_COULD_NOT_READ,
        ERR_FILES_COULD_NOT_WRITE,
        ERR_FILES_COULD_NOT_REMOVE,
        ERR_INVALID_ERROR_LIMITS,
        ERR_INVALID_RANGE,
        ERR_INVALID_RESOLUTION,

        // A Driver internal error occured; report to driver supplier
        ERR_DRIVER_INTERNAL = 200,
        /// <summary>
        /// This member is implicitly 201, and ERR_DIFFERENT_DB below is 202, one short of the
        /// explicit 203 on ErrorOpening.
        /// </summary>
        ERR_DRIVER_INTERNAL_INVALID_DATA_FROM_CAL,

        // The driver does not support that different DB versions are used from Access and Calibrator
        ERR_DIFFERENT_DB,
        // Read by TeldaBex (011)
        ErrorOpening = 203,
        /// <summary>
        /// From ErrorOpening on, every member carries an explicit value, 203 to 247 with no gaps,
        /// so moving these lines changes no value.
        /// </summary>
        ErrorNotConnected = 204,
        ErrorInvalidParameter = 205,
        ErrorNoSpace = 206,
        MAX_INSTRUMENTS_EXCEEDED = 207,
        SPECIAL_RESEND_NEEDED = 208,
        MISSING_INSTRUMENT_KEY = 209,
        INSTRUMENT_NOT_FOUND = 210,
        DAT_CONVERT_ERR = 211,
        CALCULATION_FAILURE = 212,
        TEST_PLAN_INVALID = 213,
        INVALID_METHOD = 214,
        SCALABILITY_MODE_INVALID = 215,
        BX_ERROR_AMPLITUDE_UNIT = 216,
        BX_ERROR_TRIGGER_UNIT = 217,
        BX_ERROR_SENSOR = 218,
        BX_ERROR_STATE_UNIT = 219,
        BX_ERROR_STATE_MODE = 220,
        BX_ERROR_IO_BLOCK = 221,
        BX_ERROR_IO_METHOD = 222,
        BX_ERROR_WRONG_TRF_TYPE = 223,
        BX_ERROR_WRONG_TEMP_SCALE = 224,
        SPSConversionNotPossible = 225,
        csProcessorError = 226,
        csMethodNotSupported = 227,
        csUnsupportedInstrumentType = 228,
        UnknownTransferFunction = 229,
        UnknownErrorType = 230,
        SC_ERR_TALBEDEX_INVALID_TRIGGER_UNIT = 231,
        SC_ERR_TALBEDEX_INVALID_AMPLITUDE_UNIT = 232,
        SC_ERR_TALBEDEX_INVALID_IO_BLOCK = 233,
        SC_ERR_TALBEDEX_UNIT_NOT_FOUND = 234,
        SC_ERR_TALBEDEX_NOT_SUPPORTED = 235,
        SC_ERR_TALBEDEX_CONVERT = 236,
        ComStatusUnkownSensorFromInstrument = 237,
        Cmn_e_invalidTC = 238,
        Cmn_e_invalidArgument = 239,
        Cmn_e_userCancelledOperation = 240,
        NO_TESTPOINTS = 241,
        NOTSUPPORTED = 242,
        INVALIDOPCODE = 243,
        INVALIDVALUE = 244,
        DataMissing = 245,
        Error = 246,
        /// <summary>
        /// Despite its FCI_ prefix, this code is 247, outside the 0–35 band the other FCI_ members
        /// occupy.
        /// </summary>
        FCI_ERR_CALTUBE = 247,
    }

}
