/*
 * Converts between the raw info buffers of IPC.Message objects exchanged with the calibrator
 * driver and typed C# objects, and turns driver error reports into IPC.CalibIntError values for
 * the caller. IpcmError, StartAck and the message constructors of StartDrvDef and MiscInfo read
 * fields at fixed byte offsets in an incoming message. The implicit operators on StartDrvDef and
 * MiscInfo write the same offsets into a new outgoing message. Errors flow through IpcmError: a
 * numeric wire code becomes an IPC.ErrorId, and the implicit conversion to CalibIntError attaches
 * the message text, a close-connection decision and extra detail chosen per error kind.
 */
namespace Conversion
{
    using System;
    using ValleRo;
    using ValtaRa;
    using System.Linq;

    /// <summary>
    /// Holds one error, either built locally from an ErrorId (optionally with text) or decoded from
    /// a driver error message, and is read out by converting it implicitly to IPC.CalibIntError.
    /// </summary>
    public class IpcmError
    {
        /// <summary>
        /// Port the error refers to; it stays zero for errors built from an ErrorId.
        /// </summary>
        public byte ComPort;
        public IPC.ErrorId ErrId;
        /// <summary>
        /// Secondary numeric code; the conversion operator reports it as ExtraData for most error
        /// kinds and translates it through Reason2Text for a few.
        /// </summary>
        public int SysErrId;
        /// <summary>
        /// Its meaning depends on ErrId: on a time-out it is read as a MessageId, on a
        /// communication error it is a sub-code (1 or 150 to 156), and otherwise it is only passed
        /// on as ExtraData.
        /// </summary>
        public Int16 Mid;
        /// <summary>
        /// Initialised to empty so that Clone's string.Copy, which throws on null, and the
        /// ExtraMessage assignments get a string even when no constructor sets it.
        /// </summary>
        public string ErrorData = "";
        /// <summary>
        /// Length of ErrorData in bytes, taken from byte 9 of a decoded message; besides decoding
        /// it is used only by Clone.
        /// </summary>
        private byte nb;
        /// <summary>
        /// Passed through to CalibIntError unchanged; every constructor shown leaves it null, so
        /// callers assign it afterwards.
        /// </summary>
        public object ErrorRelatedObject;
        /// <summary>
        /// Builds a local error with no port, codes or text; the conversion operator then supplies
        /// the text from GetText.
        /// </summary>
        public IpcmError(IPC.ErrorId id)
        {
            this.ErrId = id;
            this.ComPort = 0;
            this.SysErrId = 0;
            this.Mid = 0;
            this.nb = 0;
            this.ErrorData = "";
            this.ErrorRelatedObject = null;
        }

        /// <summary>
        /// Like the single-argument constructor but keeps error_data, which the default branch of
        /// the conversion operator passes on as ExtraMessage.
        /// </summary>
        public IpcmError( IPC.ErrorId id, string error_data )
        {
            this.ErrId = id;
            this.ComPort = 0;
            this.SysErrId = 0;
            this.Mid = 0;
            this.nb = 0;
            this.ErrorData = error_data;
            this.ErrorRelatedObject = null;
        }

        /// <summary>
        /// Decodes a driver error message: byte 0 is the port, bytes 1 to 2 the wire error code,
        /// bytes 3 to 6 the system error, bytes 7 to 8 Mid, byte 9 the text length n, and n bytes
        /// of text start at byte 10. Example: if byte 9 is 5, the text is read from bytes 10 to 14.
        /// </summary>
        public IpcmError( IPC.Message msg )
        {
            this.ComPort = (byte) msg.info[0];
            // The wire code goes through the ErrorId switch rather than a cast, so only codes 1 to
            // 7 and 9 to 20 name a specific error and every other value becomes UNKNOWN_ERROR.
            this.ErrId = this.ErrorId(Conv.ToShort(msg.info,1));
            this.SysErrId = Conv.ToInt(msg.info,3);
            this.Mid = Conv.ToShort(msg.info,7);
            this.nb = (byte) msg.info[9];
            // The length is a single byte, so at most 255 bytes of text can be read here.
            this.ErrorData = Conv.ToString(msg.info,10,this.nb);
            this.ErrorRelatedObject = null;
        }
        /// <summary>
        /// Leaves ErrId at its enum default, the numbers at zero and ErrorData at the field
        /// initialiser's empty string; Clone uses it and then fills every field.
        /// </summary>
        public IpcmError()
        {
        }

        /// <summary>
        /// The copy gets a separate ErrorData string instance, but ErrorRelatedObject still refers
        /// to the same object as the source. Setting the private nb in the initialiser works
        /// because the code is inside the same class.
        /// </summary>
        public IpcmError Clone()
        {
            return new IpcmError
            {
                ErrId = this.ErrId,
                ComPort = this.ComPort,
                SysErrId = this.SysErrId,
                Mid = this.Mid,
                nb = this.nb,
                ErrorData = string.Copy(this.ErrorData),
                ErrorRelatedObject = this.ErrorRelatedObject
            };

        }

