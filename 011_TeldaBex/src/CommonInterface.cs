#region Using directives

using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Reflection;
using DordaLixInterface;
using Constants = ValtaRa.Constants;
using IOBlockTemperature = ValtaRa.IOBlockTemperature;
using ValleRo;

#endregion

namespace TeldaBex
{
	/// <summary>
	/// Common Interface related core functionality
	/// </summary>
	public class CommonInterface
	{
		#region Private class variables
        /// <summary>
        /// Interface which RefCal2000 has defined for handling GUI side of common interface handling (Win32/.Net)
        /// </summary>
        private ICommonInterfaceUser _commonInterfaceUser;

        /// <summary>
        /// For ref. cal 2000 using IInstrumentServices instance
        /// </summary>
        private IInstrumentServices _instrumentServices;

        /// <summary>
        /// For ref. cal 2000 using VeltaRia options.
        /// </summary>
        private VeltaRia.TOptions _options;

        /// <summary>
        /// For ref. cal 2000 using database
        /// </summary>
        private ValtaRa.Database _database;

        /// <summary>
        /// Has common interface driver already been given Database information.
        /// </summary>
        private bool _databaseInfoUpdated;

        /// <summary>
        /// For IInstrumentServices.DoEvents. Form where common interface functionality is activated. 
        /// </summary>
        private Object _mainFormWindow = null;

        /// <summary>
        /// Com-port for fcintf
        /// </summary>
        private int _fcintfComPort;
		#endregion

        #region Constructor
        /// <summary>
        /// Only stores the collaborators. No driver is loaded and no connection is opened here;
        /// that waits for the first call that needs the device.
        /// </summary>
        public CommonInterface(ICommonInterfaceUser commonInterfaceUser, IInstrumentServices instrServices, VeltaRia.TOptions options, ValtaRa.Database database)
        {
            _commonInterfaceUser = commonInterfaceUser;
            _instrumentServices = instrServices;
            _options = options;
            _database = database;
        }
        #endregion

        #region Public accessor properties
        /// <summary>
        /// Main form's window
        /// Used for DoEvents checking functionality. Should be activ form where common interface functionality is
        /// implemented. Needed for canceling driver operations via message quees and events.
        /// </summary>
        public object MainFormWindow
        {
            // Read by MakeSureConnectionIsOpen, which copies it into a public "form" field of the
            // driver when the driver has one. Set it before the first device call, or the driver
            // gets null.
            get { return _mainFormWindow; }
            set { _mainFormWindow = value; }
        }
        

        /// <summary>
        /// Com port for fcintf
        /// </summary>
        public int FcintfComPort
        {
            // Used only when the driver reports a non-null GetIFcIntF. It is then passed to the
            // three-argument Open. Other drivers ignore it.
            get { return _fcintfComPort; }
            set { _fcintfComPort = value; }
        }

        #endregion

        #region Public operation

        /// <summary>
        /// Return list of supported and found devices
        /// </summary>
        /// <param name="getPocketPC">Call with true, if list is requested for sending/receiving
        /// data from/to PocketPC based calibrator.</param>
        /// <returns>List of supported and active devices</returns>
        public CalibratorListItem[] GetAvailableDevices(bool getPocketPC)
        {
            // Every file in the startup folder whose name starts with "BxDriver" and ends in
            // ".dll" is treated as a driver. The driver class must be named "<assembly
            // name>.Driver".
            List<CalibratorListItem> calList = new List<CalibratorListItem>();

            // Find all assembly in bin directory satisfying naming convention
            foreach (string driverFileName in Directory.GetFiles(System.Windows.Forms.Application.StartupPath, "BxDriver*"))
            {
                // Find dll's only. PLC drivers are included in execulatle files.
                if (Path.GetExtension(driverFileName) == ".dll")
                {
                    // A driver that fails to load, or fails while listing devices, is written to
                    // the console and skipped. The remaining drivers are still queried.
                    try
                    {
                        // Get Assebmly containing driver implementation
                        Assembly driverAssembly = Assembly.Load(Path.GetFileNameWithoutExtension(driverFileName));
                        // Find type implementing driver interface functions
                        string safeExportedType;
                        // The assembly simple name, not the file name, builds the type name. For
                        // "BxDriverX.dll" the type looked up is "BxDriverX.Driver".
                        safeExportedType = driverAssembly.GetName().Name;
                        safeExportedType = safeExportedType + ".Driver";

                        // Create on instance of found type.
                        IDriver driver;
                        // The cast throws InvalidCastException if the type exists but does not
                        // implement IDriver. That exception is caught below like any other load
                        // failure.
                        driver = (IDriver)driverAssembly.CreateInstance(safeExportedType);

                        // Get list of devices found by driver
                        if (driver != null)
                        {
                            // The flag splits drivers into two disjoint sets. True lists only
                            // drivers whose SupportedCalibrator is exactly "CMXPPC", false lists
                            // all others, so no driver appears in both lists.
                            if (getPocketPC)
                            {
                                if (driver.GetDriverInfo().SupportedCalibrator == "CMXPPC")
                                {
                                    calList.AddRange(driver.ListDevicesOnLine());
                                }
                            }
                            else
                            {
                                if (driver.GetDriverInfo().SupportedCalibrator != "CMXPPC")
                                {
                                    calList.AddRange(driver.ListDevicesOnLine());
                                }
                            }
                        }
                    }
                    catch (Exception e1)
                    {
                        Console.WriteLine(e1.ToString());
                    }
                }
            }

            // An empty array, not null, is returned when no driver file matches or every driver
            // fails.
            return calList.ToArray();
        }

        /// <summary>
        /// Selected calibrator from calibrator/device selection list.
        /// </summary>
        private CalibratorListItem m_selectedDevice;
        /// <summary>
        /// Must be set before any device call. MakeSureConnectionIsOpen throws when it is null, and
        /// its manufacturer, model and serial number key the saved instrument entries.
        /// </summary>
        public CalibratorListItem SelectedDevice
        {
            get { return m_selectedDevice; }
            set { m_selectedDevice = value; }
        }

        /// <summary>
        /// Filled only by a successful ReceiveResult or ReReceiveResults, and returned as is by
        /// GetCalibratorsFromResults.
        /// </summary>
        private ValtaRa.CalibratorList m_calibrators;
        private ValtaRa.Calibrator _currentCalibrator;

