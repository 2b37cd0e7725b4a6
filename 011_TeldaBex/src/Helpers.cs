/*
 * Converts driver status codes into localized message text and builds the user-defined field lists
 * for five data areas, plus a few small checks on names, ranges and error limits. GetErrorText
 * looks up each DordaLixInterface.ComStatus value through LangMan; values it does not list fall to
 * a generic unknown-error text. Each of the five field-list builders asks IInstrumentServices
 * which of ten fixed slots are visible in its area. It then copies the visible slots, with
 * localized labels and their current values, into a new UserDefinedFieldList.
 * IsErrorLimitPositiveEverywhere relies on the two private zero-crossing checks at the end, and no
 * state is kept between calls.
 */
using ValtaRa;
using TalbedexLang;
using System;
namespace TeldaBex
{
	    /// <summary>
	    /// Has no fields and every member is static, so it is only used through the class name and
	    /// calls do not affect each other.
	    /// </summary>
	    internal class Helpers
    {
        /// <summary>
        /// Each case passes a fixed lookup key and an English text to LangMan.GetuniversalText. The
        /// key is written out as a literal rather than derived from the enum, so renaming an enum
        /// member does not change which text is looked up. Apart from the cases that share one
        /// body, each case returns at once.
        /// </summary>
        internal static string GetErrorText(DordaLixInterface.ComStatus comStatus)
        {
            // A value with no case, including an integer cast to ComStatus that matches no member,
            // reaches the default branch and yields the UNKNOWN_ERROR text instead of throwing.
            switch (comStatus)
            {
                // FCI_OK is also looked up and returned as text, so this method does not separate
                // success from failure; callers that only want to show errors must test the status
                // themselves.
                case DordaLixInterface.ComStatus.FCI_OK:
                    return LangMan.GetuniversalText("FCI_OK", "No error!");
                case DordaLixInterface.ComStatus.FCI_FAILED:
                    return LangMan.GetuniversalText("FCI_FAILED", "The function failed for an unspecified reason.");
                // FCI_COMM_ERROR has its own key, separate from the ERR_COMM_* cases further down,
                // so the two groups can carry different translations.
                case DordaLixInterface.ComStatus.FCI_COMM_ERROR:
                    return LangMan.GetuniversalText("FCI_COMM_ERROR", "Unable to communicate with the calibrator.");
                case DordaLixInterface.ComStatus.FCI_REVISION_ERROR:
                    return LangMan.GetuniversalText("FCI_REVISION_ERROR", "The calibrator driver revision is incompatible with this calibrator.");
                case DordaLixInterface.ComStatus.FCI_CANCELED:
                    return LangMan.GetuniversalText("FCI_CANCELED", "The operation was canceled.");
                case DordaLixInterface.ComStatus.FCI_NOT_SUPPORTED:
                    return LangMan.GetuniversalText("FCI_NOT_SUPPORTED", "This calibrator does not support this function.");
                // The FCI_ cases use keys identical to their enum member names, so a translation
                // entry for them is found under the member name as written.
                case DordaLixInterface.ComStatus.FCI_ALREADY_OPEN:
                    return LangMan.GetuniversalText("FCI_ALREADY_OPEN", "There is already a calibrator open.");
                case DordaLixInterface.ComStatus.FCI_WRONG_SESSION:
                    return LangMan.GetuniversalText("FCI_WRONG_SESSION", "The session identifier is incorrect.");
                case DordaLixInterface.ComStatus.FCI_WRONG_CALIBRATOR:
                    return LangMan.GetuniversalText("FCI_WRONG_CALIBRATOR", "The calibrator currently attached is not the one associated with this session.");
                case DordaLixInterface.ComStatus.FCI_ERR_IN_RANGE:
                    return LangMan.GetuniversalText("FCI_ERR_IN_RANGE", "The input range is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_IN_UNITS:
                    return LangMan.GetuniversalText("FCI_ERR_IN_UNITS", "The input unit is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_IN_TYPE:
                    return LangMan.GetuniversalText("FCI_ERR_IN_TYPE", "The input type is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_IN_MANUAL:
                    return LangMan.GetuniversalText("FCI_ERR_IN_MANUAL", "This calibrator does not support manual entry for input.");
                case DordaLixInterface.ComStatus.FCI_ERR_OUT_RANGE:
                    return LangMan.GetuniversalText("FCI_ERR_OUT_RANGE", "The output range is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_OUT_UNITS:
                    return LangMan.GetuniversalText("FCI_ERR_OUT_UNITS", "The output unit is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_OUT_TYPE:
                    return LangMan.GetuniversalText("FCI_ERR_OUT_TYPE", "The output type is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_OUT_MANUAL:
                    return LangMan.GetuniversalText("FCI_ERR_OUT_MANUAL", "This calibrator does not support manual entry for output.");
                case DordaLixInterface.ComStatus.FCI_ERR_INOUT:
                    return LangMan.GetuniversalText("FCI_ERR_INOUT", "Invalid combination of input and output types for this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_RELATION:
                    return LangMan.GetuniversalText("FCI_ERR_RELATION", "The input to output relation is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_PROBE:
                    return LangMan.GetuniversalText("FCI_ERR_PROBE", "The temperature probe is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.FCI_ERR_RJC:
                    return LangMan.GetuniversalText("FCI_ERR_RJC", "The reference junction compensation type is not supported.");
                case DordaLixInterface.ComStatus.FCI_ERR_ENUM:
                    return LangMan.GetuniversalText("FCI_ERR_ENUM", "A given enumeration is not a valid value.");
                case DordaLixInterface.ComStatus.FCI_ERR_RESOURCE:
                    return LangMan.GetuniversalText("FCI_ERR_RESOURCE", "Driver was unable to load a required resource.");
                // FCI_ERR_TESTPOINT has one message for several causes (out of range, not stable,
                // not valid), so the text alone does not tell which of them occurred.
                case DordaLixInterface.ComStatus.FCI_ERR_TESTPOINT:
                    return LangMan.GetuniversalText("FCI_ERR_TESTPOINT", "Error in one or more test points. Out of range, not stable, or not valid.");
                case DordaLixInterface.ComStatus.FCI_ERR_TESTTYPE:
                    return LangMan.GetuniversalText("FCI_ERR_TESTTYPE", "The test type does not match the instrument or is not supported.");
                case DordaLixInterface.ComStatus.FCI_ERR_POWER:
                    return LangMan.GetuniversalText("FCI_ERR_POWER", "The loop power configuration is inconsistent or not supported.");
                case DordaLixInterface.ComStatus.FCI_ERR_TAG:
                    return LangMan.GetuniversalText("FCI_ERR_TAG", "A tag is required for this operation.");
                case DordaLixInterface.ComStatus.FCI_MEM_FULL:
                    return LangMan.GetuniversalText("FCI_MEM_FULL", "The calibrator memory is full.");
                case DordaLixInterface.ComStatus.FCI_MEM_EMPTY:
                    return LangMan.GetuniversalText("FCI_MEM_EMPTY", "The calibrator memory is empty.");
                case DordaLixInterface.ComStatus.FCI_MEM_HAS_DATA:
                    return LangMan.GetuniversalText("FCI_MEM_HAS_DATA", "The calibrator memory contains test data.");
                case DordaLixInterface.ComStatus.FCI_END_OF_UPLOAD:
                    return LangMan.GetuniversalText("FCI_END_OF_UPLOAD", "End of upload list has been reached.");
                case DordaLixInterface.ComStatus.FCI_ERR_DOWNLOAD:
                    return LangMan.GetuniversalText("FCI_ERR_DOWNLOAD", "Error encountered when trying to finalize download.");
                case DordaLixInterface.ComStatus.FCI_ERR_TAGLENGTH:
                    return LangMan.GetuniversalText("FCI_ERR_TAGLENGTH", "The tag length sent exceeds the length supported by this driver.");
                case DordaLixInterface.ComStatus.FCI_ERR_SNLENGTH:
                    return LangMan.GetuniversalText("FCI_ERR_SNLENGTH", "The serial number is longer than the max supported by this driver.");
                case DordaLixInterface.ComStatus.FCI_ERR_MAXPOINTS:
                    return LangMan.GetuniversalText("FCI_ERR_MAXPOINTS", "There are more AF or AL points than can be uploaded in a packet.");
                // FCI_ERR_CALTUBE has no body of its own and shares the ERR_ERROR return, so both
                // produce the generic error heading text under the key error_heading.
                case DordaLixInterface.ComStatus.FCI_ERR_CALTUBE:
                case DordaLixInterface.ComStatus.ERR_ERROR:
                    return LangMan.GetuniversalText("error_heading", "Error");
                case DordaLixInterface.ComStatus.ERR_INVALID_PARAMETER:
                    return LangMan.GetuniversalText("ERR_INVALID_PARAMETER", "Invalid Parameter.");
                case DordaLixInterface.ComStatus.ERR_INVALID_FILE_NAME:
                    return LangMan.GetuniversalText("ERR_INVALID_FILE_NAME", "Invalid File Name.");
                case DordaLixInterface.ComStatus.ERR_BAD_PATH:
                    return LangMan.GetuniversalText("ERR_BAD_PATH", "Invalid Path.");
                case DordaLixInterface.ComStatus.ERR_NO_DATA_AVAILABLE:
                    return LangMan.GetuniversalText("ERR_NO_DATA_AVAILABLE", "No Data Available.");
                case DordaLixInterface.ComStatus.ERR_INVALID_INSTRUMENT_TYPE:
                    // From this case on, several keys end in a 1 that the enum member name lacks,
                    // such as ERR_INVALID_INSTRUMENT_TYPE1. The suffixed string is what is passed,
                    // so a translation must use that form; ERR_INVALID_SW_TEST_CYCLES and the
                    // later cases go back to the plain member name.
                    return LangMan.GetuniversalText("ERR_INVALID_INSTRUMENT_TYPE1", "The Instrument Type is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_UNIT:
                    return LangMan.GetuniversalText("ERR_INVALID_UNIT1", "The Unit is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_IOMETHOD:
                    return LangMan.GetuniversalText("ERR_INVALID_IOMETHOD1", "The IO Method is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_WAVEFORM:
                    return LangMan.GetuniversalText("ERR_INVALID_WAVEFORM1", "The Waveform is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_CALIBRATION_METHOD:
                    return LangMan.GetuniversalText("ERR_INVALID_CALIBRATION_METHOD1", "The Calibration Method is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_TRIGGER_LEVEL:
                    return LangMan.GetuniversalText("ERR_INVALID_TRIGGER_LEVEL1", "The Trigger Level is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_SW_TEST_CYCLES:
                    return LangMan.GetuniversalText("ERR_INVALID_SW_TEST_CYCLES", "Invalid number of Switch Test Cycles, must be at least 1.");
                case DordaLixInterface.ComStatus.ERR_INVALID_ERROR_TYPE:
                    return LangMan.GetuniversalText("ERR_INVALID_ERROR_TYPE1", "The Error Type is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_SENSOR_TYPE:
                    return LangMan.GetuniversalText("ERR_INVALID_SENSOR_TYPE1", "The Sensor Type is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_TRANSFER_FUNCTION:
                    return LangMan.GetuniversalText("ERR_INVALID_TRANSFER_FUNCTION1", "The Transfer Function is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_INPUT_OUTPUT_COMBINATION:
                    return LangMan.GetuniversalText("ERR_INVALID_INPUT_OUTPUT_COMBINATION1", "The Input and Output combination is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_FREQUENCY_DUTY_CYCLE:
                    // The English text ends in "Is: " and nothing is appended here. Any duty cycle
                    // value the message refers to must be added by the caller after this string is
                    // returned.
                    return LangMan.GetuniversalText("ERR_INVALID_FREQUENCY_DUTY_CYCLE1", "The Frequency Duty Cycle is not supported, must be a value between 1 - 99. Is: ");
                case DordaLixInterface.ComStatus.ERR_INVALID_LOOP_SUPPLY:
                    return LangMan.GetuniversalText("ERR_INVALID_LOOP_SUPPLY1", "The Loop Supply is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_TEMPERATURE_SCALE:
                    return LangMan.GetuniversalText("ERR_INVALID_TEMPERATURE_SCALE1", "The Temperature Scale is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_CHANNEL:
                    return LangMan.GetuniversalText("ERR_INVALID_CHANNEL1", "The Port is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_CVD_SENSOR:
                    return LangMan.GetuniversalText("ERR_INVALID_CVD_SENSOR1", "The User Defined Temperature Sensor is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_TEST_POINT_REPEAT_MODE:
                    return LangMan.GetuniversalText("ERR_INVALID_TEST_POINT_REPEAT_MODE", "Invalid test point repeat mode.");
                case DordaLixInterface.ComStatus.ERR_INVALID_GRAPH_SCALING:
                    return LangMan.GetuniversalText("ERR_INVALID_GRAPH_SCALING1", "The Error Graph Scaling is not supported.");
                case DordaLixInterface.ComStatus.ERR_COMBINED_ERROR_LIMITS:
                    return LangMan.GetuniversalText("ERR_COMBINED_ERROR_LIMITS", "Combined Error Limits are not supported by this calibrator.");
                case DordaLixInterface.ComStatus.ERR_INVALID_ERRORCALC_SIDE:
                    return LangMan.GetuniversalText("ERR_INVALID_ERRORCALC_SIDE", "The 'Error Limits Calculated from' setting is not supported by this calibrator.");
                case DordaLixInterface.ComStatus.ERR_INVALID_CONTACT_TYPE:
                    return LangMan.GetuniversalText("ERR_INVALID_CONTACT_TYPE", "The Contact Type is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_PRESSURE_TYPE:
                    return LangMan.GetuniversalText("ERR_INVALID_PRESSURE_TYPE", "The Pressure Type is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_ACCEPTANCE_METHOD:
                    return LangMan.GetuniversalText("ERR_INVALID_ACCEPTANCE_METHOD", "The Acceptance Method is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_ADVANCEMENT_METHOD:
                    return LangMan.GetuniversalText("ERR_INVALID_ADVANCEMENT_METHOD", "The Advancement Method is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_SWITCH_ERROR_DIRECTION:
                    return LangMan.GetuniversalText("ERR_INVALID_SWITCH_ERROR_DIRECTION", "The Switch Error Direction is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_DUEDATE_CALCULATION_MODE:
                    return LangMan.GetuniversalText("ERR_INVALID_DUEDATE_CALCULATION_MODE", "The Due Date Calculation mode is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_RJ_MODE:
                    return LangMan.GetuniversalText("ERR_INVALID_RJ_MODE", "The RJ mode is not supported.");
                case DordaLixInterface.ComStatus.ERR_REMOVAL_OF_UNSUPPORTED_INSTRUMENT_VERSION:
                    return LangMan.GetuniversalText("ERR_REMOVAL_OF_UNSUPPORTED_INSTRUMENT_VERSION", "The removal of an older instrument version is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_FREQUENCY_AMPLITUDE:
                    return LangMan.GetuniversalText("ERR_INVALID_FREQUENCY_AMPLITUDE", "The Frequency Amplitude is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_TEST_POINT_SCALABILITY_MODE:
                    return LangMan.GetuniversalText("ERR_INVALID_TEST_POINT_SCALABILITY_MODE", "The Test Point Scalability mode is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_PRESCAN_STEP_DELAY:
                    return LangMan.GetuniversalText("ERR_INVALID_PRESCAN_STEP_DELAY", "The Prescan Step Delay is not supported [ms].");
                case DordaLixInterface.ComStatus.ERR_INVALID_FINAL_RAMP_DELAY:
                    return LangMan.GetuniversalText("ERR_INVALID_FINAL_RAMP_DELAY", "The Final Ramp Delay is not supported [ms].");
                case DordaLixInterface.ComStatus.ERR_INVALID_NOTEQUAL_PRESSURE_UNIT:
                    // This message and the next one describe a name clash between user-defined
                    // units or sensors on the input and output side; both are plain texts with no
                    // name inserted.
                    return LangMan.GetuniversalText("ERR_INVALID_NOTEQUAL_PRESSURE_UNIT", "Both input and output contains a User Defined Pressure Unit with the same name, but the settings are not equal, please rename one of the units in the device before receiving.");
                case DordaLixInterface.ComStatus.ERR_INVALID_NOTEQUAL_TEMPERATURE_SENSOR:
                    return LangMan.GetuniversalText("ERR_INVALID_NOTEQUAL_TEMPERATURE_SENSOR", "Both input and output contains a User Defined Temperature Sensor with the same name, but the settings are not equal, please rename one of the sensors in the device before receiving.");
                case DordaLixInterface.ComStatus.ERR_NO_TEST_POINTS_DEFINED:
                    return LangMan.GetuniversalText("ERR_NO_TEST_POINTS_DEFINED", "No Calibration Points are defined in the Procedure, please define the Calibration Points before sending the Instrument.");
                case DordaLixInterface.ComStatus.ERR_UNIT_NAME_TOO_LONG:
                    // Like the duty cycle message, this text ends with a colon and a space, and
                    // the maximum length is not filled in here, so the caller has to append it.
                    return LangMan.GetuniversalText("ERR_UNIT_NAME_TOO_LONG", "The unit name is too long, max number of characters allowed is: ");
                case DordaLixInterface.ComStatus.ERR_UD_PRESSURE_UNIT_NOT_SUPPORTED:
                    // This text and the percent-of-reading message below tell the user to update
                    // calibrator firmware. Nothing here checks firmware; the status code alone
                    // selects the text.
                    return LangMan.GetuniversalText("ERR_UD_PRESSURE_UNIT_NOT_SUPPORTED", "User Defined Pressure Units are not supported in the connected calibrator, please update the calibrator firmware!");
                case DordaLixInterface.ComStatus.ERR_PERCENT_OF_READING_NOT_SUPPORTED:
                    return LangMan.GetuniversalText("ERR_PERCENT_OF_READING_NOT_SUPPORTED", "The Error Calculation Method '% of reading' is not supported by the connected calibrator, please update the calibrator firmware!");
                case DordaLixInterface.ComStatus.ERR_INVALID_SWITCH_SET_RESET_POINT:
                    return LangMan.GetuniversalText("ERR_INVALID_SWITCH_SET_RESET_POINT", "The Set or Reset point is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_SWITCH_SET_ACTION:
                    return LangMan.GetuniversalText("ERR_INVALID_SWITCH_SET_ACTION", "The Set Action is not supported.");
                case DordaLixInterface.ComStatus.ERR_INVALID_SWITCH_PRESCANNING:
                    return LangMan.GetuniversalText("ERR_INVALID_SWITCH_PRESCANNING", "Prescanning is not supported when Input Method is Measured.");
                case DordaLixInterface.ComStatus.ERR_CONTROLLERS_NOT_SUPPORTED:
                    return LangMan.GetuniversalText("ERR_CONTROLLERS_NOT_SUPPORTED", "Controllers not supported by calibrator firmware.");
                // The ERR_COMM_* and ERR_FILES_* cases each have a separate key, so connection,
                // timeout and the read, write, remove and list failures all get distinct messages.
                case DordaLixInterface.ComStatus.ERR_COMM_CAL_NOT_CONNECTED:
                    return LangMan.GetuniversalText("ERR_COMM_CAL_NOT_CONNECTED", "Calibrator is not connected.");
                case DordaLixInterface.ComStatus.ERR_COMM_CAL_NOT_ONLINE:
                    return LangMan.GetuniversalText("ERR_COMM_CAL_NOT_ONLINE", "Calibrator is not online.");
                case DordaLixInterface.ComStatus.ERR_COMM_TIMEOUT:
                    return LangMan.GetuniversalText("ERR_COMM_TIMEOUT", "Connection timed out.");
                case DordaLixInterface.ComStatus.ERR_FILES_COULD_NOT_READ_LIST:
                    return LangMan.GetuniversalText("ERR_FILES_COULD_NOT_READ_LIST", "Could not read file list from calibrator.");
                case DordaLixInterface.ComStatus.ERR_FILES_COULD_NOT_READ:
                    return LangMan.GetuniversalText("ERR_FILES_COULD_NOT_READ", "Could not read file from calibrator.");
                case DordaLixInterface.ComStatus.ERR_FILES_COULD_NOT_WRITE:
                    return LangMan.GetuniversalText("ERR_FILES_COULD_NOT_WRITE", "Could not write file to calibrator.");
                case DordaLixInterface.ComStatus.ERR_FILES_COULD_NOT_REMOVE:
                    return LangMan.GetuniversalText("ERR_FILES_COULD_NOT_REMOVE", "Could not remove file from calibrator.");
                case DordaLixInterface.ComStatus.ERR_INVALID_RANGE:
                    return LangMan.GetuniversalText("ERR_INVALID_RANGE", "Invalid range.");
                case DordaLixInterface.ComStatus.ERR_INVALID_RESOLUTION:
                    return LangMan.GetuniversalText("ERR_INVALID_RESOLUTION", "Invalid resolution. A value has a resolution outside of the supported range by calibrator.");
                // The two ERR_DRIVER_INTERNAL cases are kept apart so that bad data received from
                // the calibrator reads differently from a general driver fault.
                case DordaLixInterface.ComStatus.ERR_DRIVER_INTERNAL:
                    return LangMan.GetuniversalText("ERR_DRIVER_INTERNAL", "Internal driver error");
                case DordaLixInterface.ComStatus.ERR_DRIVER_INTERNAL_INVALID_DATA_FROM_CAL:
                    return LangMan.GetuniversalText("ERR_DRIVER_INTERNAL_INVALID_DATA_FROM_CAL", "Invalid data from the calibrator");
                case DordaLixInterface.ComStatus.ERR_DIFFERENT_DB:
                    return LangMan.GetuniversalText("ERR_DIFFERENT_DB", "The target device cannot contain instruments from different databases.");
                default:
                    return LangMan.GetuniversalText("UNKNOWN_ERROR", "Unknown Error");
            }
        }

        /// <summary>
        /// Builds the field list for the CALREPEATHISTORY area. Unlike the other four builders it
        /// takes no data object, so text slots get null as their value and check slots get false;
        /// only visibility and labels come from outside. Labels come from the ResultProperties form
        /// texts with NoPrefix.
        /// </summary>
        internal static DordaLixInterface.UserDefinedFieldList GetResultFreeFields(ValleRo.IInstrumentServices instrumentServices)
        {
            // A new list is made on each call, so each caller gets its own list. An area with no
            // visible slots yields an empty list, not null.
            DordaLixInterface.UserDefinedFieldList userDefinedFieldList = new DordaLixInterface.UserDefinedFieldList();

            // Slot ids are fixed whatever is hidden: UFTEXT1 to UFTEXT5 get ids 1 to 5, and
            // UFBOOLEAN1 to UFBOOLEAN5 get ids 6 to 10. For example, with only UFTEXT2 and
            // UFBOOLEAN1 visible, the list holds ids 2 and 6 in that order, so consumers cannot
            // treat ids as list positions.
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT1", null))
            {
                // The last constructor argument is the slot's value; here it is null, so the text
                // slot carries no content, only its id and label.
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(1, LangMan.GetFormText("ResultProperties", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.NoPrefix), null));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(2, LangMan.GetFormText("ResultProperties", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.NoPrefix), null));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(3, LangMan.GetFormText("ResultProperties", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.NoPrefix), null));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(4, LangMan.GetFormText("ResultProperties", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.NoPrefix), null));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(5, LangMan.GetFormText("ResultProperties", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.NoPrefix), null));
            }
            // From here the slots are boolean checks numbered 6 to 10, each created with false as
            // its value in this area.
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN1", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(6, LangMan.GetFormText("ResultProperties", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.NoPrefix), false));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(7, LangMan.GetFormText("ResultProperties", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.NoPrefix), false));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(8, LangMan.GetFormText("ResultProperties", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.NoPrefix), false));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(9, LangMan.GetFormText("ResultProperties", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.NoPrefix), false));
            }
            if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(10, LangMan.GetFormText("ResultProperties", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.NoPrefix), false));
            }
            return userDefinedFieldList;
        }

        /// <summary>
        /// Uses the same ten-slot pattern for the POSITION area, taking values from the
        /// Position-prefixed properties of instrFunc and labels from the PosView form. instrFunc is
        /// read only inside a branch whose slot is visible, so a null instrFunc throws only when at
        /// least one slot is visible.
        /// </summary>
        internal static DordaLixInterface.UserDefinedFieldList GetPositionFreeFields(ValleRo.IInstrumentServices instrumentServices, ValtaRa.InstrumentFunction instrFunc)
        {
            DordaLixInterface.UserDefinedFieldList userDefinedFieldList = new DordaLixInterface.UserDefinedFieldList();

            // Each visibility call passes null as its third argument, and each answer decides on
            // its own whether that slot is added. The order of the checks fixes the order of the
            // list.
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT1", null))
            {
                // The text value is passed as read from instrFunc, so a null or empty
                // PositionUFText1 goes into the list unchanged.
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(1, LangMan.GetFormText("PosView", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFText1));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(2, LangMan.GetFormText("PosView", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFText2));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(3, LangMan.GetFormText("PosView", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFText3));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(4, LangMan.GetFormText("PosView", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFText4));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(5, LangMan.GetFormText("PosView", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFText5));
            }
            // PositionUFCheck1 to PositionUFCheck5 fill ids 6 to 10, so the text half and the
            // check half of one area never share an id.
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN1", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(6, LangMan.GetFormText("PosView", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFCheck1));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(7, LangMan.GetFormText("PosView", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFCheck2));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(8, LangMan.GetFormText("PosView", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFCheck3));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(9, LangMan.GetFormText("PosView", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFCheck4));
            }
            if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(10, LangMan.GetFormText("PosView", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.NoPrefix), instrFunc.PositionUFCheck5));
            }
            return userDefinedFieldList;
        }

        /// <summary>
        /// Builds the list for the DEVICE area: values come from the DeviceUF properties of
        /// instrFunc and labels from the DevView form. It uses the same fixed ids 1 to 10 and
        /// leaves the same gaps when a slot is hidden.
        /// </summary>
        internal static DordaLixInterface.UserDefinedFieldList GetDeviceFreeFields(ValleRo.IInstrumentServices instrumentServices, ValtaRa.InstrumentFunction instrFunc)
        {
            DordaLixInterface.UserDefinedFieldList userDefinedFieldList = new DordaLixInterface.UserDefinedFieldList();

            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT1", null))
            {
                // Each label is fetched through LangMan.GetFormText only when its slot is visible,
                // so hidden slots cost no text lookup.
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(1, LangMan.GetFormText("DevView", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFText1));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(2, LangMan.GetFormText("DevView", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFText2));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(3, LangMan.GetFormText("DevView", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFText3));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(4, LangMan.GetFormText("DevView", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFText4));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(5, LangMan.GetFormText("DevView", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFText5));
            }
            // Check slots 6 to 10 read DeviceUFCheck1 to DeviceUFCheck5 and pass their current
            // values, unlike the result builder, which always sends false.
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN1", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(6, LangMan.GetFormText("DevView", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFCheck1));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(7, LangMan.GetFormText("DevView", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFCheck2));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(8, LangMan.GetFormText("DevView", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFCheck3));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(9, LangMan.GetFormText("DevView", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFCheck4));
            }
            if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(10, LangMan.GetFormText("DevView", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.NoPrefix), instrFunc.DeviceUFCheck5));
            }
            return userDefinedFieldList;
        }

        /// <summary>
        /// Builds the list for the FUNC area. Values come from the InstrumentUF properties of
        /// instrFunc and labels from the FuncView form; the same fixed slot ids and visibility rule
        /// apply.
        /// </summary>
        internal static DordaLixInterface.UserDefinedFieldList GetFunctionFreeFields(ValleRo.IInstrumentServices instrumentServices, ValtaRa.InstrumentFunction instrFunc)
        {
            DordaLixInterface.UserDefinedFieldList userDefinedFieldList = new DordaLixInterface.UserDefinedFieldList();

            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT1", null))
            {
                // The area string FUNC, the form name FuncView and the property prefix
                // InstrumentUF differ from one another, so all three must be changed together if
                // this area's mapping changes.
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(1, LangMan.GetFormText("FuncView", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFText1));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(2, LangMan.GetFormText("FuncView", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFText2));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(3, LangMan.GetFormText("FuncView", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFText3));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(4, LangMan.GetFormText("FuncView", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFText4));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(5, LangMan.GetFormText("FuncView", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFText5));
            }
            // Boolean slots again use ids 6 to 10, read from InstrumentUFCheck1 to
            // InstrumentUFCheck5.
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN1", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(6, LangMan.GetFormText("FuncView", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFCheck1));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(7, LangMan.GetFormText("FuncView", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFCheck2));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(8, LangMan.GetFormText("FuncView", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFCheck3));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(9, LangMan.GetFormText("FuncView", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFCheck4));
            }
            if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(10, LangMan.GetFormText("FuncView", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.NoPrefix), instrFunc.InstrumentUFCheck5));
            }
            return userDefinedFieldList;
        }

        /// <summary>
        /// Builds the list for the CALPROCEDURE area. It is the only builder that reads from a
        /// CalnProcedure instead of an InstrumentFunction, taking the ProcedureUF properties and
        /// the CalProcedure form labels. calnProc is only dereferenced for visible slots.
        /// </summary>
        internal static DordaLixInterface.UserDefinedFieldList GetProcedureFreeFields(ValleRo.IInstrumentServices instrumentServices, ValtaRa.CalnProcedure calnProc)
        {
            DordaLixInterface.UserDefinedFieldList userDefinedFieldList = new DordaLixInterface.UserDefinedFieldList();

            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT1", null))
            {
                // As in the other builders, the text value is passed as read, including null.
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(1, LangMan.GetFormText("CalProcedure", "lblFree1", "Free Field 1", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFText1));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(2, LangMan.GetFormText("CalProcedure", "lblFree2", "Free Field 2", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFText2));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(3, LangMan.GetFormText("CalProcedure", "lblFree3", "Free Field 3", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFText3));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(4, LangMan.GetFormText("CalProcedure", "lblFree4", "Free Field 4", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFText4));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldText(5, LangMan.GetFormText("CalProcedure", "lblFree5", "Free Field 5", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFText5));
            }
            // Procedure check slots take ids 6 to 10 from ProcedureUFCheck1 to ProcedureUFCheck5.
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN1", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(6, LangMan.GetFormText("CalProcedure", "lblFreeCheck1", "Free Check 1", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFCheck1));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN2", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(7, LangMan.GetFormText("CalProcedure", "lblFreeCheck2", "Free Check 2", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFCheck2));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN3", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(8, LangMan.GetFormText("CalProcedure", "lblFreeCheck3", "Free Check 3", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFCheck3));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN4", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(9, LangMan.GetFormText("CalProcedure", "lblFreeCheck4", "Free Check 4", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFCheck4));
            }
            if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN5", null))
            {
                userDefinedFieldList.Add(new DordaLixInterface.UserDefinedFieldBoolean(10, LangMan.GetFormText("CalProcedure", "lblFreeCheck5", "Free Check 5", LangMan.ReturnTextTypes.NoPrefix), calnProc.ProcedureUFCheck5));
            }
            return userDefinedFieldList;
        }

        /// <summary>
        /// Builds a display name of the form "identifier - function name". The identifier is the
        /// position ID when that is non-null and non-empty, otherwise the device ID. The suffix is
        /// the function's Name, or its Abbrn when Name is null. calnProc and its InstruFunction are
        /// dereferenced without checks.
        /// </summary>
        internal static string CreateFriendlyName(ValtaRa.CalnProcedure calnProc)
        {
            // Starting from an empty string lets the length test below treat a null PositionID the
            // same way as an empty one.
            string result = "";
            if (calnProc.InstruFunction.PositionID != null)
            {
                result = calnProc.InstruFunction.PositionID;
            }
            // Only a length of zero triggers the fallback, so a PositionID made of spaces is kept
            // as the identifier.
            if (result.Length == 0)
            {
                // DeviceID is used without a null test. If it is null, result becomes null, and
                // the C# concatenation below treats that null as empty, giving a name that starts
                // with " - ".
                result = calnProc.InstruFunction.DeviceID;
            }
            // Only null switches to Abbrn; an empty Name is used as is and leaves the name ending
            // in " - ". Example: PositionID empty, DeviceID D7, Name null and Abbrn FT give "D7 -
            // FT"; PositionID P-100 and Name Flow give "P-100 - Flow".
            if (calnProc.InstruFunction.Name == null)
            {
                result = result + " - " + calnProc.InstruFunction.Abbrn;
            }
            else
            {
                result = result + " - " + calnProc.InstruFunction.Name;
            }
            return result;
        }

        /// <summary>
        /// Treats two ranges as equal when both bounds and the unit symbol match, and returns false
        /// at the first difference. Bounds are compared exactly, with no tolerance. Units are
        /// compared only by Symbol, so two unit objects with the same symbol count as the same
        /// unit. Neither range nor its Unit may be null, since both are dereferenced.
        /// </summary>
        internal static bool CompareRange(Range r1, Range r2)
        {
            if (r1.Low != r2.Low) return false;
            if (r1.High != r2.High) return false;
            // This runs only after both bounds matched, so a unit difference is detected only when
            // the numbers already agree.
            if (r1.Unit.Symbol != r2.Unit.Symbol) return false;
            return true;
        }

        /// <summary>
        /// Checks error limit calculations to find out if the error limit is positive everywhere in the given range.
        /// Checked this way, since the calibrator cannot handle negative combined error limits.
        /// This check does not cover any possible difference limit which can sometimes be negative.
        /// </summary>
        internal static bool IsErrorLimitPositiveEverywhere(MaximumErrorLimits errLimits)
        {
            // A null errLimits skips every check and returns true, so having no limits counts as
            // passing. Otherwise the method samples the combined limit at up to three points on
            // the reference side and returns false as soon as one result is not above zero.
            if (errLimits != null)
            {
                // checkLow and checkHigh hold the ends of the reference side's range; reversed
                // holds the point probed when that range crosses zero.
                double checkLow = 0;
                double checkHigh = 0;
                double reversed = 0;

                // With OUTPUT as the reference side, the ends come from OutputRange and the zero
                // probe is CorrectValueBasedOnOutputValue(0). Any other ReferenceSides value uses
                // InputRange and probes 0 directly.
                if (errLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                {
                    checkLow = errLimits.OutputRange.Low;
                    checkHigh = errLimits.OutputRange.High;
                    reversed = errLimits.ErrorCalculation.CorrectValueBasedOnOutputValue(0);
                }
                else
                {
                    checkLow = errLimits.InputRange.Low;
                    checkHigh = errLimits.InputRange.High;
                    reversed = 0;
                }

                /* Check input or output low limit */
                Value value = new Value(checkLow, Value.UseAwayFromZeroRounding);
                // A result of exactly zero also fails, so the limit must be strictly positive at
                // each sampled point. The low end is checked as given, even when it is greater
                // than the high end.
                if (errLimits.RejectIfCombined(value) <= 0)
                {
                    return false;
                }

                /* Check input or output high limit */
                value = new Value(checkHigh, Value.UseAwayFromZeroRounding);
                // Points between the two ends, other than the zero probe, are not sampled. A limit
                // that drops to zero or below only inside the range is therefore not caught here.
                if (errLimits.RejectIfCombined(value) <= 0)
                {
                    return false;
                }

                /* If output is reference, check if output range is zero crossing */
                if (errLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                {
                    // The third probe runs only for a range that crosses zero. A range whose Low
                    // is exactly zero never counts as crossing, so for such a range only the two
                    // end checks run.
                    if (IsOutputRangeZeroCrossing(errLimits))
                    {
                        // This wraps the value from CorrectValueBasedOnOutputValue(0), not a raw
                        // output number, in a Value built with the same
                        // Value.UseAwayFromZeroRounding setting as the end checks.
                        value = new Value(reversed, Value.UseAwayFromZeroRounding);
                        if (errLimits.RejectIfCombined(value) <= 0)
                        {
                            return false;
                        }
                    }
                }
                /* Else input is reference, check if inputrange is zero crossing */
                else
                {
                    // Example with input as the reference: a range of -10 to 50 crosses zero, so
                    // RejectIfCombined is evaluated at -10, 50 and 0. A range of 10 to 100 does
                    // not cross zero, so only 10 and 100 are evaluated.
                    if (IsInputRangeZeroCrossing(errLimits))
                    {
                        value = new Value(reversed, Value.UseAwayFromZeroRounding);
                        if (errLimits.RejectIfCombined(value) <= 0)
                        {
                            return false;
                        }
                    }
                }
            }

            // Reached when errLimits is null or every sampled point gave a result above zero.
            return true;
        }

        /// <summary>
        /// Checks if input range is zero crossing
        /// </summary>
        private static bool IsInputRangeZeroCrossing(MaximumErrorLimits errLimits)
        {
            // A range counts as crossing zero when its ends lie on opposite sides, or when the
            // high end touches zero, in either direction. For example, -5 to 5, -5 to 0 and 5 to
            // -5 cross, while 0 to 10, 0 to -10 and -10 to -1 do not. A low end of exactly zero
            // never qualifies.
            if (((errLimits.InputRange.Low < 0) && (errLimits.InputRange.High >= 0)) ||
                ((errLimits.InputRange.Low > 0) && (errLimits.InputRange.High <= 0)))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Checks if output range is zero crossing
        /// </summary>
        private static bool IsOutputRangeZeroCrossing(MaximumErrorLimits errLimits)
        {
            // Applies the same conditions as IsInputRangeZeroCrossing to OutputRange. For example,
            // output -4 to 20 crosses, while 4 to 20 and 0 to 20 do not.
            if (((errLimits.OutputRange.Low < 0) && (errLimits.OutputRange.High >= 0)) ||
                ((errLimits.OutputRange.Low > 0) && (errLimits.OutputRange.High <= 0)))
            {
                return true;
            }
            return false;
        }
    }
}