        /// <summary>
        /// Maps the wire error code to the enum. Example: 9 gives IPCE_WRONG_NUMBER_RESULT_POINTS,
        /// while 8, 0, negative values and anything above 20 give UNKNOWN_ERROR.
        /// </summary>
        private IPC.ErrorId ErrorId (Int16 id)
        {
            switch (id)
            {
                case 1 :
                    return IPC.ErrorId.IPCE_NODRV;
                case 2 :
                    return IPC.ErrorId.IPCE_CALIBOFF;
                case 3 :
                    return IPC.ErrorId.IPCE_QRY_TIME_OUT;
                case 4 :
                    return IPC.ErrorId.IPCE_CALIB_ERROR;
                case 5 :
                    return IPC.ErrorId.IPCE_DOWNLOAD_ACT;
                case 6 :
                    return IPC.ErrorId.IPCE_UPLOAD_ACT;
                case 7 :
                    return IPC.ErrorId.IPCE_UPLOAD_NO_DATA;
                case 9 :
                    return IPC.ErrorId.IPCE_WRONG_NUMBER_RESULT_POINTS;
                case 10 :
                    return IPC.ErrorId.IPCE_UNKNOWN_STATUS;
                case 11 :
                    return IPC.ErrorId.IPCE_DATA_INTEGRITY;
                case 12 :
                    return IPC.ErrorId.IPCE_WRNG_CALIB;
                case 13 :
                    return IPC.ErrorId.IPCE_UNEXPECTED_MSGE;
                case 14 :
                    return IPC.ErrorId.IPCE_COMM_ERROR;
                case 15 :
                    return IPC.ErrorId.IPCE_NON_DOCKING;
                case 16 :
                    return IPC.ErrorId.IPCE_ONLINE_SETUP;
                case 17 :
                    return IPC.ErrorId.IPCE_WRONG_COMMPORT;
                case 18 :
                    return IPC.ErrorId.IPCE_DRVR_NOT_READY;
                case 19 :
                    return IPC.ErrorId.IPCE_INIT_FAILED;
                case 20 :
                    return IPC.ErrorId.IPCE_DUT_UPLD;
                default:
                     return IPC.ErrorId.UNKNOWN_ERROR;
            }
        }

        /// <summary>
        /// Turns a reason code from 0 to 44 into a sentence naming the part of the requested
        /// calibration setup that the calibrator rejects. Any other value yields an empty string,
        /// so ExtraMessage becomes empty rather than null for unknown codes.
        /// </summary>
        private string Reason2Text(int id)
        {
            switch (id)
            {
                case 0:
                    return ("Calibrator doesn't support two measurement modules on output.");
                case 1:
                    return ("Transfer function is not supported.");
                case 2:
                    return ("Input quantity type is not supported.");
                case 3:
                    return ("Input quantity category is not supported.");
                case 4:
                    return ("Input measurement unit is not supported.");
                case 5:
                    return ("Output quantity type is not supported.");
                case 6:
                    return ("Output quantity category is not supported.");
                case 7:
                    return ("Output measurement unit is not supported.");
                case 8:
                    return ("Calibration mode is not supported.");
                case 9:
                    return ("Data recording method for input is not supported.");
                case 10:
                    return ("Data recording method for output is not supported.");
                case 11:
                    return ("Loop-power option is not supported.");
                case 12:
                    return ("S/N Of external measurement module is missing.");
                case 13:
                    return ("Input quantity is out of allowed span.");
                case 14:
                    return ("Output quantity is out of allowed span.");
                case 15:
                    return ("Wrong data in calibration strategy.");
                case 16:
                    return ("Temperature scale is not supported.");
                case 17:
                    return ("Type of temperature sensor is wrong.");
                case 18:
                    return ("Code of cold junction is wrong.");
                case 19:
                    return ("Calibration error is calculated on wrong side of a DUT.");
                case 20:
                    return ("Reference value for calculation of calibration error is not supported.");
                case 21:
                    return ("The value of dwell is zero.");
                case 22:
                    return ("Wrong number of wires on DUT input.");
                case 23:
                    return ("Wrong number of wires on DUT output.");
                case 24:
                    return ("Required configuration of DUT is not supported by the calibrator. Check the manual of the calibrator.");
                case 25:
                    return ("Incorrect data for actuating and deactuating points of a switch.");
                case 26:
                    return ("Incorrect code of frequency wave form.");
                case 27:
                    return ("Incorrect value of frequency trigger level.");
                case 28:
                    return ("Incorrect value of frequency amplitude.");
                case 29:
                    return ("Incorrect value of travel time for non-pressure switches.");
                case 30:
                    return ("Wrong code of external pressure module.");
                case 31:
                    return ("Required measurement module is not installed.");
                case 32:
                    return ("Both input modules are same.");
                case 33:
                    return ("First input module is same like output one.");
                case 34:
                    return ("Second input module is same like output one.");
                case 35:
                    return ("Combination of quantities and data entering methods on input and output is not allowed by the current version of calibrator.");
                case 36:
                    return ("Fields PosID and DevId are empty.");
                case 37:
                    return ("Set of calibration points is not suitable for the calibrator.");
                case 38:
                    return ("Temperature scales defined for input, output or reference sensor are not equal.");
                case 39:
                    return ("HART communication is not supported.");
                case 40:
                    return ("Incorrect span or distribution of calibration points.");
                case 41:
                    return ("Units of loop-power value are not supported.");
                case 42:
                    return ("Value of sensor supply power is out of allowed range.");
                case 43:
                    return ("Foundation fieldbus H1 communication is not supported.");
                case 44:
                    return ("Profibus PA communication is not supported.");
                default:
                    return ("");
            }

        }