        // This field is set to true, if user chooses to cancel the operation
        private bool isCanceled = false;

        /// <summary>
        /// Sends calibration procedures to device.
        /// </summary>
        /// <param name="proceduresList">Calibration procedure list.</param>
        /// <param name="userlist">List of users</param>
        /// <param name="references">List of references</param>        
        public void SendProcedures(ValtaRa.CalnProcsList proceduresList, bool mobileSecurityPlus, ValtaRa.Person[] userlist, ValtaRa.CalibratorList references)
        {
            // A cancel made before the send started skips all work. The connection is still closed
            // and EndProcess is still raised, in the else branch.
            if (!isCanceled)
            {
                // Opening the connection also resets isCanceled to false. So the check above only
                // catches a cancel made before this call.
                MakeSureConnectionIsOpen();

                // If database information available, update result headers with database guid information.
                if (_database != null)
                {
                    UpdateDatabaseInfo(_database);
                }

                // The temperature-scale check runs only for drivers with a non-null GetIFcIntF.
                // Other drivers receive no scaling call.
                if (_driver.GetIFcIntF() != null)
                {
                    // test all instruments if they have same temperature scheme for calibrator different temperature schemes wont work
                    ValtaRa.Constants.TempScales tempS = Constants.TempScales.Intl;
                    // tempS starts at Intl, which means no scale has been seen yet. The first
                    // temperature block fixes the scale, and a later block with a different scale
                    // aborts the whole send before anything is transmitted.
                    foreach (ValtaRa.CalnProcedure cp in proceduresList)
                    {
                        if (cp.InstruFunction != null)
                        {
                            if (cp.InstruFunction.Input is ValtaRa.IOBlockTemperature)
                            {
                                // Abort only once a scale has been fixed. With Intl still in
                                // tempS, the first temperature input just sets it.
                                if (tempS != Constants.TempScales.Intl && (cp.InstruFunction.Input as IOBlockTemperature).TempSensor != null)
                                    if (tempS != (cp.InstruFunction.Input as IOBlockTemperature).TempSensor.TempScale)
                                    {
                                        // Changing Source code temperature definition is not possible, because scales differ.
                                        _commonInterfaceUser.ShowMessageBox(
                                            TalbedexLang.LangMan.GetDialogText("TemperatureScaleDiffers_message", "Temperature scale differs for the selected instruments."),
                                            TalbedexLang.LangMan.GetuniversalText("TemperatureScaleDiffers_caption", "Temperature Scale Differs"),
                                            System.Windows.Forms.MessageBoxButtons.OK,
                                            System.Windows.Forms.MessageBoxIcon.Exclamation);
                                        CloseConnection();
                                        _commonInterfaceUser.CommonInterface_EndProcess();
                                        return;
                                    }

                                // An input block without a sensor, like an output block below,
                                // neither triggers the mismatch message nor changes the fixed scale.
                                if ((cp.InstruFunction.Input as IOBlockTemperature).TempSensor != null)
                                    tempS = (cp.InstruFunction.Input as IOBlockTemperature).TempSensor.TempScale;
                            }
                            if (cp.InstruFunction.Output is ValtaRa.IOBlockTemperature)
                            {
                                // An output block without a sensor neither triggers the mismatch
                                // message nor changes the fixed scale.
                                if (tempS != Constants.TempScales.Intl && (cp.InstruFunction.Output as IOBlockTemperature).TempSensor!=null)
                                    if (tempS != (cp.InstruFunction.Output as IOBlockTemperature).TempSensor.TempScale)
                                    {
                                        // Changing Source code temperature definition is not possible, because scales differ.
                                        _commonInterfaceUser.ShowMessageBox(
                                            TalbedexLang.LangMan.GetDialogText("TemperatureScaleDiffers_message", "Temperature scale differs for the selected instruments."),
                                            TalbedexLang.LangMan.GetuniversalText("TemperatureScaleDiffers_caption", "Temperature Scale Differs"),
                                            System.Windows.Forms.MessageBoxButtons.OK,
                                            System.Windows.Forms.MessageBoxIcon.Exclamation);
                                        CloseConnection();
                                        _commonInterfaceUser.CommonInterface_EndProcess();
                                        return;
                                    }
                                if ((cp.InstruFunction.Output as IOBlockTemperature).TempSensor != null)
                                {
                                    tempS = (cp.InstruFunction.Output as IOBlockTemperature).TempSensor.TempScale;
                                }
                            }
                            // The scaling is set again on every procedure with an instrument
                            // function, not once after the loop. Any scale other than Cel,
                            // including Intl, is sent as Fhr.
                            DordaLixInterface.ICalibrator ci = _driver as DordaLixInterface.ICalibrator;
                            if (tempS == Constants.TempScales.C)
                                ci.SetTemperatureScaling(DordaLixInterface.TemperatureScales.C);
                            else
                                ci.SetTemperatureScaling(DordaLixInterface.TemperatureScales.F);
                        }
                    }
                }

                _commonInterfaceUser.CommonInterface_StartSending();
                try
                {
                    // Users and references are sent only to drivers without GetIFcIntF, and before
                    // any instrument.
                    if (_driver.GetIFcIntF() == null)
                    {
                        if (userlist != null)
                        {
                            UpdateUserList(userlist);
                        }

                        if (references != null)
                        {
                            UpdateReferencesList(references);
                        }
                    }

                    // This is null when the driver does not implement ICalibratorDownload. The
                    // first download call would then throw NullReferenceException, which the
                    // per-procedure Exception handler reports.
                    DordaLixInterface.ICalibratorDownload downLoadInterface = _driver as DordaLixInterface.ICalibratorDownload;
                    ValtaRa.AppSettings appSettings = _instrumentServices.GetAppSettings();

                    // Use positionNumber to mark sent status realtime (for logging)
                    int positionNumber = 0;
                    // Set once the user answers "yes to all". From then on, every existing
                    // instrument in this send is overwritten without asking.
                    bool yesAll = false;

					// positionNumber must advance exactly once per procedure so status reports
					// line up with list positions. The option and deleted-procedure branches
					// advance it by hand, and the try branch advances it in finally.
					foreach (ValtaRa.CalnProcedure calnProcedure in proceduresList)
					{
                        // if this is a scale, and scale option is not present.
                        if (calnProcedure.InstruFunction != null && calnProcedure.InstruFunction.IsScale() && !_options.OptionScaleCalibration)
                        {
                            // The cast assumes InstruFunction is an Instrument. Any other type
                            // throws InvalidCastException here, outside the per-procedure try, and
                            // that aborts the whole send.
                            string message = ((ValtaRa.Instrument)calnProcedure.InstruFunction).PositionID;
                            message = message + " : " + ((ValtaRa.Instrument)calnProcedure.InstruFunction).Name;
                            string header = TalbedexLang.LangMan.GetDialogText("NoScaleOption", "Instrument can not be sent, because Weighing Instrument option is missing.");
                            // The failure status is reported before the message box, so the row is
                            // marked failed while the user reads the message.
                            _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false); // NOTE: multiple sending
                            _commonInterfaceUser.ShowMessageBox(header, message, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                            positionNumber++;
                            continue;
                        }
                        // if this is a checklist, and maintenance inspection option is not present.
                        if (calnProcedure.InstruFunction != null && calnProcedure.InstruFunction.IsCheckList() && !_options.OptionMaintenanceInspection)
                        {
                            string message = ((ValtaRa.Instrument)calnProcedure.InstruFunction).PositionID;
                            message = message + " : " + ((ValtaRa.Instrument)calnProcedure.InstruFunction).Name;
                            string header = TalbedexLang.LangMan.GetDialogText("NoMaintenanceOption", "Sending Instrument failed. Maintenance Inspection option is missing.");
                            _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false); // NOTE: multiple sending
                            _commonInterfaceUser.ShowMessageBox(header, message, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                            positionNumber++;
                            continue;
                        }

                        // AppSettings is assigned before conversion, so procedures converted later
                        // never see a null AppSettings.
                        if (calnProcedure.InstruFunction != null)
                        {
                            // Update app settings not to be null for InstrumentServices.GetScreenFFEmptiness(fieldName), which is used multiple places.
                            calnProcedure.InstruFunction.AppSettings = appSettings;
                        }

						// Test was procedure deleted during the serialization 
                        // (for one instrument there can be multiple procedures, all procedures will
                        // be handled at the same time, when instrument is sent)
						if (calnProcedure.DbCode == 0)
						{
							// DbCode 0 marks a procedure that no longer exists in the database. It
							// is reported as failed and never sent.
							_commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false);
							// NOTE: multiple sending
							positionNumber++;
						}
						else
						{
                            // Both variables are declared outside the try so the catch handlers
                            // can resend instr or restore existingInstr.
                            DordaLixInterface.Instrument instr = null;
                            DordaLixInterface.Instrument existingInstr = null;

							// Memory is checked before conversion for drivers without GetIFcIntF.
							// A full memory ends in the MAX_INSTRUMENTS_EXCEEDED branch, which
							// stops the loop and does not restore anything.
							try
							{
                                // Convert current instrument to common interface instrument.
                                if (_driver.GetIFcIntF() ==null && downLoadInterface.CalibratorMemoryIsFull())
                                {
                                    // The message is empty, so the text shown to the user comes
                                    // from GetErrorText for this status.
                                    throw new CommunicationException("", ComStatus.MAX_INSTRUMENTS_EXCEEDED);
                                }

                                // The free-field lists vary with the application's settings and
                                // the function type. They are filled after conversion so they
                                // replace whatever the conversion set.
                                instr = ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, calnProcedure);

                                // Fill UserDefined fields, which are different depending on ref cal ini settings. Result fields are same, others than result fields
                                // depends on function type.
                                instr.UserDefinedResultFields = Helpers.GetResultFreeFields(_instrumentServices);
                                instr.UserDefinedPositionFields = Helpers.GetPositionFreeFields(_instrumentServices, calnProcedure.InstruFunction);
                                instr.UserDefinedDeviceFields = Helpers.GetDeviceFreeFields(_instrumentServices, calnProcedure.InstruFunction);
                                instr.UserDefinedFunctionFields = Helpers.GetFunctionFreeFields(_instrumentServices, calnProcedure.InstruFunction);

                                if (_database != null)
                                {
                                    // The database GUID travels with the instrument so returned
                                    // results can be matched to this database.
                                    instr.DatabaseKeyID = _database.Guid.ToString();
                                }

                                // Fetch already existing instrument for comparation (which is then removed after send.)

                                if (_driver.GetIFcIntF() == null)
                                    existingInstr = downLoadInterface.IfInstrumentExistsInCalibrator(instr);

								// if instrument exists..
                                if (existingInstr != null)
								{
									// dont even ask if overwriting is possible
                                    if (mobileSecurityPlus)
                                    {
                                        // With mobile security, an instrument that already has
                                        // results on the device is never overwritten, even after
                                        // "yes to all". A driver that throws NotSupportedException
                                        // skips this check.
                                        try
                                        {
                                            if (downLoadInterface.InstrumentHasResults(instr))
                                            {
                                                _commonInterfaceUser.ShowMessageBox(
                                                    TalbedexLang.LangMan.GetDialogText("InstrumentHasResults_message",
                                                        "The instrument '%1' is not allowed to be overwritten because it has results.", Helpers.CreateFriendlyName(calnProcedure)),
                                                    TalbedexLang.LangMan.GetuniversalText("InstrumentHasResults_caption", "Instrument Has Results"),
                                                    System.Windows.Forms.MessageBoxButtons.OK,
                                                    System.Windows.Forms.MessageBoxIcon.Asterisk);

                                                _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false);
                                                // This continue still runs the finally below, so
                                                // positionNumber advances.
                                                continue;
                                            }

                                        }
                                        catch (System.NotSupportedException)
                                        {
                                            // if this is thrown then the device doesnt have the feature, so no worries
                                        }
                                    }

                                    // overwrite everything
                                    if (yesAll)
                                    {
                                        DoDownloadInstrument(instr, downLoadInterface);

                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, true);
                                    }                                        
                                    else
                                    {
                                        // The dialog's Yes means overwrite this one, OK means
                                        // overwrite all, and any other answer keeps the device
                                        // copy and reports failure.
                                        System.Windows.Forms.DialogResult dialogResult = _commonInterfaceUser.ShowBxMessageBox(Helpers.CreateFriendlyName(calnProcedure));

                                        if (dialogResult == System.Windows.Forms.DialogResult.Yes)
                                        {
                                            DoDownloadInstrument(instr, downLoadInterface);

                                            _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, true);
                                        }
                                        else if (dialogResult == System.Windows.Forms.DialogResult.OK) // yes to all
                                        {
                                            DoDownloadInstrument(instr, downLoadInterface);

                                            _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, true);

                                            yesAll = true;
                                        }
                                        else
                                        {
                                            _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false);
                                        }
                                    }
                                }
                                else
                                {
                                    DoDownloadInstrument(instr, downLoadInterface);

                                    _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, true);
                                }

                                // A cancel is checked only after the current instrument has
                                // finished. Answering No clears the flag and sending resumes with
                                // the next procedure.
                                if (isCanceled)
                                {
                                    // Ask user to confirm the cancellation
                                    if (_commonInterfaceUser.ShowMessageBox(
                                            TalbedexLang.LangMan.GetuniversalText("CancelSend", "Are you sure you want to cancel?"),
                                            "Cancel",
                                            System.Windows.Forms.MessageBoxButtons.YesNo,
                                            System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                                    {
                                        // The break leaves the loop through finally, so
                                        // positionNumber still advances. The instrument list
                                        // update after the loop still runs.
                                        break;
                                    }
                                    isCanceled = false;
                                }
                            }
                            catch (CommunicationException commException)
                            {
                                // SPECIAL_RESEND_NEEDED is recovered by reconnecting and sending
                                // the same instrument once more.
                                if (commException.Status == ComStatus.SPECIAL_RESEND_NEEDED)
                                {
                                    // Closing sets _driver to null and reopening loads a new
                                    // driver instance, so the download interface must be fetched
                                    // again.
                                    CloseConnection();
                                    MakeSureConnectionIsOpen();

                                    // If instr is still null because the exception came before
                                    // conversion, ResendFailedInstrument fails and the failure is
                                    // reported.
                                    downLoadInterface = _driver as DordaLixInterface.ICalibratorDownload;
                                    
                                    // After a failed resend, the connection is reset once more so
                                    // the next procedure starts on a fresh driver.
                                    if (!ResendFailedInstrument(instr, downLoadInterface)) // Try again for when overwriting fails of some reason (like lost of connection)
                                    {
                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false);
                                        _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(commException.Status) + " " + commException.Message, Helpers.CreateFriendlyName(calnProcedure), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);

                                        CloseConnection();
                                        MakeSureConnectionIsOpen();

                                        downLoadInterface = _driver as DordaLixInterface.ICalibratorDownload;
                                    }
                                    else // has already been reported, mark status as sent ok
                                    {
                                        // The resend succeeded, so the row is marked as sent.
                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, true);
                                    }
                                }
                                else
                                {
                                    // Mark procedures status
                                    _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false);

                                    // Reinsert existing instrument if downloading failed
                                    if (existingInstr != null)
                                    {
                                        // Restoring the old instrument is skipped when memory is
                                        // full, because a download would fail again.
                                        if (commException.Status != ComStatus.MAX_INSTRUMENTS_EXCEEDED)
                                        {
                                            try
                                            {
                                                // The instrument list is updated right after the
                                                // restore. Errors here are swallowed because the
                                                // send failure has already been reported.
                                                DoDownloadInstrument(existingInstr, downLoadInterface);

                                                // close to update instrument list of the target
                                                downLoadInterface.UpdateInstrumentListInCalibrator();
                                            }
                                            catch { }
                                        }
                                    }

                                    // Still not propriate solution. Error type should to be compared not contained error strings.
                                    // Also localization must be handled.
                                    string error = Helpers.GetErrorText(commException.Status);
                                    // If message contains error string, print only message, since it contains same as error string.
                                    if (commException.Message.ToString().Contains(error))
                                    {
                                        // The plain message is shown when it already contains the
                                        // status text, so the text is not shown twice.
                                        _commonInterfaceUser.ShowMessageBox(commException.Message.ToString(), Helpers.CreateFriendlyName(calnProcedure), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                                    }
                                    else
                                    {
                                        _commonInterfaceUser.ShowMessageBox(error + " " + commException.Message.ToString(), Helpers.CreateFriendlyName(calnProcedure), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                                    }
                                    // A full memory stops the loop, since later instruments would
                                    // fail the same way.
                                    if (commException.Status == ComStatus.MAX_INSTRUMENTS_EXCEEDED)
                                        break; // if list is full, there is no reason to try anymore.
                                }
                            }
                            catch (Exception e)
                            {
                                // Any other exception fails only this procedure, and the loop goes
                                // on with the next one.
                                _commonInterfaceUser.CommonInterface_SendStatus(calnProcedure, positionNumber, false);
                                _commonInterfaceUser.ShowMessageBox(e.Message, Helpers.CreateFriendlyName(calnProcedure), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                            }
                            finally
                            {
                                // last (update) phase is not so interesting..
                                positionNumber++;
                            }
                        }
                    }

                    // Close for making instrument list update to calibrator.
                    if (_driver.GetIFcIntF() == null)
                        downLoadInterface.UpdateInstrumentListInCalibrator();
                }
                catch (CommunicationException commException)
                {
                    // Only errors outside the per-procedure handling reach here, for example from
                    // the user or reference update or the final list update. The remaining
                    // procedures are not sent.
                    _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(commException.Status) + " " + commException.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                }
                finally
                {
                    // The connection is always closed and EndProcess is always raised, whether the
                    // send succeeds, fails or is canceled.
                    CloseConnection();
                    _commonInterfaceUser.CommonInterface_EndProcess();
                }
            }
            else
            {
                CloseConnection();
                _commonInterfaceUser.CommonInterface_EndProcess();
            }
        }

		/// <summary>
		/// Try to resend same instrument after failed overwriting (in order that the instrument is not lost
		/// during the first overwriting)
		/// </summary>
        /// <param name="instr">Instrument to be sent after the first overwriting operation</param>
		/// <returns>Returns true if terminated instrument downloading succeeded. False if unsuccessful update occured.</returns>
		private bool ResendFailedInstrument(DordaLixInterface.Instrument instr, DordaLixInterface.ICalibratorDownload downLoadInterface)
		{
            // The exception itself is dropped. The caller reports the original
            // CommunicationException instead.
            try
            {
                DoDownloadInstrument(instr, downLoadInterface);
                return true;
            }
            catch
            {
                return false;
            }
		}

        /// <summary>
        /// For drivers without GetIFcIntF, an instrument already on the device and its saved key
        /// are removed first. finally then downloads it even if that removal throws, and the
        /// removal's exception is rethrown after the download.
        /// </summary>
        private void DoDownloadInstrument(DordaLixInterface.Instrument instr, DordaLixInterface.ICalibratorDownload downLoadInterface)
        {
            try
            {
                // Delete instrument form ini file if exists.
                if (_driver.GetIFcIntF() == null && downLoadInterface.IfInstrumentExistsInCalibrator(instr) != null)
                {
                    downLoadInterface.RemoveInstrument(instr);

                    // Remove from ini file.
                    ValtaRa.Calibrator cal = new ValtaRa.Calibrator();

                    // The saved instrument keys are stored per calibrator, by manufacturer, model
                    // and serial number, so a key from one device is never used for another.
                    cal.Manufacturer = m_selectedDevice.CalManufacturer;
                    cal.Model = m_selectedDevice.CalModel;
                    cal.SerialNbr = m_selectedDevice.CalSerialNumber;

                    _instrumentServices.DeleteDownloadedInstrCI(instr.DeviceID, instr.FunctionNumber, cal);
                }
            }
            finally
            {
                // Save instrument blob of successfully sent instrument.
                byte[] instrBlob = downLoadInterface.DownloadInstrument(instr);

                // Drivers that return no key blob leave the saved entries untouched.
                if (instrBlob != null)
                {
                    // Remove instrument from ini file in case there is already instrument with given key
                    ValtaRa.Calibrator cal = new ValtaRa.Calibrator();
                    cal.Manufacturer = m_selectedDevice.CalManufacturer;
                    cal.Model = m_selectedDevice.CalModel;
                    cal.SerialNbr = m_selectedDevice.CalSerialNumber;

                    // The old entry is removed before saving, so only one key is kept per device
                    // ID and function number on this calibrator.
                    _instrumentServices.DeleteDownloadedInstrCI(instr.DeviceID, instr.FunctionNumber, cal);

                    // Save instrument key for receiving.
                    string key64 = Convert.ToBase64String(instrBlob);
                    // The blob is stored as Base64. DoReceiveResults encodes an uploaded
                    // InstrumentKey the same way to look the procedure up.
                    _instrumentServices.SaveDownloadedInstrCI(instr.PositionID, instr.DeviceID, instr.FunctionNumber, cal, key64);
                }
            }
        }

        /// <summary>
        /// Receives results from active calibrator.
        /// </summary>
        /// <returns>Found results</returns>
        public DordaLixInterface.ResultListItem[] GetResultsList()
        {
            // Database info is sent on every call, even if it was sent before.
            MakeSureConnectionIsOpen();

            // If database information available, update result headers with database guid information.
            if (_database != null)
            {
                UpdateDatabaseInfo(_database);
            }
            
            // This is null when the driver does not implement ICalibratorUpload, and the call then
            // throws NullReferenceException.
            return (_driver as ICalibratorUpload).GetResultsList();
        }

        /// <summary>
        /// Receive result from calibrator. 
        /// </summary>
        /// <param name="calibrator">Selected calibrator from calibrator/device selection list.</param>
        /// <param name="itemToReceive">Specifies, which is correct result to be received</param>
        /// <returns>Result from device</returns>
        public ValtaRa.EventResult ReceiveResult(ValtaRa.Calibrator calibrator, DordaLixInterface.ResultListItem itemToReceive)
        {
            // The calibrator is stored in a field so ReReceiveResults can convert with the same
            // calibrator after a reconnect.
            MakeSureConnectionIsOpen();

            // Set calibrator visible outside DLL
            this._currentCalibrator = calibrator;

            // Receive results
            ValtaRa.EventResult result = null;

            DordaLixInterface.ICalibratorUpload uploadInterface;

            // try to find already existing procedure from memory
            try
            {
                uploadInterface = _driver as DordaLixInterface.ICalibratorUpload;
                result = null;

                ValtaRa.AppSettings appsettings = _instrumentServices.GetAppSettings();

                // Null means the result had neither an instrument nor a key, and the user has
                // already been told.
                DordaLixInterface.Result commonResult = DoReceiveResults(itemToReceive, uploadInterface, appsettings.PlantSeparator);

                if (commonResult == null)
                    return null;

                // if result contains plant, device and function, 
                // find right CalnProcedure for ToEventResult
                ValtaRa.CalnProcedure cp = _instrumentServices.GetProcedure(commonResult.Instrument.PositionID, commonResult.Instrument.DeviceID, commonResult.Instrument.FunctionNumber, true);
                
                if (cp != null)
                {
                    // Mark procedure to be active procedure, since it is received command resuly. 
                    cp.Active = true;
                    if (cp.InstruFunction != null)
                    {
                        cp.InstruFunction.AppSettings = appsettings;
                    }
                }

                // Convert results to event results
                result = ConvertResult.ConvertResultToEventResult(this._currentCalibrator, commonResult, _instrumentServices, cp, false);
                // m_calibrators is replaced on each successful receive, so it reflects the last
                // result only.
                m_calibrators = ConvertResult.GetResultCalibratorList();
            }
            // Try to find procedure again, if user has selected control serial message to be searched from target again
            // and file couldn't be open.
            catch (CommunicationException commException)
            {
                if (commException.Status == ComStatus.SPECIAL_RESEND_NEEDED)
                {
                    // After a reconnect the old upload interface belongs to a closed driver and
                    // must be fetched again.
                    this.CloseConnection();
                    this.MakeSureConnectionIsOpen();

                    uploadInterface = _driver as ICalibratorUpload;

                    result = null;
                    result = ReReceiveResults(itemToReceive, uploadInterface);

                    // The original error is shown only when the second attempt also fails.
                    if (result == null)
                    {
                        // Pick some identifier to fill in the error dialog
                        string posIDorDevID = "";
                        // The message title uses the position ID, or the device ID when the
                        // position ID is null or empty.
                        if (itemToReceive.PositionID != null)
                        {
                            posIDorDevID = itemToReceive.PositionID.ToString();
                        }

                        if (posIDorDevID.Length == 0)
                        {
                            posIDorDevID = itemToReceive.DeviceID.ToString();
                        }

                        _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(commException.Status) + " " + commException.Message, posIDorDevID, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);

                        // The connection is reset once more so the next receive starts on a fresh
                        // driver.
                        this.CloseConnection();
                        this.MakeSureConnectionIsOpen();

                        uploadInterface = _driver as ICalibratorUpload;
                    }
                }
                else
                {
                    string posIDorDevID = "";
                    if (itemToReceive.PositionID != null)
                    {
                        posIDorDevID = itemToReceive.PositionID.ToString();
                    }

                    if (posIDorDevID.Length == 0)
                    {
                        posIDorDevID = itemToReceive.DeviceID.ToString();
                    }

                    _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(commException.Status) + " " + commException.Message, posIDorDevID, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                }
            }
            catch (Exception e)
            {
                string posIDorDevID = "";
                if (itemToReceive.PositionID != null)
                {
                    posIDorDevID = itemToReceive.PositionID.ToString();
                }

                if (posIDorDevID.Length == 0)
                {
                    posIDorDevID = itemToReceive.DeviceID.ToString();
                }

                _commonInterfaceUser.ShowMessageBox(e.Message, posIDorDevID, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
            }

            // Null is returned on every failure, after the user has been told, except when
            // SPECIAL_RESEND_NEEDED and the retry succeeds.
            return result;
        }

        /// <summary>
        /// Receives result again after the connection has been reopened
        /// </summary>
        /// <param name="itemToReceive">Result to be received</param>
        /// <param name="uploadInterface">Upload interface of the driver</param>
        /// <returns>Reference to result</returns>
		private ValtaRa.EventResult ReReceiveResults(DordaLixInterface.ResultListItem itemToReceive, DordaLixInterface.ICalibratorUpload uploadInterface)
        {
            try
            {
                // A null result, from a missing instrument key, makes cir.Instrument throw. That
                // is caught below and gives null.
                DordaLixInterface.Result cir = DoReceiveResults(itemToReceive, uploadInterface, this._instrumentServices.GetAppSettings().PlantSeparator);

                ValtaRa.CalnProcedure cp = _instrumentServices.GetProcedure(cir.Instrument.PositionID, cir.Instrument.DeviceID, cir.Instrument.FunctionNumber, true);
                
                // Convert to result
                ValtaRa.EventResult result = ConvertResult.ConvertResultToEventResult(this._currentCalibrator, cir, _instrumentServices, cp, false);
                m_calibrators = ConvertResult.GetResultCalibratorList();

                return result;
            }
            catch
            {
                // Any failure gives null, and the caller then shows the original error.
                return null;
            }
        }

        private DordaLixInterface.Result DoReceiveResults(DordaLixInterface.ResultListItem itemToReceive, DordaLixInterface.ICalibratorUpload uploadInterface, Char plantPathSeparator)
        {
            // The separator splits the plant path in the uploaded position data.
            DordaLixInterface.Result cir = uploadInterface.UploadResult(itemToReceive, plantPathSeparator);

            // NOTE: Instrument != null -> proceduse doesn't exist --> we havd to provide corresponding
            //					 Instrument node (BxAppElems). Otherwise existing (equal) node will be deleted 
            //					 during serialization.
            if (cir.Instrument == null)
            {
                // Get result
                if (cir.InstrumentKey == null)
                {
                    _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(ComStatus.MISSING_INSTRUMENT_KEY), TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                    return null;
                }

                // convert byte[] to base64
                string key = Convert.ToBase64String(cir.InstrumentKey);

                // Try to find procedure from ini file.
                ValtaRa.Calibrator cal = new ValtaRa.Calibrator();

                cal.Manufacturer = m_selectedDevice.CalManufacturer;
                cal.Model = m_selectedDevice.CalModel;
                cal.SerialNbr = m_selectedDevice.CalSerialNumber;

                // The procedure is found through the Base64 key saved by DoDownloadInstrument for
                // this same calibrator. The result of GetProcedureCI is not checked before
                // conversion.
                ValtaRa.CalnProcedure cp = _instrumentServices.GetProcedureCI(key, cal);

                // Convert instrument to ci instrument
                cir.Instrument = ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, cp);
            }

            return cir;
        }

        /// <summary>
        /// Updates insturment to target calibrator.
        /// </summary>
        /// <remarks>Not used.</remarks>
        /// <param name="instrument">Instrument to update</param>
        /// <param name="resultListItem">Result which is marked to received from updated instrument.</param>
        public void UpdateInstrument(ValtaRa.CalnProcedure instrument, ResultListItem resultListItem)
        {
            // If database information available, update result headers with database guid information.
            if ((_database != null) && (_databaseInfoUpdated == false))
            {
                // Database info is sent only once per connection. The flag resets in
                // CloseConnection.
                UpdateDatabaseInfo(_database);
            }

            (_driver as ICalibratorDownload).UpdateInstrument(ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, instrument), resultListItem);
        }

        /// <summary>
        /// Returns calibrators based on results received from Common Interface
        /// </summary>
        /// <returns>Calibrators</returns>
        public ValtaRa.CalibratorList GetCalibratorsFromResults()
        {
            // This is null until a result has been received.
            return m_calibrators;
        }

        /// <summary>
        /// Remove received instruments from device (common interface)
        /// </summary>
        /// <param name="receiveList">Items to be removed from target</param>
        public void RemoveReceivedInstrumentsFromDevice(ResultItem[] receiveList)
        {
            // The connection is closed and EndProcess is raised in finally, even when an exception
            // propagates.
            MakeSureConnectionIsOpen();

            DordaLixInterface.ICalibratorDownload downloadInterface = _driver as DordaLixInterface.ICalibratorDownload;

            try
            {
                foreach (ResultItem resultItem in receiveList)
                {
                    // Conversion happens outside the inner try, so its exceptions are not caught
                    // by this loop and end the whole removal.
                    DordaLixInterface.Instrument instr = ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, resultItem.EventResult.CalnProcedure);

                    try
                    {
                        try
                        {
                            // Remove instrument from target
                            downloadInterface.RemoveInstrument(resultItem.ResultListItem);
                        }
                        catch (CommunicationException commExc)
                        {
                            // INSTRUMENT_NOT_FOUND is ignored only when another item in the list
                            // shares the same original instrument key. That instrument was already
                            // removed with the earlier item.
                            if (commExc.Status == ComStatus.INSTRUMENT_NOT_FOUND)
                            {
                                // It may be a case that several procedures of different versions point to a same instrument -> instrument exists!
                                // Find out another versions of the instrument from results list and remove those
                                if (!OtherVersionOfInstrumentExistsInList(receiveList, resultItem))
                                    throw;
                            }
                            else
                            {
                                throw;
                            }
                        }

                        // Clean interface
                        ValtaRa.Calibrator cal = new ValtaRa.Calibrator();
                        cal.Manufacturer = m_selectedDevice.CalManufacturer;
                        cal.Model = m_selectedDevice.CalModel;
                        cal.SerialNbr = m_selectedDevice.CalSerialNumber;
                        // The saved key is removed only after the device removal succeeded or was
                        // excused above.
                        _instrumentServices.DeleteDownloadedInstrCI(instr.DeviceID, instr.FunctionNumber, cal);
                    }
                    catch (NotSupportedException)
                    {
                    }
                    catch (CommunicationException commExc)
                    {
                        // A failure is shown per item, and removal continues with the rest of the
                        // list.
                        _commonInterfaceUser.ShowMessageBox(
                            resultItem.EventResult.GetFriendlyID() + "\n" + Helpers.GetErrorText(commExc.Status),
                            TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"),
                            System.Windows.Forms.MessageBoxButtons.OK,
                            System.Windows.Forms.MessageBoxIcon.Asterisk);

                    }

                }

                // The list update runs once after all removals.
                downloadInterface.UpdateInstrumentListInCalibrator();
            }
            catch (CommunicationException)
            {
                throw;
            }
            finally
            {
                CloseConnection();
                _commonInterfaceUser.CommonInterface_EndProcess();
            }
        }

        /// <summary>
        /// Update user list in to target calibrator
        /// </summary>
        public void UpdateUserList(ValtaRa.Person[] dbuserlist)
        {
            // A canceled state skips the update. If SendProcedures calls this, the flag has
            // already been cleared by its own connection open.
            if (!isCanceled)
            {
                MakeSureConnectionIsOpen();

                // convert dbuserlist to User-objects
                DordaLixInterface.IUsers receivingInterface = _driver as DordaLixInterface.IUsers;
                // Drivers without user support are skipped without an error.
                if (receivingInterface != null)
                {
                    receivingInterface.UpdateUserList(ConvertUser.ConvUserListToCiUserList(dbuserlist));
                }
            }
		}

        /// <summary>
        /// Sends database information to common intercomponent, if supported
        /// </summary>        
        public void UpdateDatabaseInfo(ValtaRa.Database database)
        {
            MakeSureConnectionIsOpen();

            // convert database to common interface database information
            DordaLixInterface.IDatabase receivingInterface = _driver as DordaLixInterface.IDatabase;

            // The flag is set only when the driver accepts database info. Otherwise
            // UpdateInstrument tries again on every call.
            if (receivingInterface != null)
            {
                receivingInterface.SetDatabaseInfo(ConvertUser.ConvDatabaseToCiDatabase(database));
                _databaseInfoUpdated = true;
            }
		}

        /// <summary>
        /// Update reference list to target calibrator
        /// </summary>
        public void UpdateReferencesList(ValtaRa.CalibratorList references)
        {
            if (!isCanceled)
            {
                MakeSureConnectionIsOpen();

                // convert references to References
                DordaLixInterface.IReferences receivingInterface = _driver as DordaLixInterface.IReferences;
                // Drivers without reference support are skipped without an error.
                if (receivingInterface != null)
                {
                    receivingInterface.UpdateReferenceList(ConvertReference.ConvCalibratorsToCICalibrators(references));
                }
            }
        }

        #region File handling

        /// <summary>
        /// Common interface method for getting file list
        /// </summary>
        /// <returns>List of file names</returns>
        public String[] GetFileList()
        {
            try
            {
                MakeSureConnectionIsOpen();

                return (_driver as DordaLixInterface.IFiles).GetFileList();
            }
            catch (Exception e)
            {
                if (e is CommunicationException)
                {
                    // The original status becomes the text of the inner exception. The status
                    // itself is not carried over to the new exception.
                    throw new CommunicationException(e.Message, new Exception(Helpers.GetErrorText(((CommunicationException)e).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Get file data from target calibrator
        /// </summary>
        /// <param name="fileName">File name in calibrator which contents to be received</param>
        /// <returns>Binary data contained by file</returns>
        public byte[] GetFileData(String fileName)
        {
            try
            {
                MakeSureConnectionIsOpen();

                // A driver without IFiles gives a NullReferenceException, which is rethrown
                // unchanged.
                return (_driver as DordaLixInterface.IFiles).GetFileData(fileName);
            }
            catch (Exception e)
            {
                if (e is CommunicationException)
                {
                    throw new CommunicationException(e.Message, new Exception(Helpers.GetErrorText(((CommunicationException)e).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Set file data to target calibrator
        /// </summary>
        /// <param name="fileName">File name in target calibrator which contents to be set</param>
        /// <param name="data">Binary data to be set to file</param>
        public void SetFileData(String fileName, byte[] data)
        {
            try
            {
                MakeSureConnectionIsOpen();

                (_driver as DordaLixInterface.IFiles).SetFileData(fileName, data);
            }
            catch (Exception e)
            {
                if (e is CommunicationException)
                {
                    throw new CommunicationException(e.Message, new Exception(Helpers.GetErrorText(((CommunicationException)e).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Remove file from target calibrator
        /// </summary>
        /// <param name="fileName">Name of file in calibrator which to be removed</param>
        public void RemoveFile(String fileName)
        {
            try
            {
                MakeSureConnectionIsOpen();

                (_driver as DordaLixInterface.IFiles).RemoveFile(fileName);
            }
            catch (Exception e)
            {
                if (e is CommunicationException)
                {
                    throw new CommunicationException(e.Message, new Exception(Helpers.GetErrorText(((CommunicationException)e).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        #endregion

        #region Additional support functions

        /// <summary>
        /// Close connection, from user application, in order to enable editing instruments.
        /// NOTE: Instruments can't be edited during the Common Interface usage.
        /// </summary>
        public void CloseAndEndConnection()
        {
            CloseConnection();
            _commonInterfaceUser.CommonInterface_EndProcess();
        }


        /// <summary>
        /// Cancel all send and receive proedures. 
        /// </summary>
        public void CancelSendReceive()
        {
            // The connection closes first and then the flag is set. The next
            // MakeSureConnectionIsOpen clears the flag again.
            CloseConnection();
            isCanceled = true;
        }

        /// <summary>
        /// Cancel send procedure. Doesn't close connection, but makes a mark that the procedure is canceled.
        /// </summary>
        public void CancelSendProcedure()
        {
            // The send loop sees this only after the current instrument has finished.
            isCanceled = true;
        }

        #endregion

        #region Methods handling communication with calibrator driver

        /// <summary>
        /// Return information about the connected calibrator.
        /// </summary>
        /// <returns>Calibrator information.</returns>
        public CalibratorEx GetCalibrator()
        {
            MakeSureConnectionIsOpen();
            // This throws NullReferenceException if the driver does not implement ICalibrator.
            return ConvertReference.ConvCICalibratorToCalibrator((_driver as DordaLixInterface.ICalibrator).GetCalibratorInfo(), _instrumentServices);
        }

        /// <summary>
        /// _driver is an instance of drivers which supports common interface
        /// </summary>
        private DordaLixInterface.IDriver _driver;

        /// <summary>
        /// Makes sure that calibrator object exists and is connected.
        /// </summary>
        private void MakeSureConnectionIsOpen()
        {
            // Make sure calibrator is selected.
            if (m_selectedDevice == null)
            {
                throw new CommunicationException(TalbedexLang.LangMan.GetuniversalText("ERR_UNSELECTED_CALIBRATOR", "No device (calibrator) selected from Calibrator selection list."));
            }

            // The driver is loaded from the selected device's DriverPath file name, with a type
            // named "<name>.Driver", the same convention as device discovery.
            if (_driver == null)
            {
                // Create instance of selected driver.
                String driverToLoad = System.IO.Path.GetFileNameWithoutExtension(m_selectedDevice.DriverPath);
                Assembly driverAssembly = Assembly.Load(driverToLoad);
                _driver = (DordaLixInterface.IDriver)driverAssembly.CreateInstance(driverToLoad + ".Driver");

                if (_driver == null)
                {
                    throw new ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INSTANCE_CREATION", "Cannot create instance of selected driver."));
                }
            }

            // Do-Events from driver when polling data from, or sending data to, device
            FieldInfo driverForm = _driver.GetType().GetField("form");
            // A driver with a public "form" field gets the main form so it can process window
            // messages, and allow cancels, while talking to the device.
            if (driverForm != null)
            {
                driverForm.SetValue(_driver, MainFormWindow);
            }

            // Make sure calibrator connection is open
            DordaLixInterface.ICalibrator calibrator = _driver as DordaLixInterface.ICalibrator;
            // Drivers with GetIFcIntF open on FcintfComPort. The others open without it and then
            // have their clock set, and a clock failure is ignored.
            if (calibrator.IsConnected() == false)
            {
                if (_driver.GetIFcIntF() == null)
                {
                    calibrator.Open(m_selectedDevice, (ICallback)_instrumentServices);
                    try
                    {
                        // Update calibrator clock.
                        calibrator.SetDateAndTime();
                    }
                    catch (Exception) { }
                }
                else
                {
                    calibrator.Open(m_selectedDevice, (ICallback)_instrumentServices, FcintfComPort);
                }
            }
            // Every successful open clears a pending cancel.
            isCanceled = false;
        }

        /// <summary>
        /// Makes sure that calibrator connection is closed
        /// </summary>
        private void CloseConnection()
        {
            if (_driver != null)
            {
                (_driver as DordaLixInterface.ICalibrator).Close();
                // The driver is dropped, not reused, so the next call loads a new instance.
                _driver = null;
                // Common interface driver database state reset.
                _databaseInfoUpdated = false;
            }
        }

        /// <summary>
        /// Searches for another version of the instrument, if the instrument to be deleted seems to be deleted already
        /// from the target calibrator.
        /// 
        /// NOTE: Other version search is required in the case the deleted instrument positiondID+function combination
        /// is pointing to another instrument cause user has sent two instruments with the same positionID+function 
        /// combination (eg. POS123:FUN123 for device f3 and POS123:FUN123 for device f2.) 
        /// In this case the first instrument will be deleted correctly, but the other attempt to delete the other instrument 
        /// will fail due to the fact that the target instrument doesn't exist anymore. We have to find the instrument by 
        /// it's original instrument key instead and delete it from common interface.
        /// 
        /// NOTE: This behaviour is relevant only to iCAL 2 products, cause the same combination of positionID+function
        /// is not allowed by the iCAL 3.
        /// </summary>
        private bool OtherVersionOfInstrumentExistsInList(ResultItem[] receiveList, ResultItem resultItem)
        {
            // The list includes resultItem itself, so a count above 1 means another item shares
            // its key.
            int numberOfFindings = 0;

            // Try to prove with OriginalInstrumentKeys that two or more instruments are equal
            foreach (ResultItem list in receiveList)
            {
                // Compare byte[] keys
                if (list.ResultListItem.OriginalInstrumentKey.SequenceEqual(resultItem.ResultListItem.OriginalInstrumentKey))
                {
                    numberOfFindings++;
                }
            }

            // If more then one, then this instrument is a subject for deletion
            return (numberOfFindings > 1);
        }
        #endregion
        #endregion

    }
}