        /// <summary>
        /// Every branch assigns close as well as returning text, so the caller's flag is always
        /// overwritten whatever it held before. Ids without a case fall to the default, which asks
        /// for the connection to be closed.
        /// </summary>
        private string GetText (IPC.ErrorId id,ref bool close)
        {   // Translate a id to its error text. If close is true the data transfer will be aborted.
            switch (id)
            {
                // NO_ERROR is the only case that returns empty text, and it keeps the connection
                // open.
                case IPC.ErrorId.NO_ERROR:
                    close = false;
                    return "";
                    
                // The MailSlot group, from here through CALIBINT_EXE_NOT_FOUND, sets close to true
                // in every case.
                case IPC.ErrorId.CALIBINT_NO_RESPONSE:
                    close = true;
                    return "MailSlot: No answer from CalibInt.";

                case IPC.ErrorId.INVALID_DATA:
                    close = true;
                    return "MailSlot: Invalid data.";

                case IPC.ErrorId.INVALID_HANDLE:
                    close = true;
                    return "MailSlot: Invalid handle.";

                case IPC.ErrorId.MEMORY_ERROR:
                    close = true;
                    return "MailSlot: Memory error.";

                case IPC.ErrorId.READ_ERROR:
                    close = true;
                    return "MailSlot: Read error.";


                case IPC.ErrorId.WRITE_ERROR:
                    close = true;
                    return "MailSlot: Write error";

                case IPC.ErrorId.CALIBINT_EXE_NOT_FOUND:
                    close = true;
                    return "MailSlot: CalibInt not found.";

                case IPC.ErrorId.FLUKE_PORT:
                    close = true;
                    return "Selected calibrator type is able to communicate only trough COM1 port.";

                // An already started or a not yet started CalibInt connection is reported without
                // asking for the connection to be closed.
                case IPC.ErrorId.CONNECTION_ALREADY_OPEN:
                    close = false;
                    return "CalibInt already started.";

                case IPC.ErrorId.CONNECTION_NOT_OPEN:
                    close = false;
                    return "CalibInt driver is not started.";

                // These ids are the ones StartAck.ErrorId can return for a failed start, and each
                // of them requests closing.
                case IPC.ErrorId.REQUIRED_DRIVER_NOT_DEFINED:
                    close = true;
                    return "Required driver is not defined in the system.";

                case IPC.ErrorId.SERIALPORT_INITIALIZATION:
                    close = true;
                    return "Serial port initialization failed.";

                case IPC.ErrorId.REQUIRED_DLL_NOT_FOUND:
                    close = true;
                    return "Required dll cannot be found.";

                case IPC.ErrorId.INITIALIZATION_FUNCTION_MISSING:
                    close = true;
                    return "Initialization function is missing from the dll.";

                case IPC.ErrorId.CLOSING_FUNCTION_MISSING:
                    close = true;
                    return "Closing function is missing from the dll.";

                case IPC.ErrorId.DRIVER_FUNCTION_MISSING:
                    close = true;
                    return "Driver control function is missing from the dll.";

                case IPC.ErrorId.TRANSFERRING_FUNCTION_MISSING:
                    close = true;
                    return "Driver transfer function is missing from the dll.";

                case IPC.ErrorId.CALIBRATOR_NO_RESPONSE:
                    close = true;
                    return "No response from the calibrator.";

                case IPC.ErrorId.DRIVER_DOESNT_SUPPORT_CALIBRATOR:
                    close = true;
                    return "Required driver doesn't support a calibrator connected to the serial port.";

                case IPC.ErrorId.UNSUPPORTED_CALIBRATOR_VERSION:
                    close = true;
                    return "The driver doesn't support connected calibrator software version.";

                case IPC.ErrorId.INITIALIZATION_BCP_ERROR:
                    close = true;
                    return "BCP error during initialization.";

                case IPC.ErrorId.HARDWARE_ERROR:
                    close = true;
                    return "Unknown hardware error.";

                case IPC.ErrorId.NO_QCAL_OPTION:
                    close = true;
                    return "QCAL option is not installed on the calibrator.";

                case IPC.ErrorId.AUTODETECT_UNKNOWN_MODEL:
                    close = true;
                    return "Autodetection failed, unknown calibrator model or calibrator not connected.";

                // These ids come from the wire codes mapped by the ErrorId switch. Most close the
                // connection, but the active download or upload, no-data, wrong result-point count
                // and driver-not-ready cases keep it open.
                case IPC.ErrorId.IPCE_NODRV:
                    close = true;
                    return"There is no driver running in required communication port.";

                case IPC.ErrorId.IPCE_CALIBOFF:
                    close = true; 
                    return "Calibrator is off or its type doesn't match the driver running in the communication port.";

                case IPC.ErrorId.IPCE_QRY_TIME_OUT:
                    close = true;
                    return "Time-out occurred.";

                case IPC.ErrorId.IPCE_CALIB_ERROR :
                    close = true;
                    return "Error has been generated by calibrator.";
                    
                case IPC.ErrorId.IPCE_DOWNLOAD_ACT :
                    close = false;
                    return "Data downloading session is still active.";

                case IPC.ErrorId.IPCE_UPLOAD_ACT :
                    close = false;
                    return "Data uploading session is still active.";

                case IPC.ErrorId.IPCE_UPLOAD_NO_DATA :
                    close = false;
                    return "There is no data in the calibrator that can be uploaded.";

                case IPC.ErrorId.IPCE_WRONG_NUMBER_RESULT_POINTS:
                    close = false;
                    return "Wrong number of result points has been read from the calibrator.";

                case IPC.ErrorId.IPCE_UNKNOWN_STATUS:
                    close = true;
                    return "Calibrator is in unknown status. It has to be reset manually.";

                case IPC.ErrorId.IPCE_DATA_INTEGRITY:
                    close = true;
                    return "Integrity of data being saved on the calibrator has been destroyed.";

                case IPC.ErrorId.IPCE_WRNG_CALIB:
                    close = true;
                    return "The calibrator connected to the serial port does not match the driver.";

                case IPC.ErrorId.IPCE_UNEXPECTED_MSGE:
                    close = true;
                    return "Unexpected message arrived from calibrator.";

                case IPC.ErrorId.IPCE_COMM_ERROR:
                    close = true;
                    return "Communication error.";

                case IPC.ErrorId.IPCE_NON_DOCKING:
                    close = true;
                    return "This is non-docking calibrator. No messages can be sent to it.";

                case IPC.ErrorId.IPCE_ONLINE_SETUP:
                    close = true;
                    return "This error message informs that data for set-up of the calibrator are not correct.";

                case IPC.ErrorId.IPCE_WRONG_COMMPORT:
                    close = true;
                    return "Wrong number of communication port. Contact the dealer.";

                case IPC.ErrorId.IPCE_DRVR_NOT_READY:
                    close = false;
                    return "Driver is not ready yet. Some initialisation procedures are still active.";

                case IPC.ErrorId.IPCE_INIT_FAILED:
                    close = true;
                    return "Initialisation phase failed.";

                case IPC.ErrorId.IPCE_DUT_UPLD:
                    close = true;
                    return "Uploading of field-defined DUT is not supported.";

                // From here to the end, the batch transfer and procedure checks keep the
                // connection open, except ERROR_DETECT and ERROR_NO_OPTION, which close it.
                case IPC.ErrorId.CALIBR_SUPPORTED_FUNCTION :
                    close = false;
                    return "The calibrator does not support required function.";

                case IPC.ErrorId.SYSTEM_ERROR_ASCII_FILE:
                    close = false;
                    return "System error. Ascii file cannot be opened.";

                case IPC.ErrorId.MEMORY_ALREADY_OCCUPIED:
                    close = false;
                    return "Required memory area is already occupied.";

                case IPC.ErrorId.CALIBR_NO_SPACE_FOR_DATA:
                    close = false;
                    return "There is no space for data in the calibrator.";

                case IPC.ErrorId.CALIBR_IN_ERROR_STATE :
                    close = false;
                    return "Data for batch calibration cannot be transferred to the calibrator because it is found in error state.";

                case IPC.ErrorId.CALIBR_TRANSMISSION_ERROR :
                    close = false;
                    return "Transmission of data for batch calibration has been completed with an error.";

                case IPC.ErrorId.CALIBR_WRONG_DATA_SETTING :
                    close = false;
                    return "Data settings are wrong.";

                case IPC.ErrorId.DATA_TRANSMISSION_ABORTED :
                    close = false;
                    return "Data transfer to an instrument has been aborted by third-part software.";

                case IPC.ErrorId.CALIBR_MEMORY_HANDLE :
                    close = false;
                    return "Memory area handle cannot be obtained from the calibrator.";

                case IPC.ErrorId.MEM_AREA_CONTAINS_RESULTS :
                    close = false;
                    return "The required memory area contains results of calibration.";

                case IPC.ErrorId.ERROR_LIMITS :
                    close = false;
                    return "Procedure error limits cannot be sended to calibrator!";

                case IPC.ErrorId.ERROR_TRANSFER_FUNCTION :
                    close = false;
                    return "Unknown transfer function is used in procedure.";

                case IPC.ErrorId.ERROR_INPUT_METHOD :
                    close = false;
                    return "Unsupported input method in procedure.";

                case IPC.ErrorId.ERROR_OUTPUT_METHOD :
                    close = false;
                    return "Unsupported output method in procedure.";

                case IPC.ErrorId.ERROR_QUANTITY :
                    close = false;
                    return "Unsupported quantity used in procedure.";

                case IPC.ErrorId.ERROR_UNIT :
                    close = false;
                    return "Unsupported unit used in procedure.";

                case IPC.ErrorId.ERROR_SENSOR :
                    close = false;
                    return "Unsupported sensor used in procedure.";

                case IPC.ErrorId.ERROR_EXCEPTION :
                    close = false;
                    return "Exception: AppDataConv conversions.";

                case IPC.ErrorId.ERROR_NO_DATA :
                    close = false;
                    return "No results to receive. Instrument has no calibration results.";

                case IPC.ErrorId.ERROR_DETECT :
                    close = true;
                    return "Calibrator detection works only with Vellelia calibrators!";

                case IPC.ErrorId.ERROR_NO_TESTPOINTS :
                    close = false;
                    return "No testpoints defined for instrument!";

                case IPC.ErrorId.ERROR_NO_OPTION :
                    close = true;
                    return "Communication cancelled, no option!";

                case IPC.ErrorId.ERROR_DBOLE_EXCEPTION :
                    close = false;
                    return "Database error!";

                case IPC.ErrorId.ERROR_POSID_CHARS :
                    close = false;
                    return "Position ID contains illegal characters!";

                case IPC.ErrorId.ERROR_DEVID_CHARS :
                    close = false;
                    return "Device ID contains illegal characters!";

                case IPC.ErrorId.ERROR_DATETIME :
                    close = false;
                    return "Invalid Date/Time received from calibrator!";

                case IPC.ErrorId.ERROR_SET_RESET_POINT :
                    close = false;
                    return "Illegal Set / Reset point value!";

                case IPC.ErrorId.ERROR_SCAN_HIGH_LOW :
                    close = false;
                    return "Illegal Scan Hi / Lo limit!";

                case IPC.ErrorId.ERROR_NO_PROCEDURE_EXIST :
                    close = false;
                    return "Procedure is missing, something has changed in position or device!";

                case IPC.ErrorId.CALIBR_SUPPORTED_SCALEFUNCTION :
                    close = false;
                    return "The calibrator does not support Scale functions.";

                case IPC.ErrorId.OBJECT_CHECKED_OUT :
                    close = false;
                    return "Another user has Checked Out the item your were about to Send/Receive. Please wait until the item is Checked In again.";

                case IPC.ErrorId.ERROR_POSID_TOOLONG :
                    close = false;
                    return "Position ID is longer than what the connected calibrator supports.";

                case IPC.ErrorId.ERROR_DEVID_TOOLONG :
                    close = false;
                    return "Device ID is longer than what the connected calibrator supports.";

                case IPC.ErrorId.ERROR_POSID_MAXUNIQUEINDEX :
                    close = false;
                    return "Max number (99) of unique shortened Position ID's is already used with the connected calibrator, the instrument cannot be sent.";

                case IPC.ErrorId.ERROR_DEVID_MAXUNIQUEINDEX :
                    close = false;
                    return "Max number (99) of unique shortened Device ID's is already used with the connected calibrator, the instrument cannot be sent.";

                case IPC.ErrorId.ERROR_POSID_LEADINGSPACE :
                    close = false;
                    return "The connected calibrator does not support spaces in the beginning of the Position ID.";

                case IPC.ErrorId.ERROR_DEVID_LEADINGSPACE :
                    close = false;
                    return "The connected calibrator does not support spaces in the beginning of the Device ID.";

                case IPC.ErrorId.ERROR_POSID_TRAILINGSPACE :
                    close = false;
                    return "The connected calibrator does not support spaces in the end of the Position ID.";

                case IPC.ErrorId.ERROR_DEVID_TRAILINGSPACE :
                    close = false;
                    return "The connected calibrator does not support spaces in the end of the Device ID.";

                case IPC.ErrorId.ERROR_REFERENCESIDE:
                    close = false;
                    return "The 'Error Limits Calculated from' setting is not supported by this calibrator.";

                case IPC.ErrorId.ERROR_COMBINED_ERROR_LIMITS:
                    close = false;
                    return "Combined Error Limits are not supported by this calibrator.";

                case IPC.ErrorId.ERROR_CONTACT_TYPE:
                    close = false;
                    return "The selected Contact Type is not supported by this calibrator.";

                case IPC.ErrorId.ERROR_RJ_MODE:
                    close = false;
                    return "The selected RJ Mode is not supported by this calibrator.";

                case IPC.ErrorId.ERROR_BEFORE_CAL_NOTE_TOOLONG:
                    close = false;
                    return "Before Calibration Note is too long, max 512 characters are supported.";

                case IPC.ErrorId.ERROR_ADJUSTMENT_NOTE_TOOLONG:
                    close = false;
                    return "Adjustment Note is too long, max 512 characters are supported.";
                    
                case IPC.ErrorId.ERROR_AFTER_CAL_NOTE_TOOLONG:
                    close = false;
                    return "After Calibration Note is too long, max 512 characters are supported.";

                // Any id without a case lands here, including values decoded as UNKNOWN_ERROR, and
                // requests closing.
                default :
                    close = true;
                    return "Unknown error occurred."; 
            }
        }


        // CONECVERSION OPERATOR
        public static implicit operator IPC.CalibIntError(IpcmError err)
        {   
            // The call of GetText will determine close value
            IPC.CalibIntError result = new IPC.CalibIntError();
            // ErrorId is copied first because GetText then reads it back from result, and writes
            // CloseConnection through ref, which C# allows only because CloseConnection is a
            // field.
            result.ErrorId = err.ErrId;
            result.ErrorMessage = err.GetText(result.ErrorId,ref result.CloseConnection);
            result.ErrorRelatedObject = err.ErrorRelatedObject;
            // Chooses what goes into ExtraData and ExtraMessage by error kind; any field that a
            // case does not set keeps the value it got from new CalibIntError.
            switch (result.ErrorId)
            {
                case IPC.ErrorId.IPCE_QRY_TIME_OUT:
                    result.ExtraData = err.Mid;
                    // Mid is read as a MessageId, and ToString gives that enum member's name, or
                    // the plain number if Mid matches no member.
                    result.ExtraMessage = ((IPC.MessageId)err.Mid).ToString();
                    break;
                case IPC.ErrorId.IPCE_CALIB_ERROR:
                    // For errors generated by the calibrator, ErrorData carries the text decoded
                    // from the message.
                    result.ExtraData = err.Mid;
                    result.ExtraMessage = err.ErrorData;
                    break;
                case IPC.ErrorId.IPCE_COMM_ERROR:
                    {
                        result.ExtraData = err.Mid;
                        // Mid is a sub-code here, and ExtraData holds it in every case. A value
                        // other than 1 or 150 to 156 leaves ExtraMessage unset.
                        switch (err.Mid)
                        {
                            case 1:
                                result.ExtraMessage = ("Error occurred while system call has been executed");
                                break;
                            case 150:
                                result.ExtraMessage =("Required communication port is occupied by another process");
                                break;
                            case 151:
                                result.ExtraMessage = ("The EOF has been received. Communication with calibrator is terminated. Reset the driver");
                                break;
                            case 152:
                                result.ExtraMessage =("Unrecoverable time-out occurred while driver was trying to send a message");
                                break;
                            case 153:
                                result.ExtraMessage = ("Message cannot be sent because of incorrect check-sum. NAKs exceed allowed limit");
                                break;
                            case 154:
                                result.ExtraMessage = ("Driver cannot reconise protocol-belonging messages\' frame");
                                break;
                            case 155:
                                result.ExtraMessage =("Incoming message exceeds the lenght of the input buffer");
                                break;
                            case 156:
                                // Only sub-code 156 appends ErrorData to its fixed text.
                                result.ExtraMessage =("Message with unreconised ID came from the calibrator :" + err.ErrorData);
                                break;
                        }
                    }
                    break;
                case IPC.ErrorId.IPCE_ONLINE_SETUP :
                    // Setup errors pass only the text, and ExtraData is not assigned.
                    result.ExtraMessage = err.ErrorData;
                    break;

                case IPC.ErrorId.CALIBR_SUPPORTED_FUNCTION:
                    // SysErrId is both reported raw and translated. Example: SysErrId 21 gives
                    // ExtraData 21 and ExtraMessage "The value of dwell is zero.".
                    result.ExtraData = err.SysErrId;
                    result.ExtraMessage = err.Reason2Text(err.SysErrId) ;
                    break;
                case IPC.ErrorId.CALIBR_TRANSMISSION_ERROR :
                    // Transmission errors, and MEM_AREA_CONTAINS_RESULTS below, report only the
                    // numeric code and leave ExtraMessage unset.
                    result.ExtraData = err.SysErrId; 
                    break;
                case IPC.ErrorId.CALIBR_WRONG_DATA_SETTING :
                    // Wrong data settings and aborted transfers also translate SysErrId through
                    // Reason2Text; a code outside 0 to 44 gives an empty ExtraMessage.
                    result.ExtraData = err.SysErrId;
                    result.ExtraMessage = err.Reason2Text(err.SysErrId);
                    break;
                case IPC.ErrorId.DATA_TRANSMISSION_ABORTED :
                    result.ExtraData = err.SysErrId;
                    result.ExtraMessage = err.Reason2Text(err.SysErrId);
                    break;
                case IPC.ErrorId.MEM_AREA_CONTAINS_RESULTS :
                    result.ExtraData = err.SysErrId; 
                    break;
                default:
                    // All other kinds, including locally built errors, pass SysErrId and whatever
                    // text was given at construction, which is empty unless set.
                    result.ExtraData = err.SysErrId;
                    result.ExtraMessage = err.ErrorData;
                    break;
            };

            return result;
        }
               
    }
    /// <summary>
    /// Driver start request: the implicit operator writes the fields into an IPCM_STARTDRV message,
    /// and the message constructor reads them back from the same offsets.
    /// </summary>
    public class StartDrvDef
    {
        public byte ComPort;
        public int  CalibId;
        public int  BaudRate;
        public IPC.ParitySetting Parity;
        public byte DataBits;
        public IPC.StopBits StopBit;
        /// <summary>
        /// A 16-bit value written at bytes 12 to 13; its bits are not interpreted in this code.
        /// </summary>
        public short Settings;
        /// <summary>
        /// Layout: byte 0 is the port, bytes 1 to 4 CalibId, bytes 5 to 8 BaudRate, byte 9 the
        /// parity, byte 10 the data bits, byte 11 the stop bits and bytes 12 to 13 Settings. Byte
        /// 14 is set to 1 only when the limited demo database flag is on and is otherwise not
        /// written here.
        /// </summary>
        public static implicit operator IPC.Message ( StartDrvDef  data)
        {
            IPC.Message msg = new IPC.Message ( IPC.MessageId.IPCM_STARTDRV );

            // info holds signed bytes, so in an unchecked context a port above 127 is stored as a
            // negative value (200 becomes -56), and the cast back to byte on reading restores 200.
            msg.info[0] = (sbyte) data.ComPort;
            Conv.SetInt (msg.info,1,data.CalibId);
            Conv.SetInt (msg.info,5,data.BaudRate);
            msg.info[9] = (sbyte) data.Parity;
            msg.info[10] = (sbyte) data.DataBits;
            msg.info[11] = (sbyte) data.StopBit;
            Conv.SetShort(msg.info,12,data.Settings);
            // The demo flag is read from global connection state at conversion time rather than
            // from a field, so two conversions of the same object can differ if that flag changes
            // in between.
            if (ValleRo.Connection.LimitedDemoVersionDb)
                { msg.info[14] = 1; };
            return msg;
        }

        /// <summary>
        /// Parity, DataBits, StopBit and Settings stay at their zero defaults until the caller sets
        /// them.
        /// </summary>
        public StartDrvDef ( byte Port, int calibrator )
        {
            this.ComPort = Port;
            CalibId = calibrator;
            BaudRate = 0;  //  No baud rate set-up must occur
        }

        /// <summary>
        /// Reads the same offsets the implicit operator writes; byte 14, the demo flag, is not read
        /// back.
        /// </summary>
        public  StartDrvDef ( IPC.Message msg )
        {
            this.ComPort = (byte) msg.info[0];
            this.CalibId = Conv.ToInt (msg.info,1);
            this.BaudRate = Conv.ToInt(msg.info,5);
            this.Parity = (IPC.ParitySetting) msg.info[9];
            this.DataBits = (byte) msg.info[10];
            this.StopBit = (IPC.StopBits) msg.info[11];
            this.Settings = Conv.ToShort (msg.info,12);

        }

        /// <summary>
        /// Copies through the two-argument constructor and then overwrites BaudRate, so the
        /// constructor's zero does not replace the source value.
        /// </summary>
        public StartDrvDef Clone()
        {
            return new StartDrvDef ( ComPort, CalibId)
                {
                    BaudRate = this.BaudRate,
                    Parity = this.Parity,
                    DataBits = this.DataBits,
                    StopBit = this.StopBit,
                    Settings = this.Settings
                };
        }
    };

    /// <summary>
    /// The driver's answer to a start request. Its layout differs from the request: a status byte
    /// and a 16-bit reason value come before CalibId, which moves CalibId, BaudRate, parity, data
    /// bits and stop bits three bytes later.
    /// </summary>
    public class StartAck
    {
        public byte ComPort;
        public bool Error;
        public IPC.Reasons Reason;
        public int CalibId;
        public int BaudRate;
        public IPC.ParitySetting Parity;
        public byte DataBits;
        public IPC.StopBits StopBit;
        public byte Xon;

        public StartAck (IPC.Message msg)
        {
            ComPort = (byte)msg.info[0];
            // A status byte of 0 means failure, so Error is true for 0 and false for any other
            // value.
            Error = msg.info[1] == 0 ? true : false ;
            // Reason is a set of flag bits, and ErrorId tests them one at a time.
            Reason = (IPC.Reasons) Conv.ToShort (msg.info,2);
            CalibId = Conv.ToInt(msg.info,4);
            BaudRate = Conv.ToInt (msg.info,8);
            Parity =(IPC.ParitySetting)msg.info[12];
            DataBits =(byte) msg.info[13];
            StopBit =(IPC.StopBits) msg.info[14];
            // Byte 15 is stored as it arrives; ErrorId does not use it.
            Xon = (byte)msg.info[15];
        }

        /// <summary>
        /// Maps the acknowledge to a single ErrorId, or NO_ERROR when Error is false. Otherwise the
        /// reason flags are tested in a fixed order and the first one fully present wins. Example:
        /// with both SERIALPORT_INITIALIZATION and HARDWARE_ERROR set, SERIALPORT_INITIALIZATION is
        /// returned, so reordering these checks changes which error the user sees.
        /// </summary>
        public IPC.ErrorId ErrorId()
        {
            if (!Error) return(IPC.ErrorId.NO_ERROR);
            if ((this.Reason & IPC.Reasons.REQUIRED_DRIVER_NOT_DEFINED) == IPC.Reasons.REQUIRED_DRIVER_NOT_DEFINED)
                return(IPC.ErrorId.REQUIRED_DRIVER_NOT_DEFINED);
            if ((this.Reason & IPC.Reasons.SERIALPORT_INITIALIZATION) == IPC.Reasons.SERIALPORT_INITIALIZATION) 
                return(IPC.ErrorId.SERIALPORT_INITIALIZATION);
            if ((this.Reason & IPC.Reasons.REQUIRED_DLL_NOT_FOUND)  == IPC.Reasons.REQUIRED_DLL_NOT_FOUND  )
                return(IPC.ErrorId.REQUIRED_DLL_NOT_FOUND);
            if ((this.Reason & IPC.Reasons.INITIALIZATION_FUNCTION_MISSING) == IPC.Reasons.INITIALIZATION_FUNCTION_MISSING )
                return(IPC.ErrorId.INITIALIZATION_FUNCTION_MISSING);
            if ((this.Reason & IPC.Reasons.CLOSING_FUNCTION_MISSING) == IPC.Reasons.CLOSING_FUNCTION_MISSING)
                return(IPC.ErrorId.CLOSING_FUNCTION_MISSING);
            if ((this.Reason & IPC.Reasons.DRIVER_FUNCTION_MISSING)  == IPC.Reasons.DRIVER_FUNCTION_MISSING)
                return(IPC.ErrorId.DRIVER_FUNCTION_MISSING);
            if ((this.Reason & IPC.Reasons.TRANSFERRING_FUNCTION_MISSING)  == IPC.Reasons.TRANSFERRING_FUNCTION_MISSING)
                return(IPC.ErrorId.TRANSFERRING_FUNCTION_MISSING);
            if ((this.Reason & IPC.Reasons.CALIBRATOR_NO_RESPONSE)  == IPC.Reasons.CALIBRATOR_NO_RESPONSE)
                return(IPC.ErrorId.CALIBRATOR_NO_RESPONSE);
            if ((this.Reason & IPC.Reasons.DRIVER_DOESNT_SUPPORT_CALIBRATOR)  == IPC.Reasons.DRIVER_DOESNT_SUPPORT_CALIBRATOR)
                return(IPC.ErrorId.DRIVER_DOESNT_SUPPORT_CALIBRATOR);
            if ((this.Reason & IPC.Reasons.UNSUPPORTED_CALIBRATOR_VERSION)  == IPC.Reasons.UNSUPPORTED_CALIBRATOR_VERSION)
                return(IPC.ErrorId.UNSUPPORTED_CALIBRATOR_VERSION);
            if ((this.Reason & IPC.Reasons.INITIALIZATION_BCP_ERROR)  == IPC.Reasons.INITIALIZATION_BCP_ERROR)
                return(IPC.ErrorId.INITIALIZATION_BCP_ERROR);
            if ((this.Reason & IPC.Reasons.HARDWARE_ERROR)  == IPC.Reasons.HARDWARE_ERROR)
                return(IPC.ErrorId.HARDWARE_ERROR);
            if ((this.Reason & IPC.Reasons.NO_QCAL_OPTION)  == IPC.Reasons.NO_QCAL_OPTION)
                return(IPC.ErrorId.NO_QCAL_OPTION);
            // An auto-detection result counts as an error only when the returned CalibId is 0;
            // with a non-zero id it falls through to NO_ERROR.
            if ( (this.Reason & IPC.Reasons.AUTO_DETECTION_RESULT) == IPC.Reasons.AUTO_DETECTION_RESULT )
                 if ( CalibId == 0 )
                    return ( IPC.ErrorId.AUTODETECT_UNKNOWN_MODEL);
            // Also reached when Error is true but no listed flag matches, and that case is
            // reported as NO_ERROR too.
            return( IPC.ErrorId.NO_ERROR);
        }
    }

    /// <summary>
    /// Two-byte IPCM_MISCINFO message: byte 0 is the port and byte 1 the MiscInfo code, and the
    /// operator and the message constructor use the same positions.
    /// </summary>
    public class MiscInfo
    {
        public byte ComPort;
        public IPC.MiscInfo MiscInfoData;

        public static implicit operator IPC.Message ( MiscInfo info)
        {
            IPC.Message msg = new IPC.Message ( IPC.MessageId.IPCM_MISCINFO );

            msg.info[0] = (sbyte) info.ComPort;
            // The enum value is cut to one signed byte, so in an unchecked context only values
            // from -128 to 127 read back unchanged through the message constructor.
            msg.info[1] = (sbyte) info.MiscInfoData;
            return msg;
        }
        public MiscInfo ( byte port, IPC.MiscInfo info )
        {
            ComPort = port;
            MiscInfoData = info;
        }
        public MiscInfo( IPC.Message msg )
        {
            ComPort = (byte) msg.info[0];
            MiscInfoData = (IPC.MiscInfo) msg.info[1];
        }


    }
}
