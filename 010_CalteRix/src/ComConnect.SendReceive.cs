/*
 * Lets the user pick a protocol, port, manufacturer, calibrator and web-service connection, and
 * routes each send or receive to the transport that protocol selects: the shared common-interface
 * object, a handheld-device driver, an XML file, the event-driven serial connection or the
 * web-service client. Every Is* predicate reads cboProtocol.SelectedItem, so that combo is the one
 * switch the class branches on. The serial path is not awaited: its starters only prime the
 * _procedures or _instrumentList cursors, and the driver's event handlers advance them item by
 * item until the last item closes the connection. Combo choices are saved to the communication
 * settings once construction has ended.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Conversions = System.Convert;
using System.Security.Authentication;

#pragma warning disable 1591
#pragma warning disable 0168

namespace CalteRix
{
    public partial class ComConnect : System.Windows.Forms.UserControl, TeldaBex.ICommonInterfaceUser
    {
        private System.Windows.Forms.Label lblCalibrator;
        private System.Windows.Forms.Label lblPort;
        /// <summary>
        /// The item type depends on the protocol: plain strings on the serial path,
        /// DordaLixInterface.CalibratorListItem for USB, field interface and handheld,
        /// TeldaBex.CWSICalibratorListItem for the web service. Code that reads SelectedItem casts
        /// to the type its protocol branch expects.
        /// </summary>
        private System.Windows.Forms.ComboBox cboCalibrator;
        /// <summary>
        /// Entries are serial port names with a trailing colon, as built by GetSerialPorts. The
        /// text between the first three characters and the final colon is parsed as the port
        /// number.
        /// </summary>
        private System.Windows.Forms.ComboBox cboPort;
        /// <summary>
        /// Serial driver. The constructor binds each of its events to a handler below, and those
        /// handlers sequence the serial send and receive one item per event.
        /// </summary>
        private IPC.CalibIntConnection _calibIntConnection1;
        /// <summary>
        /// Text of the last serial error or receive failure, written by the error and result-data
        /// handlers so the host can read it afterwards.
        /// </summary>
        public string LastErrorMsg = "";
        /// <summary>
        /// Active handheld driver. InitPPCDriver points it at either the web-service driver or the
        /// local one before every handheld transfer.
        /// </summary>
        private ValleRo.Communication.IComDriver _pdaComDriver;
        /// <summary>
        /// Cached web-service handheld driver. The two fields below record the CWSI object and the
        /// destination it was built for, and InitPPCDriver compares them to decide whether the
        /// cache is still usable.
        /// </summary>
        private ValleRo.Communication.IComDriver _pdaComDriverCwsi;
        private TeldaBex.CWSI _pdaComDriverCwsiInterface;
        private Guid _pdaComDriverCwsiDestinationId;
        /// <summary>
        /// Cached local handheld driver, created once on first use and then reused.
        /// </summary>
        private ValleRo.Communication.IComDriver _pdaComDriverActiveSync;
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Procedures of the current serial send, or the accepted list after a handheld send. It is
        /// null when no send sequence is running, which is what the serial handlers test to tell a
        /// send from a receive.
        /// </summary>
        private System.Collections.ArrayList _procedures = null;
        /// <summary>
        /// Count of procedures already started. The item in flight is _procedures[_proceduresIndex
        /// - 1], so 0 means nothing has started yet.
        /// </summary>
        private int _proceduresIndex = 0;
        /// <summary>
        /// Instruments requested by ReceiveInstruments, paired with the count already requested
        /// from the device. The instrument being received sits at _instrumentIndex - 1.
        /// </summary>
        private Conversion.InstrumentIkCollection _instrumentList = null;
        private int _instrumentIndex = 0;
        private System.Windows.Forms.ComboBox cboManufacturer;
        private System.Windows.Forms.Label lblManufacturer;
        /// <summary>
        /// Supported calibrators, rebuilt by PopulateCalibratorList with the manufacturers whose
        /// option flag is off removed. The serial protocol fills both the manufacturer and
        /// calibrator combos from it.
        /// </summary>
        private IPC.CalibratorList _calibratorList;
        private readonly ValleRo.IInstrumentServices _instrumentServices;
        private readonly ValleRo.ICalibratorServices _calibratorServices;
        private readonly VeltaRia.TOptions _options;
        /// <summary>
        /// Fixed manufacturer entry shown alone for the USB protocol. Its ToString() text is also
        /// compared with the manufacturer combo to decide whether AUTO DETECT is offered.
        /// </summary>
        private readonly ValleRo.RenleRo.Manufacturer _mnfctrVellelia = new ValleRo.RenleRo.Manufacturer("Vellelia Oy Ab", 2147483647);

        /// <summary>
        /// Last port picked by the user. It is restored when the protocol switches back to one that
        /// uses a port.
        /// </summary>
        private string _selectedComPort = null;
        /// <summary>
        /// Model name that marks devices which get the user list without the mobile-security filter
        /// and bypass most checks in ProcessCalibratorInfoData. SendProcedures also refuses these
        /// devices when DisableCommunicationForNotSupportingMobileSecurity is set.
        /// </summary>
        public const string BMOBILE = "bmobile";

        /// <summary>
        /// Created once in the constructor with this control as its user, so its progress callbacks
        /// arrive in the CommonInterface_* methods.
        /// </summary>
        private readonly TeldaBex.CommonInterface _commonInterface;
        /// <summary>
        /// Web-service client. butShowProperties_Click disposes it and builds a new one whenever
        /// the service settings are saved, so no code should keep an older reference across that.
        /// </summary>
        private TeldaBex.CWSI _cwsiInterface;
        /// <summary>
        /// Connection whose secret was last entered, together with that secret. Reselecting the
        /// same connection reuses the secret without prompting unless _retrysecret is set.
        /// </summary>
        private ClientListItem _selectedClient = null;
        private string _selectedClientSecret;
        /// <summary>
        /// Client description fetched when a connection is chosen. ProcessCalibratorInfoData checks
        /// its Dto and Api versions against the required lists.
        /// </summary>
        private Vellelia.CWSI.Domain.ClientApi.Entities.ClientInfo _clientInfo;
        /// <summary>
        /// When set, both calibrator check paths ask whether to continue with a calibrator whose
        /// calibration is overdue; Cancel stops the transfer.
        /// </summary>
        internal bool WarnIfCalibratorOverDue { get; set; } = false;
        /// <summary>
        /// Passed to GetUsers and to SendProcedures for devices other than BMOBILE models. When set
        /// and no users come back while the database allows at least one illegal login attempt,
        /// sending fails with NOMOBILEUSERSERR.
        /// </summary>
        internal bool MobileSecurityPlus { get; set; } = false;
        /// <summary>
        /// Passed on to every GetUsers call made while sending to a common-interface or web-service
        /// device.
        /// </summary>
        internal bool SiteGroupEnabled { get; set; } = false;
        /// <summary>
        /// Allowed firmware list. It is checked only when IsMC6() matches the selected calibrator,
        /// and ignored when null or empty.
        /// </summary>
        internal string RequiredFirmwareVersions { get; set; }
        /// <summary>
        /// When set, a device that supports mobile security but has it switched off is refused.
        /// </summary>
        internal bool RequireMobileSecurity { get; set; }
        /// <summary>
        /// When set, handheld targets, BMOBILE models, every serial send and any device reporting
        /// no mobile-security support are refused before or during the transfer.
        /// </summary>
        internal bool DisableCommunicationForNotSupportingMobileSecurity { get; set; }
        /// <summary>
        /// Allowed web-service DTO and API version lists. They are checked against _clientInfo only
        /// for the web-service protocol; null or empty skips the check.
        /// </summary>
        public string RequiredCwsiDtoVersions { get; set; }
        public string RequiredCwsiApiVersions { get; set; }

        /// <summary>
        /// Id of the selected web-service client. It throws when no connection is selected, which
        /// is why callers test cboConnection.SelectedItem first.
        /// </summary>
        internal Guid CwsiDestinationId
        {
            get
            {
                if (cboConnection.SelectedItem != null)
                {
                    return ((ClientListItem)cboConnection.SelectedItem).Client.ClientId; 
                }
                else
                {
                    throw new NullReferenceException("No item selected in cboConnection.");
                }
            }
        }

        /// <summary>
        /// File dialogs for the file protocol: saving is limited to XML files, while opening also
        /// allows any file.
        /// </summary>
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private System.Windows.Forms.SaveFileDialog saveFileDialog1;

        /// <summary>
        /// Set when the user answers an overwrite prompt with OK; the serial overwrite handler then
        /// accepts every later duplicate without asking. It is reset at the start of each serial
        /// send.
        /// </summary>
        private bool _overwriteAll;
        /// <summary>
        /// True only while the constructor runs. Selection handlers raised by the constructor's own
        /// SelectedIndex assignments skip device lookups and settings writes while it is set.
        /// </summary>
        private readonly bool _initializing;

        /// <summary>
        /// Background send started for USB and field-interface devices. CancelSend forwards a
        /// cancel only while this task is still running.
        /// </summary>
        private Task _sendTask = null;
        /// <summary>
        /// Database handle passed to both interfaces. Here only its allowed illegal login attempts
        /// count is read, to decide whether an empty mobile user list is fatal.
        /// </summary>
        private ValtaRa.Database _database;

        /// <summary>
        /// Protocol texts listed in cboProtocol; the Is* predicates compare the selected item with
        /// these. Two of them are localized, so a protocol saved under another language matches
        /// nothing and the constructor falls back to the first entry.
        /// </summary>
        public readonly string USB_PROTOCOL = "USB";
        public readonly string ACTIVE_SYNC_PROTOCOL = "ELVILIX for Pocket PC";
        public readonly string SERIAL_PORT_PROTOCOL = TalbedexLang.LangMan.GetuniversalText("serial_port", "Serial Port");
        public readonly string FCINTF_PROTOCOL = "Field Calibrator Interface";
        public readonly string FILE_PROTOCOL = TalbedexLang.LangMan.GetuniversalText("file", "File");
        public readonly string WEB_SERVICE_PROTOCOL = "CWSI";
        /// <summary>
        /// Calibrator and weight-set lists read from a handheld device by ReceiveFromPocketPCAsync.
        /// SendToPocketPC writes them back only when the device holds no procedures at send time.
        /// </summary>
        public ValtaRa.CalibratorList CalibratorListInDevice;
        private System.Windows.Forms.Label lblProtocol;
        private System.Windows.Forms.ComboBox cboProtocol;
        /// <summary>
        /// Filled and consumed together with CalibratorListInDevice.
        /// </summary>
        public ValtaRa.CalibratorList WeightSetListInDevice;
        /// <summary>
        /// The properties button opens the service settings and is enabled only for the web
        /// service; it also carries the red marker when the server cannot be reached.
        /// </summary>
        private System.Windows.Forms.Button butShowProperties;
        private System.Windows.Forms.Label lblConnection;
        private System.Windows.Forms.ComboBox cboConnection;
        /// <summary>
        /// tooltipConnection shows the selected client's id. tooltipCwsiSettings carries the error
        /// text that goes with the red marker on the connection combo or the properties button.
        /// </summary>
        private System.Windows.Forms.ToolTip tooltipConnection;
        private System.Windows.Forms.ToolTip tooltipCwsiSettings;

        /// <summary>
        /// This constructor builds nothing: no child controls, interfaces or protocol list exist
        /// until the parameterised constructor runs.
        /// </summary>
        public ComConnect()
        {
        }

        /// <summary>
        /// The order matters: the controls exist only after InitializeComponent, the port is
        /// selected before _commonInterface exists, and the protocol is selected last so its change
        /// handler sees both interfaces.
        /// </summary>
        public ComConnect(ValleRo.IInstrumentServices instrumentServices, ValleRo.ICalibratorServices calibratorServices, VeltaRia.TOptions options, ValtaRa.Database database)
            : this()
        {
            // Set first, so every selection handler triggered during construction sees it.
            _initializing = true;
            _instrumentServices = instrumentServices;
            _calibratorServices = calibratorServices;
            _options = options;
            _database = database;
            components = new System.ComponentModel.Container();
            InitializeComponent();

            // The serial connection is built after InitializeComponent so it can take the
            // components container; each of its events is bound to a handler below.
            _calibIntConnection1 = new IPC.CalibIntConnection(components, _instrumentServices);
            _calibIntConnection1.CalibratorInfoData += new IPC.CalInfoDelegate(calibIntConnection1_CalibratorInfoData);
            _calibIntConnection1.ConnectionClosed += new IPC.ConnectionClosedDelegate(calibIntConnection1_ConnectionClosed);
            _calibIntConnection1.OverwriteConfirmation += new IPC.OverwriteConfirmationDelegate(calibIntConnection1_OverwriteConfirmation);
            _calibIntConnection1.DirectoryList += new IPC.DirListDelegate(calibIntConnection1_DirectoryList);
            _calibIntConnection1.ErrorEvent += new IPC.ErrorDelegate(calibIntConnection1_ErrorEvent);
            _calibIntConnection1.InstrumentConfirmation += new IPC.SendInstrumentConfirmationDelegate(calibIntConnection1_InstrumentConfirmation);
            _calibIntConnection1.ResultData += new IPC.DeviceResultsDelegate(calibIntConnection1_ResultData);
            _calibIntConnection1.CalibratorOptionCheck += new IPC.CalOptionCheckDelegate(CalibratorOptionCheck);

            // The saved port is selected by text, and with no match no port is selected. The
            // resulting cboPort_SelectedIndexChanged runs before _commonInterface is created.
            cboPort.Items.AddRange(GetSerialPorts());
            CommunicationSettings commSettings = CommunicationSettings.Read();
            for (int i = 0; i < cboPort.Items.Count; i++)
            {
                if ((string)cboPort.Items[i] == commSettings.CommunicationPort)
                {
                    cboPort.SelectedIndex = i;
                }
            }

            // The serial manufacturer list starts with the localized ALL entry at index 0, and
            // PopulateCalibratorList appends the real manufacturers after it.
            cboManufacturer.Items.Add(TalbedexLang.LangMan.GetuniversalText("ALL", "ALL"));
            cboManufacturer.SelectedIndex = 0;
            // Label texts come from the language manager under the frmCalDetect form, with English
            // fallbacks.
            lblProtocol.Text = TalbedexLang.LangMan.GetFormText("frmCalDetect", "ComConnectProtocol", "Protocol", TalbedexLang.LangMan.ReturnTextTypes.Hidden);
            lblConnection.Text = TalbedexLang.LangMan.GetFormText("frmCalDetect", "ComConnectConnection", "Connection", TalbedexLang.LangMan.ReturnTextTypes.Hidden);
            lblPort.Text = TalbedexLang.LangMan.GetFormText("frmCalDetect", "ComConnectPort", "Port", TalbedexLang.LangMan.ReturnTextTypes.Hidden);
            lblManufacturer.Text = TalbedexLang.LangMan.GetFormText("frmCalDetect", "ComConnectManufacturer", "Manufacturer", TalbedexLang.LangMan.ReturnTextTypes.Hidden);
            lblCalibrator.Text = TalbedexLang.LangMan.GetFormText("frmCalDetect", "ComConnectCalibrator", "Calibrator", TalbedexLang.LangMan.ReturnTextTypes.Hidden);

            // Passing this makes the control the interface's user, so it receives the
            // CommonInterface_* callbacks.
            _commonInterface = new TeldaBex.CommonInterface(this, instrumentServices, _options, database);

            ServiceConnectionSettings savedServiceConnectionSettings = ServiceConnectionSettings.Read();
            // Client built from the saved service settings and the current user's id. Its timeout
            // comes from the same saved settings.
            _cwsiInterface = new TeldaBex.CWSI(new CWSIClientConfiguration(savedServiceConnectionSettings, instrumentServices.GetCurrentUser().UserID), instrumentServices, this, _options, database);
            _cwsiInterface.TimeoutInSeconds = savedServiceConnectionSettings.Timeout;
        
            // USB is always added first, so index 0, the fallback selection, is always USB. The
            // handheld and file protocols need calibrator services and their own option, and the
            // web service is left out of the light version.
            cboProtocol.Items.Add(USB_PROTOCOL);
            if (calibratorServices != null && _options.OptionPocketPcComm) cboProtocol.Items.Add(ACTIVE_SYNC_PROTOCOL);
            cboProtocol.Items.Add(SERIAL_PORT_PROTOCOL);
            cboProtocol.Items.Add(FCINTF_PROTOCOL);
            if (calibratorServices != null && _options.OptionFileComm) cboProtocol.Items.Add(FILE_PROTOCOL);
            if (!_options.OptionLightVersion) cboProtocol.Items.Add(WEB_SERVICE_PROTOCOL);
            // Restores the saved protocol text. Assigning SelectedIndex raises
            // cboProtocol_SelectedIndexChanged while _initializing is still true, and a missing or
            // unmatched saved text falls back to USB.
            if (commSettings.Protocol == null)
            {
                cboProtocol.SelectedIndex = 0;
            }
            else
            {
                for (int i = 0; i < cboProtocol.Items.Count; i++)
                {
                    if ((string)cboProtocol.Items[i] == commSettings.Protocol)
                    {
                        cboProtocol.SelectedIndex = i;
                    }
                }
                if (cboProtocol.SelectedItem == null)
                {
                    cboProtocol.SelectedIndex = 0;
                }
            }
            // From here on, selection changes refresh the device lists and are saved to the
            // communication settings.
            _initializing = false;
        }

        private object _mainFormWindow = null;
        /// <summary>
        /// Setting the main window also pushes it to the common interface and derives the
        /// field-interface port from the selected port text. Example: "COM3:" gives Substring(3, 1)
        /// = "3", which is port 3. No selection, or any failure while parsing, gives port 1.
        /// </summary>
        public object MainFormWindow
        {
            get { return _mainFormWindow; }
            set
            {
                _mainFormWindow = value;
                _commonInterface.MainFormWindow = value;
                try
                {
                    if (cboPort.SelectedItem != null)
                    {
                        string port = (string)cboPort.SelectedItem;
                        byte portNumber = Conversions.ToByte(port.Substring(3, port.Length - 4));
                        _commonInterface.FcintfComPort = portNumber;
                    }
                    else
                    {
                        _commonInterface.FcintfComPort = 1;
                    }
                }
                catch (Exception)
                {
                    _commonInterface.FcintfComPort = 1;
                }
            }
        }

        /// <summary>
        /// Disposes the web-service client and the red pen, drops the handheld drivers, then
        /// disposes the components container, which owns the two tooltips.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                CwsiInterface.Dispose();
                pen.Dispose();
                _pdaComDriverActiveSync = null;
                _pdaComDriverCwsi = null;
                _pdaComDriver = null;
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        
        ////////////////////////////////
        // Communication methods
        ////////////////////////////////

        // calibrator list
        public async Task PopulateCalibratorListAsync()
        {
            await PopulateCalibratorList();
        }
        
        /// <summary>
        /// Rebuilds the manufacturer and calibrator combos for the current protocol and reselects
        /// the saved port, manufacturer and calibrator by text. It then raises SelectionChanged on
        /// the UI thread.
        /// </summary>
        private async Task PopulateCalibratorList()
        {
            // Settings are read fresh on each call, so the reselection uses what was saved last.
            CommunicationSettings commSettings = CommunicationSettings.Read();
            // A new supported list is built on every call; the loop below removes the
            // manufacturers whose communication option is off.
            _calibratorList = IPC.Calibrators.GetSupportedCalibrators();
            
            for (int i = 0; i < cboPort.Items.Count; i++)
            {
                if ((string)cboPort.Items[i] == commSettings.CommunicationPort)
                {
                    cboPort.SelectedIndex = i;
                }
            }

            // RemoveAt(i--) steps back so the loop does not skip the item that moved into place.
            // Example: with [A gated, B], A is removed at i = 0, i becomes -1, the loop's ++
            // returns it to 0 and B is checked.
            for (int i = 0; i < _calibratorList.Count; i++)
            {
                if (_calibratorList[i].ManufacturerID == IPC.Calibrator.Manufacturers.FLUKE && !_options.OptionFlukeComm)
                {
                    _calibratorList.RemoveAt(i--);
                }
                else if (_calibratorList[i].ManufacturerID == IPC.Calibrator.Manufacturers.DRUCK && !_options.OptionDruckComm)
                {
                    _calibratorList.RemoveAt(i--);
                }
                else if (_calibratorList[i].ManufacturerID == IPC.Calibrator.Manufacturers.OMEGA && !_options.OptionOmegaComm)
                {
                    _calibratorList.RemoveAt(i--);
                }
            }
            
            // USB and the field interface share this branch. Only USB replaces the manufacturer
            // list with the fixed entry; the field interface leaves that list as it is.
            if ((IsCommonInterfaceDevice()) | (IsFcintf()))
            {
                if (!IsFcintf())
                {
                    cboManufacturer.Items.Clear();
                    cboManufacturer.Items.Add(_mnfctrVellelia);
                    cboManufacturer.SelectedIndex = 0;
                }
                ClearCboCalibrator();
                // GetAvailableCommonInterfaceDevices filters the devices per protocol and
                // completes synchronously.
                cboCalibrator.Items.AddRange(await GetAvailableCommonInterfaceDevices());

                // The saved calibrator text wins; otherwise the first device is taken. The choice
                // is handed to _commonInterface, and an empty list leaves its SelectedDevice
                // unchanged.
                if (cboCalibrator.Items.Count > 0)
                {
                    for (int i = 0; i < cboCalibrator.Items.Count; i++)
                    {
                        if (cboCalibrator.Items[i].ToString() == commSettings.Calibrator)
                        {
                            cboCalibrator.SelectedIndex = i;
                            break;
                        }
                    }
                    if (cboCalibrator.SelectedIndex < 0)
                    {
                        cboCalibrator.SelectedIndex = 0;
                    }
                    _commonInterface.SelectedDevice = (DordaLixInterface.CalibratorListItem)cboCalibrator.SelectedItem;
                }
            }
            else if (IsActiveSyncDevice())
            {
                ClearCboCalibrator();
                cboCalibrator.Items.AddRange(await GetAvailableCommonInterfaceDevices());

                if (cboCalibrator.Items.Count > 0)
                {
                    for (int i = 0; i < cboCalibrator.Items.Count; i++)
                    {
                        if (cboCalibrator.Items[i].ToString() == commSettings.Calibrator)
                        {
                            cboCalibrator.SelectedIndex = i;
                            break;
                        }
                    }
                    if (cboCalibrator.SelectedIndex < 0)
                    {
                        cboCalibrator.SelectedIndex = 0;
                    }
                    _commonInterface.SelectedDevice = (DordaLixInterface.CalibratorListItem)cboCalibrator.SelectedItem;
                }
            }
            else if (IsSendToFile())
            {
                // The file protocol needs no device, so both combos are emptied and disabled.
                cboManufacturer.Items.Clear();
                ClearCboCalibrator();
                cboManufacturer.Enabled = false;
                cboCalibrator.Enabled = false;
            }
            else if (IsWebService())
            {
                // Calibrators are fetched from the selected web-service client, and without a
                // selected connection nothing is listed. The choice goes to _cwsiInterface rather
                // than _commonInterface.
                if (cboConnection.SelectedItem != null && cboConnection.SelectedIndex > -1)
                {
                    ClearCboCalibrator();
                    cboCalibrator.Items.AddRange(await _cwsiInterface.GetCalibratorInfoListAsync(CwsiDestinationId, _options));
                    if (cboCalibrator.Items.Count > 0)
                    {
                        for (int i = 0; i < cboCalibrator.Items.Count; i++)
                        {
                            if (cboCalibrator.Items[i].ToString() == commSettings.Calibrator)
                            {
                                cboCalibrator.SelectedIndex = i;
                                break;
                            }
                        }
                        if (cboCalibrator.SelectedIndex < 0)
                        {
                            cboCalibrator.SelectedIndex = 0;
                        }
                        _cwsiInterface.SelectedDevice = ((TeldaBex.CWSICalibratorListItem)cboCalibrator.SelectedItem);
                    }
                }
            }
            else
            {
                // With no supported calibrators the method returns here, so the combos are not
                // enabled and SelectionChanged is not raised.
                if (_calibratorList.Count < 1)
                {
                    return;
                }

                // Manufacturers are appended after the existing entries, and the loop has no
                // break, so the last entry matching the saved text is selected.
                cboManufacturer.Items.AddRange(_calibratorList.GetManufacturerList());
                for (int i = 0; i < cboManufacturer.Items.Count; i++)
                {
                    if ((string)cboManufacturer.Items[i] == commSettings.Manufacturer)
                    {
                        cboManufacturer.SelectedIndex = i;
                    }
                }

                // AUTO DETECT is offered first when ALL (index 0) or the fixed manufacturer is
                // selected.
                if (cboManufacturer.SelectedIndex == 0 || cboManufacturer.Text == _mnfctrVellelia.ToString())
                    cboCalibrator.Items.Add(TalbedexLang.LangMan.GetuniversalText("AUTODETECT", "AUTO DETECT"));
                cboCalibrator.Items.AddRange(_calibratorList.GetCalibratorNamesByManufacturer(cboManufacturer.Text));

                // The first entry is the default; a calibrator matching the saved text replaces
                // it.
                if (cboCalibrator.Items.Count >= 1)
                {
                    cboCalibrator.SelectedIndex = 0;
                }
                for (int i = 0; i < cboCalibrator.Items.Count; i++)
                {
                    if ((string)cboCalibrator.Items[i] == commSettings.Calibrator)
                    {
                        cboCalibrator.SelectedIndex = i;
                    }
                }
            }

            // Combos are enabled when they have entries but are never disabled here.
            if (cboManufacturer.Items.Count >= 1)
                cboManufacturer.Enabled = true;
            if (cboCalibrator.Items.Count >= 1)
                cboCalibrator.Enabled = true;


            // Invoke needs the window handle, so this polls Created every 100 ms before
            // marshalling SelectionChanged onto the UI thread with the port, calibrator and
            // manufacturer texts.
            if (SelectionChanged != null)
            {
                while (!Created)
                {
                    Thread.Sleep(100);
                }

                if (SelectionChanged != null) this.Invoke(SelectionChanged, this, cboPort.Text, cboCalibrator.Text, cboManufacturer.Text);
            }
        }

        /// <summary>
        /// Serial driver callback that asks to break communication when the detected calibrator's
        /// manufacturer is one whose communication option is off. It only ever sets the flag to
        /// true, so a true value passed in by the caller is kept.
        /// </summary>
        private void CalibratorOptionCheck(object sender, Conversion.CalibratorInfoDef calibrator, ref bool BreakCommunication)
        {
            if (new IPC.Calibrator(calibrator).ManufacturerID == IPC.Calibrator.Manufacturers.FLUKE && !_options.OptionFlukeComm)
            {
                BreakCommunication = true;
            }

            if (new IPC.Calibrator(calibrator).ManufacturerID == IPC.Calibrator.Manufacturers.DRUCK && !_options.OptionDruckComm)
            {
                BreakCommunication = true;
            }

            if (new IPC.Calibrator(calibrator).ManufacturerID == IPC.Calibrator.Manufacturers.OMEGA && !_options.OptionOmegaComm)
            {
                BreakCommunication = true;
            }
        }

        /// <summary>
        /// Sends the procedures over the selected protocol. A mobile-security gate runs first and
        /// throws ApplicationException("MOBILESECURITYNOTSUPPORTED") for targets that are refused
        /// when DisableCommunicationForNotSupportingMobileSecurity is set.
        /// </summary>
        internal async Task SendProcedures(ArrayList proceduresList)
        {
            if (DisableCommunicationForNotSupportingMobileSecurity)
            {
                if (IsActiveSyncDevice())
                {
                    throw new ApplicationException("MOBILESECURITYNOTSUPPORTED");
                }
                else if (IsCommonInterfaceDevice() && ((DordaLixInterface.CalibratorListItem)SelectedCalibrator).CalModel == BMOBILE)
                {
                    throw new ApplicationException("MOBILESECURITYNOTSUPPORTED");
                }
                else if (IsWebService())
                {
                    // A web-service target is tested both as a handheld device and as a BMOBILE
                    // model.
                    if (((TeldaBex.CWSICalibratorListItem)cboCalibrator.SelectedItem).IsPocketPc) throw new ApplicationException("MOBILESECURITYNOTSUPPORTED");
                    else if (((TeldaBex.CWSICalibratorListItem)SelectedCalibrator).IsBmobile) throw new ApplicationException("MOBILESECURITYNOTSUPPORTED");
                }
            }

            // For USB and the field interface, the BMOBILE test picks which user list
            // SendToCommonInterfaceDevice sends.
            if ((IsCommonInterfaceDevice()) | (IsFcintf()))
            {
                var sel = (DordaLixInterface.CalibratorListItem)SelectedCalibrator;
                if (sel.CalModel == BMOBILE)
                {
                    await SendToCommonInterfaceDevice(proceduresList, true);
                }
                else
                {
                    await SendToCommonInterfaceDevice(proceduresList, false);
                }
            }
            else if (IsActiveSyncDevice())
            {
                // Helpers.IsReceiving and Helpers.IsSending keep handheld transfers from
                // overlapping. A receive in progress shows a message; a send already in progress
                // makes this call return without doing anything.
                if (!Helpers.IsReceiving)
                {
                    if (!Helpers.IsSending)
                    {
                        Helpers.IsSending = true;
                        try
                        {
                            await SendToPocketPC(proceduresList);
                        }
                        finally
                        {
                            // The flag is cleared whether or not the send succeeds.
                            Helpers.IsSending = false;
                        }
                    }
                }
                else
                {
                    MessageBox.Show(TalbedexLang.LangMan.GetDialogText("SimulCalibratorCommNotAllowed", "Simultaneous calibrator communication is not allowed!"), TalbedexLang.LangMan.GetuniversalText("NotPossible", "Not Possible"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }
            }
            else if (IsWebService())
            {
                // A handheld target behind the web service goes through SendToPocketPC, which
                // picks the web-service driver in InitPPCDriver. This path does not set the
                // IsSending guard.
                if (((TeldaBex.CWSICalibratorListItem)cboCalibrator.SelectedItem).IsPocketPc)
                {
                    await SendToPocketPC(proceduresList);
                }
                else
                {
                    var sel = (TeldaBex.CWSICalibratorListItem)SelectedCalibrator;
                    if (sel.IsBmobile)
                    {
                        await SendToCommonInterfaceDevice(proceduresList, true);
                    }
                    else
                    {
                        await SendToCommonInterfaceDevice(proceduresList, false);
                    }
                }
            }
            else if (IsSendToFile())
            {
                // The file send completes here. The serial call only starts the sequence, which
                // continues in the driver's event handlers after this method returns.
                SendToFile(proceduresList);
            }
            else
            {
                SendToCalibintDevice(proceduresList);
            }
        }
        
        /// <summary>
        /// Builds the procedure list with recommended calibrators, the user list and the reference
        /// calibrator list, checks the calibrator, then sends through the web service or on a
        /// background task for local devices. Controls are disabled throughout and re-enabled only
        /// when the method reaches its end.
        /// </summary>
        private async Task SendToCommonInterfaceDevice(ArrayList proceduresList, bool bmobile)
        {
            ComConnectControlsEnabled(false);
            // Each list is loaded lazily by the first procedure that needs it, so every list is
            // fetched at most once per call.
            ValtaRa.CalibratorList weightList = null;
            ValtaRa.CalibratorList weightListInDevice = null;
            bool hasXmtrOrSwitchProcedure = false;
            // The two flags mark that a weighing procedure, or a transmitter or switch procedure,
            // is present. Together they decide which reference list is sent.
            bool hasScaleProcedure = false;

            ValtaRa.Person[] userList = null;

            // Receives exactly one entry per input item, keeping the input's order and length.
            ValtaRa.CalnProcsList procList = new ValtaRa.CalnProcsList();
            foreach (object it in proceduresList)
            {
                if (it is ValtaRa.CalnProcedure)
                {
                    // A scale procedure's recommended calibrator codes are matched by DbCalrCode
                    // against the weight list. Example: codes [7, 9] against a list holding codes
                    // 9 and 12 recommend only calibrator 9. With no match, the procedure keeps
                    // whatever recommendations it already had.
                    if (it is ValtaRa.CalnProcedureScale)
                    {
                        System.Collections.ArrayList calIdList = _calibratorServices.GetRecommendedCalibratorCodeList(((ValtaRa.CalnProcedure)it).DbCode);
                        ValtaRa.CalibratorList reccCalibratorList = new ValtaRa.CalibratorList();
                        if (weightList == null)
                        {
                            // The argument pattern (false, true, true) fetches the list used for
                            // scale procedures; (false, false, false) fetches the one used for
                            // transmitter and switch procedures.
                            weightList = _calibratorServices.GetCalibratorsList(false, true, true, ValtaRa.Constants.CalibratorSortOrder.MODEL);
                        }
                        foreach (int idNbr in calIdList)
                        {
                            foreach (ValtaRa.Calibrator c in weightList)
                            {
                                if (idNbr == c.DbCalrCode)
                                {
                                    reccCalibratorList.Add(c);
                                    // The break stops at the first calibrator with the code, so a
                                    // code listed twice in the calibrator list adds one entry.
                                    break;
                                }
                            }
                        }
                        if (reccCalibratorList.Count > 0)
                            ((ValtaRa.CalnProcedure)it).RecommendedCalibrators = reccCalibratorList;
                        hasScaleProcedure = true;
                    }
                    else if (it is ValtaRa.CalnProcedureXmtr || it is ValtaRa.CalnProcedureSwitch)
                    {
                        // Transmitter and switch procedures are matched against the other list,
                        // and the result is assigned even when it is empty.
                        System.Collections.ArrayList calIdList = _calibratorServices.GetRecommendedCalibratorCodeList(((ValtaRa.CalnProcedure)it).DbCode);
                        ValtaRa.CalibratorList reccCalibratorList = new ValtaRa.CalibratorList();
                        if (weightListInDevice == null)
                        {
                            weightListInDevice = _calibratorServices.GetCalibratorsList(false, false, false, ValtaRa.Constants.CalibratorSortOrder.MODEL);
                        }
                        foreach (int idNbr in calIdList)
                        {
                            foreach (ValtaRa.Calibrator c in weightListInDevice)
                            {
                                if (idNbr == c.DbCalrCode)
                                {
                                    reccCalibratorList.Add(c);
                                    break;
                                }
                            }
                        }
                        ((ValtaRa.CalnProcedure)it).RecommendedCalibrators = reccCalibratorList;
                        hasXmtrOrSwitchProcedure = true;
                    }
                    // A procedure of any other kind is passed through without recommendations.
                    procList.Add((ValtaRa.CalnProcedure)it);
                }
                else
                {
                    // A non-procedure input item becomes an empty transmitter procedure, so
                    // procList keeps one entry per input position.
                    ValtaRa.CalnProcedure proc = new ValtaRa.CalnProcedureXmtr();
                    procList.Add(proc);
                }
            }

            // BMOBILE devices always get the list without the mobile-security filter; other
            // devices get the filtered list when MobileSecurityPlus is set.
            if (bmobile)
            {
                userList = _instrumentServices.GetUsers(false, SiteGroupEnabled);
            }
            else
            {
                userList = _instrumentServices.GetUsers(MobileSecurityPlus, SiteGroupEnabled);
                if (MobileSecurityPlus)
                {
                    // An empty filtered list is fatal only when the database allows at least one
                    // illegal login attempt; with zero allowed, the empty list is sent.
                    if (userList == null || userList.Length == 0)
                    {
                        if (_database.NumberOfIllegalLoginAttemptsAllowed > 0)
                        {
                            throw new System.ApplicationException("NOMOBILEUSERSERR");
                        }
                    }
                }
            }

            // The reference list depends on the procedure mix. Only scale procedures send the
            // weight list; scale plus transmitter or switch sends a fresh weight list with the
            // other list appended; only transmitter or switch sends the other list; neither sends
            // null.
            ValtaRa.CalibratorList referencesList = null;
            if (hasScaleProcedure && !hasXmtrOrSwitchProcedure)
            {
                referencesList = weightList;
            }
            else if (hasScaleProcedure)
            {
                // Both lists are fetched anew here rather than reusing the lazily loaded ones.
                ValtaRa.CalibratorList tmpWghtLst = _calibratorServices.GetCalibratorsList(false, false, false, ValtaRa.Constants.CalibratorSortOrder.MODEL);
                referencesList = _calibratorServices.GetCalibratorsList(false, true, true, ValtaRa.Constants.CalibratorSortOrder.MODEL);
                foreach (ValtaRa.Calibrator calib in tmpWghtLst)
                {
                    referencesList.Add(calib);
                }
            }
            else if (hasXmtrOrSwitchProcedure)
            {
                referencesList = weightListInDevice;
            }

            // Web-service send: the calibrator is read from the selected client and checked before
            // the procedures go out, and a refused check ends the method early.
            if (IsWebService())
            {
                if (cboConnection.SelectedItem != null && cboConnection.SelectedIndex > -1)
                {
                    TeldaBex.CalibratorEx calibratorEx = null;
                    // Failures are shown to the user rather than thrown. ObjectDisposedException
                    // is swallowed for the case where the control is gone by the time the message
                    // would appear.
                    try
                    {
                        calibratorEx = await _cwsiInterface.GetCalibratorInfoAsync(CwsiDestinationId); 
                        if (calibratorEx != null)
                        {
                            if (!ProcessCalibratorInfoData(calibratorEx, proceduresList))
                            {
                                return;
                            }
                        }

                        await _cwsiInterface.SendProcedures(procList, CwsiDestinationId, MobileSecurityPlus, userList, referencesList);
                    }
                    catch (OperationCanceledException os)
                    {
                        try
                        {
                            // A timeout surfaces as OperationCanceledException and gets the
                            // timeout text with the exception message appended.
                            string message = TalbedexLang.LangMan.GetDialogText("CWSITimeOut", "The Web Service connection timed out, try to increase the timeout setting and also make sure that the CWSI Client is properly connected to the CWSI Server.");
                            MessageBox.Show(this, message + " " + os.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        }
                        catch (ObjectDisposedException) { }
                    }
                    catch (Exception ex)
                    {
                        try
                        {
                            MessageBox.Show(this, ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        }
                        catch (ObjectDisposedException) { }
                    }
                }
            }
            else
            {
                // Local send: the calibrator checks run first, and a refusal inside them cancels
                // through _commonInterface.CancelSendReceive.
                ProcessCalibratorInfoData(_commonInterface.GetCalibrator(), proceduresList);

                // An empty procedure list sends nothing.
                if (procList.Count > 0)
                {
                    try
                    {
                        // The send runs on a thread-pool task stored in _sendTask, so CancelSend
                        // can tell whether it is still running.
                        _sendTask = Task.Factory.StartNew(() =>
                        {
                            _commonInterface.SendProcedures(procList, MobileSecurityPlus, userList, referencesList);
                        });
                        await _sendTask;
                    }
                    catch (AggregateException ae)
                    {
                        throw ae.InnerException;
                    }
                }
            }

            ComConnectControlsEnabled(true);
        }

        /// <summary>
        /// Merges the requested procedures into what a handheld device already holds and writes
        /// everything back. Reference data such as units, users, sensors and texts is always
        /// rewritten. Procedures already on the device are kept unless the user agrees to overwrite
        /// them, and their results go with them. Returns false when the handheld option is missing
        /// or the device limit would be exceeded.
        /// </summary>
        private async Task<bool> SendToPocketPC(ArrayList proceduresList)
        {
            ValtaRa.MeasUnitsList unitsListInPDA = new ValtaRa.MeasUnitsList();
            ValtaRa.UserList userListInPDA = new ValtaRa.UserList();
            ValtaRa.CTSensorList ctSensorListInPDA = new ValtaRa.CTSensorList();
            string freeFieldTextInPDA = ""; 
            
            ValtaRa.CalnProcsList calnProcsListInPDA = new ValtaRa.CalnProcsList();
            ValtaRa.EventResultsList eventResultsListInPDA = new ValtaRa.EventResultsList();
            ArrayList ignoreList = new ArrayList();
            // A copy of the request used for iteration and final reporting. Rejected items are
            // removed from proceduresList, while allProcedures keeps the original positions.
            ArrayList allProcedures = new ArrayList(proceduresList);
            ValtaRa.CalibratorList calibratorListInDevice = null;
            ValtaRa.CalibratorList weightSetListInDevice = null;
            int AmountOfInstrumentsInPDA;
            // Device capacity in procedures: 15 with the limited demo database, otherwise 100.
            int AmountAllowedInPDA = (ValleRo.Connection.LimitedDemoVersionDb) ? 15 : 100;

            // Units of every quantity returned by EnumToArray are collected into one list for the
            // device.
            foreach (ValtaRa.Constants.Quantities q in ValtaRa.CFHelpers.EnumToArray(ValtaRa.Constants.Quantities.UNDEFINED))
            {
                foreach (ValtaRa.MeasUnit unit in _instrumentServices.GetMeasUnitsList(q))
                {
                    unitsListInPDA.Add(unit);
                }
            }

            ValleRo.RenleRo.User[] uList = _instrumentServices.GetUserList();
            if (uList != null)
            {
                foreach (ValleRo.RenleRo.User user in uList)
                {
                    // Each user is converted through its Tip value into the device's user type.
                    userListInPDA.Add(new ValtaRa.User(user.Tip));
                }
            }
            ArrayList ctSensorList = _instrumentServices.GetCTSensorList();
            if (ctSensorList != null)
            {
                foreach (ValtaRa.SensorCallendarVanDusen ctSensor in ctSensorList)
                {
                    // Each sensor is copied field by field into a new object for the device list.
                    ctSensorListInPDA.Add(new ValtaRa.SensorCallendarVanDusen(ctSensor.Name, ctSensor.R0, ctSensor.A, ctSensor.B, ctSensor.C, ctSensor.LowLimit, ctSensor.HighLimit, ctSensor.WiresNbr, ctSensor.resolution, ctSensor.Integral, ctSensor.TempScale, ctSensor.Type));
                }
            }
            freeFieldTextInPDA = Helpers.GetFreeFieldTexts(_instrumentServices);

            calnProcsListInPDA = new ValtaRa.CalnProcsList();
            eventResultsListInPDA = new ValtaRa.EventResultsList();
            // Without the handheld option, the failure is reported through the serial error
            // handler as ARGUMENT_ERROR and the method returns false before any device access.
            if (_options.OptionPocketPcComm)
            {
                InitPPCDriver();
            }
            else
            {
                IPC.CalibIntError argumentError = new IPC.CalibIntError();
                argumentError.ErrorId = IPC.ErrorId.ARGUMENT_ERROR;
                calibIntConnection1_ErrorEvent(null, argumentError);
                return await Task.FromResult(false);
            }

            try
            {
                // The merge and rejection logic below runs only when the device already holds
                // procedures.
                if (await _pdaComDriver.ProceduresExistsAsync())
                {
                    calnProcsListInPDA = await _pdaComDriver.GetProceduresAsync();
                    // The format-upgrade notice is informational only; the send continues after
                    // it.
                    if (await _pdaComDriver.ProceduresExistsAsync() && await _pdaComDriver.ProcedureXMLFileIsOlderThanCurrentAsync())
                    {
                        string myStr = TalbedexLang.LangMan.GetDialogText("ProcedureXMLFileIsOlderThanCurrent", "The XML file version in the Pocket PC is older than what ELVILIX currently uses and will therefore be upgraded, after you have finished sending instruments to the Pocket PC you should check that you have installed the latest version of ELVILIX for Pocket PC!");
                        MessageBox.Show(this, myStr, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    }
                    if (await _pdaComDriver.ResultsExistsAsync())
                    {
                        eventResultsListInPDA = await _pdaComDriver.GetResultsAsync();
                    }
                    // The capacity check adds the device's procedures to all requested ones,
                    // before any are rejected. Example: 90 on the device plus 12 requested is 102
                    // > 100, so the user is told that 10 can be sent, the device is disconnected
                    // and false is returned.
                    AmountOfInstrumentsInPDA = calnProcsListInPDA.Count + proceduresList.Count;

                    if (AmountOfInstrumentsInPDA > AmountAllowedInPDA)
                    {
                        string message = TalbedexLang.LangMan.GetDialogText("MaxInstrumentsInPDA", "The maximum number of instruments that the Pocket PC can contain is %1. You currently have %2 instruments in your Pocket PC. The number of instruments that you currently can send to the Pocket PC is %3", AmountAllowedInPDA.ToString(), calnProcsListInPDA.Count.ToString(), (AmountAllowedInPDA - calnProcsListInPDA.Count).ToString());
                        MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        await _pdaComDriver.DisconnectAsync();
                        return false;
                    }

                    // Each requested item runs through the rejection rules in order. A rejected
                    // item is added to ignoreList and removed from proceduresList, which later
                    // turns into an error report for its position.
                    for (int i = 0; i < allProcedures.Count; i++)
                    {
                        if (allProcedures[i] != null)
                        {
                            // Scale procedures need the scale calibration option, and checklist
                            // instruments are never accepted.
                            if (((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.IsScale() && !_options.OptionScaleCalibration)
                            {
                                string instrName = ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.PositionID.ToString();
                                instrName = instrName + " : " + ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.Name.ToString();
                                string message = TalbedexLang.LangMan.GetDialogText("NoScaleOption", "Instrument can not be sent, because Weighing Instrument option is missing.");
                                MessageBox.Show(this, message, instrName);
                                ignoreList.Add(allProcedures[i]);
                                proceduresList.Remove(allProcedures[i]);
                            }
                            else if (((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.IsCheckList())
                            {
                                string instrName = ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.PositionID.ToString();
                                instrName = instrName + " : " + ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.Name.ToString();
                                string message = TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_INSTRUMENT_TYPE1", "The Instrument Type is not supported.");
                                MessageBox.Show(this, message, instrName);
                                ignoreList.Add(allProcedures[i]);
                                proceduresList.Remove(allProcedures[i]);
                            }
                            else
                            {
                                // A scale procedure whose accuracy class is UNDEFINED is rejected,
                                // and continue skips the remaining checks for it.
                                if (((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.IsScale())
                                {
                                    ValtaRa.Constants.AccuracyClasses accCla = ((ValtaRa.CalnProcedureScale)allProcedures[i]).AccuracyClass;

                                    if (accCla.ToString() == "UNDEFINED")
                                    {
                                        string instrName = ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.PositionID.ToString();
                                        instrName = instrName + " : " + ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.Name.ToString();
                                        string message = TalbedexLang.LangMan.GetDialogText("ACCURACYCLASSNOTDEFINED", "Function '%1' can't be %2. Accuracy class not defined.", instrName.ToString(), "sent");
                                        MessageBox.Show(this, message, instrName);
                                        ignoreList.Add(allProcedures[i]);
                                        proceduresList.Remove(allProcedures[i]);
                                        continue;

                                    }
                                }

                                // A non-switch procedure with a user-defined transfer function is
                                // rejected unless all of its points are defined.
                                if ((!((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.IsSwitch()) &&
                                    (((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.Relationship.TrFunType == ValtaRa.Constants.TrFunTypes.UserDefined) &&
                                    (!((ValtaRa.TrUserDefinedCalPoints)((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.Relationship).PointsCompletelyDefined()))
                                {
                                    string instrName = ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.PositionID;
                                    instrName = instrName + " : " + ((ValtaRa.CalnProcedure)allProcedures[i]).InstruFunction.Name;
                                    string message = TalbedexLang.LangMan.GetDialogText("NOTRANSFERPOINTSMESSAGE", "Calibration is not allowed, because User defined Transfer Function point definitions are not completed.");
                                    MessageBox.Show(this, message, instrName);
                                    ignoreList.Add(allProcedures[i]);
                                    proceduresList.Remove(allProcedures[i]);
                                }
                                else
                                {
                                    // Equality with a procedure already on the device triggers the
                                    // overwrite prompt. Only the first match is handled, because
                                    // every branch breaks.
                                    foreach (ValtaRa.CalnProcedure proc in calnProcsListInPDA)
                                    {
                                        if (((ValtaRa.CalnProcedure)allProcedures[i]).Equals(proc))
                                        {
                                            string instrName = proc.InstruFunction.PositionID;
                                            // The device id is used for the caption when the
                                            // position id is empty.
                                            if (instrName.Length == 0) instrName = proc.InstruFunction.DeviceID;
                                            instrName = instrName + " : " + proc.InstruFunction.Name;

                                            string message = TalbedexLang.LangMan.GetDialogText("DataExistInPDA", "The instrument already exists in the device. Do you want to overwrite the existing instrument?");
                                            BxMessageBox box = new BxMessageBox(instrName, message);
                                            DialogResult dr = box.ShowDialog(ParentForm);
                                            // Yes replaces this one: the device copy and its
                                            // results are removed, so the new copy can be added
                                            // later without a duplicate. OK does the same and also
                                            // sets _overwriteAll. Any other answer keeps the
                                            // device copy and rejects the new one.
                                            if (dr == DialogResult.Yes)
                                            {
                                                calnProcsListInPDA.Remove(proc);
                                                eventResultsListInPDA = RemoveResultsForProcedure(eventResultsListInPDA, proc);
                                                break;
                                            }
                                            else if (dr == DialogResult.OK)
                                            {
                                                calnProcsListInPDA.Remove(proc);
                                                eventResultsListInPDA = RemoveResultsForProcedure(eventResultsListInPDA, proc);
                                                _overwriteAll = true;
                                                break;
                                            }
                                            else
                                            {
                                                ignoreList.Add(allProcedures[i]);
                                                proceduresList.Remove(allProcedures[i]);
                                                break;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        else
                        {
                            // Null entries in the request are rejected.
                            ignoreList.Add(allProcedures[i]);
                            proceduresList.Remove(allProcedures[i]);
                        }
                    }
                }
                else
                {
                    // With no procedures on the device, the calibrator and weight-set lists
                    // captured by the last receive are used. When the device does hold procedures
                    // these locals stay null and are not stored.
                    await _pdaComDriver.DisconnectAsync();
                    calibratorListInDevice = CalibratorListInDevice;
                    weightSetListInDevice = WeightSetListInDevice;
                }
            }
            catch (System.ApplicationException ae)
            {
                // ApplicationException passes through unchanged; any other failure while reading
                // the device becomes an ApplicationException with an empty message.
                throw ae;
            }
            catch (Exception e)
            {
                throw new ApplicationException("");
            }

            try
            {
                // A start event with no instrument opens the progress report. Exceptions thrown by
                // progress handlers are ignored throughout this block.
                if (SendReceiveStart != null) try { SendReceiveStart(this, null, 0, 0, null); } catch { }
                // Write order: units, users, sensors and texts first, then the optional calibrator
                // lists, then results, then procedures.
                await _pdaComDriver.StoreUnitListAsync(unitsListInPDA);
                await _pdaComDriver.StoreUserListAsync(userListInPDA);
                await _pdaComDriver.StoreCTSListAsync(ctSensorListInPDA);
                await _pdaComDriver.StoreTextFileAsync(freeFieldTextInPDA);
                if (calibratorListInDevice != null)
                {
                    await _pdaComDriver.StoreCalibratorListAsync(calibratorListInDevice);
                }
                if (weightSetListInDevice != null)
                {
                    await _pdaComDriver.StoreWeightSetListAsync(weightSetListInDevice);
                }
                // Results are written before procedures. The requested procedures that were not
                // rejected are merged into the list of procedures already on the device.
                foreach (object requested in proceduresList)
                {
                    if (requested is ValtaRa.CalnProcedure)
                    {
                        calnProcsListInPDA.Add((ValtaRa.CalnProcedure)requested);
                    }
                }
                // Results are stored with the entries of overwritten procedures already removed.
                await _pdaComDriver.StoreResultsAsync(eventResultsListInPDA);
                await _pdaComDriver.StoreProceduresAsync(calnProcsListInPDA);
                // Reports per original position: an error for any item equal to an ignored one (a
                // null entry matches a null ignored entry), otherwise OK. Example: request [P1,
                // null, P2] with P2 declined reports OK for 0 and errors for 1 and 2.
                for (int i = 0; i < allProcedures.Count; i++)
                {
                    bool gotIt = true;
                    foreach (ValtaRa.CalnProcedure ignoreIt in ignoreList)
                    {
                        if ((((ValtaRa.CalnProcedure)allProcedures[i]) == null && ignoreIt == null) ||
                            (allProcedures[i] != null && ((ValtaRa.CalnProcedure)allProcedures[i]).Equals(ignoreIt)))
                        {
                            if (SendReceiveError != null) try { SendReceiveError(this, null, i, 0, null); } catch { }
                            gotIt = false;
                            break;
                        }
                    }
                    if (gotIt)
                    {
                        if (SendReceiveOK != null) try { SendReceiveOK(this, null, i, 0, null); } catch { }
                    }
                }
                weightSetListInDevice = null;
                await _pdaComDriver.DisconnectAsync();
                // Leaves _procedures holding the accepted list with the cursor at 0.
                _proceduresIndex = 0;
                _procedures = proceduresList;
                return await Task.FromResult(true);
            }
            catch
            {
                // A failure while writing reports a single error at index 0 and is rethrown to the
                // caller.
                if (SendReceiveError != null) try { SendReceiveError(this, null, 0, 0, null); } catch { }
                throw;
            }
        }

        /// <summary>
        /// Writes the procedures as one XML file chosen by the user. Cancelling the dialog throws
        /// ApplicationException with an empty message.
        /// </summary>
        private void SendToFile(ArrayList proceduresList)
        {
            if (saveFileDialog1.ShowDialog() == DialogResult.OK)
            {
                ValtaRa.CalnProcsList procList = new ValtaRa.CalnProcsList();
                ValtaRa.CalibratorList ctsList = null;
                ValtaRa.CalibratorList weightList = null;
                // Only procedure items are written. Other entries are skipped but still counted in
                // the OK reports at the end.
                foreach (object it in proceduresList)
                {
                    if (it is ValtaRa.CalnProcedure)
                    {
                        System.Collections.ArrayList calIdList = _calibratorServices.GetRecommendedCalibratorCodeList(((ValtaRa.CalnProcedure)it).DbCode);
                        ValtaRa.CalibratorList reccCalibratorList = new ValtaRa.CalibratorList();

                        // Recommended calibrators come from the weight list for scale procedures
                        // and from the other list for the rest. Each list is loaded at most once
                        // per call.
                        if (((ValtaRa.CalnProcedure)it) is ValtaRa.CalnProcedureScale)
                        {
                            if (weightList == null)
                            {
                                weightList = _calibratorServices.GetCalibratorsList(false, true, true, ValtaRa.Constants.CalibratorSortOrder.MODEL);
                            }

                            foreach (int idNbr in calIdList)
                            {
                                foreach (ValtaRa.Calibrator c in weightList)
                                {
                                    if (idNbr == c.DbCalrCode)
                                    {
                                        reccCalibratorList.Add(c);
                                        break;
                                    }
                                }
                            }
                        }
                        else
                        {
                            if (ctsList == null)
                            {
                                ctsList = _calibratorServices.GetCalibratorsList(false, false, false, ValtaRa.Constants.CalibratorSortOrder.MODEL);
                            }
                            foreach (int idNbr in calIdList)
                            {
                                foreach (ValtaRa.Calibrator c in ctsList)
                                {
                                    if (idNbr == c.DbCalrCode)
                                    {
                                        reccCalibratorList.Add(c);
                                        break;
                                    }
                                }
                            }
                        }
                        // When no recommended code matches, the procedure gets the whole list of
                        // its kind instead of an empty one.
                        if (reccCalibratorList.Count > 0)
                        {
                            ((ValtaRa.CalnProcedure)it).RecommendedCalibrators = reccCalibratorList;
                        }
                        else if (((ValtaRa.CalnProcedure)it) is ValtaRa.CalnProcedureScale)
                        {
                            ((ValtaRa.CalnProcedure)it).RecommendedCalibrators = weightList;
                        }
                        else
                        {
                            ((ValtaRa.CalnProcedure)it).RecommendedCalibrators = ctsList;
                        }
                        procList.Add((ValtaRa.CalnProcedure)it);
                    }
                }
                // The finally block flushes and closes the file even when writing fails.
                System.IO.StreamWriter file = null;
                try
                {
                    if (SendReceiveStart != null) try { SendReceiveStart(this, null, 0, 0, null); } catch { }
                    file = System.IO.File.CreateText(saveFileDialog1.FileName);
                    string xmlStr = procList.GetXml();
                    file.Write(xmlStr);
                }
                finally
                {
                    if (file != null)
                    {
                        file.Flush();
                        file.Close();
                    }
                }
                // OK is raised for every input index, including skipped non-procedure items.
                for (int i = 0; i < proceduresList.Count; i++)
                {
                    if (SendReceiveOK != null) SendReceiveOK(this, null, i, 0, null);
                }
            }
            else
            {
                throw new ApplicationException("");
            }
        }

        /// <summary>
        /// Starts a serial send; the procedures themselves go out one at a time from the driver's
        /// event handlers. It returns silently on an empty list, and throws when a serial
        /// connection is already open or when mobile security must be enforced.
        /// </summary>
        private void SendToCalibintDevice(ArrayList proceduresList)
        {
            // Every serial send starts by asking about overwrites again.
            _overwriteAll = false;
            if (proceduresList == null || proceduresList.Count < 1)
            {
                return;
            }

            if (_calibIntConnection1.Connected)
            {
                throw new Exception(TalbedexLang.LangMan.GetuniversalText("ONLYONECOMMUNICATIONISALLOWED", "Only one communication is allowed!"));
            }

            if (DisableCommunicationForNotSupportingMobileSecurity)
            {
                throw new ApplicationException("MOBILESECURITYNOTSUPPORTED");
            }

            // Port and calibrator default to empty strings when nothing valid is selected. The
            // driver receives the texts, not the indexes.
            string port = "";
            string calibrator = "";
            if (cboPort.SelectedIndex >= 0 && cboPort.SelectedIndex < cboPort.Items.Count)
            {
                port = cboPort.Items[cboPort.SelectedIndex].ToString();
            }
            if (cboCalibrator.SelectedIndex >= 0 && cboCalibrator.SelectedIndex < cboCalibrator.Items.Count)
            {
                calibrator = cboCalibrator.Items[cboCalibrator.SelectedIndex].ToString();
            }
            ComConnectControlsEnabled(false);
            // detectOnly is false, so the driver goes past detection. Its CalibratorInfoData event
            // then starts the first procedure from _procedures.
            _calibIntConnection1.StartDrv(port, calibrator, this, false);
            // Tells the error form that a serial communication is running; CloseCalibintConnection
            // signals the stop.
            RalvaRa.ErrorForm.SignalCalibintCommunicationRunning();
            _proceduresIndex = 0;
            _procedures = proceduresList;
        }

        /// <summary>
        /// Enables or disables every selection control together. The properties button is enabled
        /// only for the web service, and when it ends up disabled the red marker and both tooltips
        /// are cleared. On enable, the port combo follows the protocol rule instead of the flag.
        /// </summary>
        private void ComConnectControlsEnabled(bool enabled)
        {
            lblCalibrator.Enabled = enabled;
            cboCalibrator.Enabled = enabled;
            cboManufacturer.Enabled = enabled;
            lblManufacturer.Enabled = enabled;
            cboProtocol.Enabled = enabled;
            lblProtocol.Enabled = enabled;
            cboConnection.Enabled = enabled;
            lblConnection.Enabled = enabled;
            butShowProperties.Enabled = enabled && IsWebService();
            if (butShowProperties.Enabled == false)
            {
                DisposeRectangle();
                tooltipCwsiSettings.SetToolTip(butShowProperties, "");
                tooltipCwsiSettings.SetToolTip(cboConnection, "");
            }
            if (enabled)
            {
                SetPortEnabledBasedOnProtocol();
            }
            else
            {
                lblPort.Enabled = false;
                cboPort.Enabled = false;
            }
        }

        /// <summary>
        /// Cancels an ongoing send. USB and the field interface cancel only while _sendTask is
        /// running, the web service always does, and the other protocols do nothing.
        /// </summary>
        internal void CancelSend()
        {
            if ((IsCommonInterfaceDevice()) | (IsFcintf()))
            {
                if (_sendTask != null && !_sendTask.IsCompleted)
                {
                    _commonInterface.CancelSendProcedure();
                }
            }
            else if (IsWebService())
            {
                _cwsiInterface.CancelSendProcedure();
            }
        }

        /// <summary>
        /// Returns a new list without the results that belong to calnProc, leaving the input
        /// untouched. Example: [r(P1), r(P2), r(P1)] with P1 gives [r(P2)]. A null input gives an
        /// empty list, and a result with no procedure throws ApplicationException.
        /// </summary>
        private ValtaRa.EventResultsList RemoveResultsForProcedure(ValtaRa.EventResultsList eventResultsList, ValtaRa.CalnProcedure calnProc)
        {
            ValtaRa.EventResultsList eventResultsListAfterRemoval = new ValtaRa.EventResultsList();
            if (eventResultsList != null)
            {
                foreach (ValtaRa.EventResult result in eventResultsList)
                {
                    if (result.CalnProcedure != null)
                    {
                        if (result.CalnProcedure.Equals(calnProc))
                        {
                            continue;
                        }
                        else
                        {
                            eventResultsListAfterRemoval.Add(result);
                        }
                    }
                    else
                    {
                        throw new System.ApplicationException("Illegal Event Result data: " + result.ToString());
                    }
                }
            }
            return eventResultsListAfterRemoval;
        }

        /// <param name="detectOnly">true: Used for "Connect to Calibrator" command. false: Used for all other commands.</param>
        internal async Task ReceiveStartConnect(bool detectOnly)
        {
            // The dispatch mirrors SendProcedures: USB and the field interface read through the
            // common interface; the handheld protocol, and a handheld web-service target, read
            // through the handheld driver; then come file and serial.
            if ((IsCommonInterfaceDevice()) | (IsFcintf()))
            {
                await ReceiveFromCommonInterfaceDevice(detectOnly);
            }
            else if (IsActiveSyncDevice())
            {
                // The same guard as for sending: a send in progress shows a message, while a
                // receive already in progress makes the call do nothing.
                if (!Helpers.IsSending)
                {
                    if (!Helpers.IsReceiving)
                    {
                        Helpers.IsReceiving = true;
                        ComConnectControlsEnabled(false);

                        try
                        {
                            var evResultsLst = await ReceiveFromPocketPCAsync();
                            // The received results go to the host through ReceiveEventResultsList.
                            ReceiveEventResultsList(this, evResultsLst);
                        }
                        catch (OperationCanceledException oeo)
                        {
                            // The handheld path reuses the web-service timeout text when it is
                            // cancelled.
                            string message = TalbedexLang.LangMan.GetDialogText("CWSITimeOut", "The Web Service connection timed out, try to increase the timeout setting and also make sure that the CWSI Client is properly connected to the CWSI Server.");
                            MessageBox.Show(this, message + " " + oeo.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show(this, ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        }
                        // The receiving flag is cleared after either catch, so a failed receive
                        // does not block later transfers.
                        Helpers.IsReceiving = false;
                    }
                }
                else
                {
                    MessageBox.Show(TalbedexLang.LangMan.GetDialogText("SimulCalibratorCommNotAllowed", "Simultaneous calibrator communication is not allowed!"), TalbedexLang.LangMan.GetuniversalText("NotPossible", "Not Possible"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }
            }
            else if (IsWebService())
            {
                // The web-service branch needs a selected calibrator. A handheld target goes
                // through the handheld driver under the same guard; any other target goes through
                // ReceiveFromCommonInterfaceDevice.
                if (cboCalibrator.SelectedItem != null && cboCalibrator.SelectedIndex > -1)
                {
                    if (((TeldaBex.CWSICalibratorListItem)cboCalibrator.SelectedItem).IsPocketPc)
                    {
                        if (!Helpers.IsSending)
                        {
                            if (!Helpers.IsReceiving)
                            {
                                Helpers.IsReceiving = true;
                                ComConnectControlsEnabled(false);
                                try
                                {
                                    ValtaRa.EventResultsList evResultsLst = await ReceiveFromPocketPCAsync();
                                    // A null result means the device held neither results nor
                                    // procedures, so nothing is raised.
                                    if (evResultsLst != null)
                                        ReceiveEventResultsList(this, evResultsLst);
                                }
                                catch (OperationCanceledException op)
                                {
                                    try
                                    {
                                        string message = TalbedexLang.LangMan.GetDialogText("CWSITimeOut", "The Web Service connection timed out, try to increase the timeout setting and also make sure that the CWSI Client is properly connected to the CWSI Server.");
                                        MessageBox.Show(this, message + " " + op.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                                    }
                                    catch (ObjectDisposedException) { }
                                }
                                catch (Exception ex)
                                {
                                    try
                                    {
                                        MessageBox.Show(this, ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                                    }
                                    catch (ObjectDisposedException) { }
                                }
                                Helpers.IsReceiving = false;
                            }
                        }
                        else
                        {
                            MessageBox.Show(TalbedexLang.LangMan.GetDialogText("SimulCalibratorCommNotAllowed", "Simultaneous calibrator communication is not allowed!"), TalbedexLang.LangMan.GetuniversalText("NotPossible", "Not Possible"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        }
                    }
                    else
                    {
                        try
                        {
                            await ReceiveFromCommonInterfaceDevice(detectOnly);
                        }
                        catch (OperationCanceledException oc)
                        {
                            string message = TalbedexLang.LangMan.GetDialogText("CWSITimeOut", "The Web Service connection timed out, try to increase the timeout setting and also make sure that the CWSI Client is properly connected to the CWSI Server.");
                            try
                            {
                                MessageBox.Show(this, message + " " + oc.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                            }
                            catch (ObjectDisposedException) { }
                        }
                        catch (Exception ex)
                        {
                            try
                            {
                                // An error whose text contains StartUploading is taken to mean the
                                // device holds no results, and it gets a dedicated message instead
                                // of the raw error.
                                if (ex.Message.Contains("StartUploading"))
                                {
                                    MessageBox.Show(TalbedexLang.LangMan.GetDialogText("NoResultsFoundInCal", "Selected calibrator does not contain any results."), TalbedexLang.LangMan.GetuniversalText("NoResults", "No Results"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                                    return;
                                }
                                MessageBox.Show(this, ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                            }
                            catch (ObjectDisposedException) { }
                        }
                    }
                }
            }
            else if (IsSendToFile())
            {
                ReceiveFromFile();
            }
            else
            {
                ReceiveFromCalibintDevice(detectOnly);
            }
        }

        /// <summary>
        /// Reads the calibrator, refuses blacklisted serial numbers and runs the calibrator checks.
        /// Unless detectOnly is set, it then reads the results list and hands it to the host.
        /// </summary>
        private async Task ReceiveFromCommonInterfaceDevice(bool detectOnly)
        {
            ComConnectControlsEnabled(false);
            TeldaBex.CalibratorEx calEx = null;

            if (IsWebService())
            {
                // The web service needs a selected connection; without one, a
                // NullReferenceException with a localized message is thrown.
                if (cboConnection.SelectedItem != null && cboConnection.SelectedIndex > -1)
                {
                    calEx = await _cwsiInterface.GetCalibratorInfoAsync(CwsiDestinationId);
                }
                else
                {
                    throw new NullReferenceException(TalbedexLang.LangMan.GetDialogText("no_connection", "No Connection selected from Connections list."));
                }
            }
            else
            {
                calEx = _commonInterface.GetCalibrator();
            }
            // A blacklisted serial number shows an error and cancels the common interface before
            // any results are read.
            if (ValleRo.Helpers.checkIfDisabledSerial(ValleRo.Helpers.SerialType.Calibrator.ToString(), calEx.Model.ToString(), calEx.SerialNbr))
            {
                MessageBox.Show(this, TalbedexLang.LangMan.GetDialogText("disabled_calibratorserial", "This Calibrator (serial number %1) is Blacklisted and not allowed to be used with Vellelia® ELVILIX. Contact Vellelia Helpdesk (support@helpdesk.example) for more information.", calEx.SerialNbr), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Error);
                _commonInterface.CancelSendReceive();
                return;
            }

            // A refusal stops the web-service path here. The local path has already been cancelled
            // inside the check and carries on.
            if (!ProcessCalibratorInfoData(calEx, null))
            {
                if (IsWebService()) return;
            }

            // Detection only identifies the calibrator; results are read only for a full receive.
            if (!detectOnly)
            {
                DordaLixInterface.ResultListItem[] list = null;
                if (IsWebService())
                {
                    if (cboConnection.SelectedItem != null && cboConnection.SelectedIndex > -1)
                    {
                        list = await _cwsiInterface.GetResultsList(CwsiDestinationId);
                    }
                }
                else
                {
                    list = _commonInterface.GetResultsList();
                }
                // The list can be null when the web-service connection was deselected, and it is
                // passed on unchanged.
                ReceiveEventResultsItemList(this, list);
            }
        }

        /// <summary>
        /// Picks the handheld PC driver for the protocol and creates each kind once. The CWSI
        /// driver is rebuilt when the selected destination or the CWSI client changes.
        /// </summary>
        private void InitPPCDriver()
        {
            if (IsWebService())
            {
                // A missing cache also triggers the build. On the reuse branch only _pdaComDriver
                // is repointed, and the recorded object and destination stay as they were.
                if (_pdaComDriverCwsi == null || _pdaComDriverCwsiInterface != _cwsiInterface || _pdaComDriverCwsiDestinationId != CwsiDestinationId)
                {
                    _pdaComDriverCwsi = new CMXPPCDriver.CwsiCommunicationDriver(_cwsiInterface, CwsiDestinationId);
                    _pdaComDriverCwsiInterface = _cwsiInterface;
                    _pdaComDriverCwsiDestinationId = CwsiDestinationId;
                    _pdaComDriver = _pdaComDriverCwsi;
                }
                else
                {
                    _pdaComDriver = _pdaComDriverCwsi;
                }
            }
            else
            {
                // The local driver is bound to _commonInterface.
                if (_pdaComDriverActiveSync == null)
                {
                    _pdaComDriverActiveSync = new CMXPPCDriver.CommunicationDriver(_commonInterface);
                    _pdaComDriver = _pdaComDriverActiveSync;
                }
                else
                {
                    _pdaComDriver = _pdaComDriverActiveSync;
                }
            }
        }

        /// <summary>
        /// Reads procedures with their results from a handheld device and keeps the device's
        /// calibrator and weight-set lists for the next SendToPocketPC. Returns null when the
        /// option is missing or the device holds neither results nor procedures.
        /// </summary>
        private async Task<ValtaRa.EventResultsList> ReceiveFromPocketPCAsync()
        {
            ValtaRa.EventResultsList evResultsLst = null;
            if (_options.OptionPocketPcComm)
            {
                InitPPCDriver();
            }
            else
            {
                IPC.CalibIntError argumentError = new IPC.CalibIntError();

                argumentError.ErrorId = IPC.ErrorId.ARGUMENT_ERROR;
                calibIntConnection1_ErrorEvent(null, argumentError);
                return await Task.FromResult<ValtaRa.EventResultsList>(null);
            }
            try
            {
                // Procedures alone are enough to read, so a device with procedures but no results
                // still returns them.
                var resultsExists = await _pdaComDriver.ResultsExistsAsync();
                if (!resultsExists)
                {
                    resultsExists = await _pdaComDriver.ProceduresExistsAsync();
                }
                if (resultsExists)
                {
                    evResultsLst = await _pdaComDriver.GetProceduresAndResultsAsync();
                    // Stored on public fields; SendToPocketPC writes them back only when the
                    // device is empty at send time.
                    CalibratorListInDevice = await _pdaComDriver.GetCalibratorListAsync();
                    WeightSetListInDevice = await _pdaComDriver.GetWeightSetListAsync();
                }
                // A receive ends any serial send cursor.
                _proceduresIndex = 0;
                _procedures = null;
            }
            catch (Exception e)
            {
                throw e;
            }
            return evResultsLst;
        }

        /// <summary>
        /// Reads results from a user-chosen XML file and raises ReceiveEventResultsList. Cancelling
        /// the dialog throws ApplicationException with an empty message.
        /// </summary>
        private void ReceiveFromFile()
        {
            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                string xmlStr;
                System.IO.StreamReader file = new System.IO.StreamReader(openFileDialog1.FileName);
                try
                {
                    xmlStr = file.ReadToEnd();
                }
                finally
                {
                    file.Close();
                }
                ValtaRa.EventResultsList list = ValtaRa.EventResultsList.CreateNewFromXml(xmlStr);
                ReceiveEventResultsList(this, list);
            }
            else
            {
                throw new ApplicationException("");
            }
        }

        /// <summary>
        /// Starts a serial receive or detection. Because _procedures is null, the
        /// CalibratorInfoData handler requests the instrument list instead of sending, unless the
        /// driver reports a detection in progress.
        /// </summary>
        private void ReceiveFromCalibintDevice(bool detectOnly)
        {
            if (_calibIntConnection1.Connected)
            {
                throw new Exception(TalbedexLang.LangMan.GetuniversalText("ONLYONECOMMUNICATIONISALLOWED", "Only one communication is allowed!"));
            }
            string port = "";
            string calibrator = "";
            if (cboPort.SelectedIndex >= 0 && cboPort.SelectedIndex < cboPort.Items.Count)
            {
                port = cboPort.Items[cboPort.SelectedIndex].ToString();
            }
            if (cboCalibrator.SelectedIndex >= 0 && cboCalibrator.SelectedIndex < cboCalibrator.Items.Count)
            {
                calibrator = cboCalibrator.Items[cboCalibrator.SelectedIndex].ToString();
            }
            ComConnectControlsEnabled(false);
            _calibIntConnection1.StartDrv(port, calibrator, this, detectOnly);
            RalvaRa.ErrorForm.SignalCalibintCommunicationRunning();
            _proceduresIndex = 0;
            _procedures = null;
        }

        internal TeldaBex.CommonInterface CommonInterface { get { return _commonInterface; } }

        internal TeldaBex.CWSI CwsiInterface { get { return _cwsiInterface; } }

        internal IPC.CalibIntConnection CalibIntConnection { get { return _calibIntConnection1; } }

        /// <summary>
        /// Closes the serial driver and tells the error form that the serial communication has
        /// stopped.
        /// </summary>
        internal void CloseCalibintConnection()
        {
            _calibIntConnection1.CloseDrv();
            RalvaRa.ErrorForm.SignalCalibintCommunicationStopped();
        }

        /// <summary>
        /// Starts receiving the chosen instruments, and only over the serial connection; the other
        /// protocols throw NotImplementedException. The first request goes out here, and each
        /// ResultData or error event requests the next. Example: with 3 instruments, index 0 is
        /// requested and _instrumentIndex becomes 1; after the third result the index equals 3 and
        /// the connection closes.
        /// </summary>
        internal void ReceiveInstruments(Conversion.InstrumentIkCollection list)
        {
            if ((IsCommonInterfaceDevice()) | (IsFcintf()) | (IsWebService()))
            {
                throw new NotImplementedException();
            }
            if (IsActiveSyncDevice())
            {
                throw new NotImplementedException();
            }

            if (list == null || list.Count < 1)
            {
                return;
            }

            _instrumentList = list;
            _instrumentIndex = 0;

            DoSendReceiveStart(_instrumentList, _instrumentIndex);
            Conversion.InstrumentIk ins = _instrumentList[_instrumentIndex++];
            _calibIntConnection1.GetDeviceData(ins.BcpIk, ins.HasResults);
        }

        /// <summary>
        /// Disconnects the driver last chosen by InitPPCDriver; no driver is created here.
        /// </summary>
        internal async Task ClosePocketPcConnection()
        {
            await _pdaComDriver.DisconnectAsync();
        }

        /// <summary>
        /// Removes received instruments from the source device according to the protocol. The file
        /// and serial protocols throw NotImplementedException.
        /// </summary>
        internal async Task RemoveReceivedInstrumentsFromDevice(TeldaBex.ResultItem[] receiveList)
        {
            if ((IsCommonInterfaceDevice()) | (IsFcintf()))
            {
                _commonInterface.RemoveReceivedInstrumentsFromDevice(receiveList);
            }
            else if (IsWebService())
            {
                if (IsWebServiceAndPocketPc())
                {
                    await RemoveReceivedInstrumentsFromPocketPc(receiveList);
                }
                else
                {
                    // The web service needs instrument ids, taken from each item's ResultListItem,
                    // which must be a CWSIResultListItem.
                    List<TeldaBex.CWSIResultItem> resultItemList = new List<TeldaBex.CWSIResultItem>();
                    foreach (TeldaBex.ResultItem rc in receiveList)
                    {
                        TeldaBex.CWSIResultItem item = new TeldaBex.CWSIResultItem();
                        item.EventResult = rc.EventResult;
                        item.InstrumentId = ((TeldaBex.CWSIResultListItem)rc.ResultListItem).InstrumentId;
                        resultItemList.Add(item);
                    }

                    await _cwsiInterface.RemoveReceivedInstrumentsFromDevice(resultItemList.ToArray(), CwsiDestinationId);
                }
            }
            else if (IsActiveSyncDevice())
            {
                await RemoveReceivedInstrumentsFromPocketPc(receiveList);
            }
            else
            {
                throw new NotImplementedException();
            }
        }

        /// <summary>
        /// Deletes each received procedure and its results from a handheld device, then writes both
        /// lists back and disconnects. If the device holds no procedures, the lists written back
        /// are the empty ones created here.
        /// </summary>
        private async Task RemoveReceivedInstrumentsFromPocketPc(TeldaBex.ResultItem[] receiveList)
        {
            ValtaRa.CalnProcsList calnProcsListInPDA = new ValtaRa.CalnProcsList();
            ValtaRa.EventResultsList eventResultsListInPDA = new ValtaRa.EventResultsList();
            if (_options.OptionPocketPcComm)
            {
                InitPPCDriver();
            }
            else
            {
                IPC.CalibIntError argumentError = new IPC.CalibIntError();
                argumentError.ErrorId = IPC.ErrorId.ARGUMENT_ERROR;
                calibIntConnection1_ErrorEvent(null, argumentError);
                return;
            }

            try
            {
                if (await _pdaComDriver.ProceduresExistsAsync())
                {
                    calnProcsListInPDA = await _pdaComDriver.GetProceduresAsync();
                    if (await _pdaComDriver.ResultsExistsAsync())
                    {
                        eventResultsListInPDA = await _pdaComDriver.GetResultsAsync();
                    }

                    foreach (TeldaBex.ResultItem result in receiveList)
                    {
                        foreach (ValtaRa.CalnProcedure proc in calnProcsListInPDA)
                        {
                            // Only the first matching device procedure is removed per received
                            // result. The break also stops enumerating a list that was just
                            // changed.
                            if (result.EventResult.CalnProcedure.Equals(proc))
                            {
                                calnProcsListInPDA.Remove(proc);
                                eventResultsListInPDA = RemoveResultsForProcedure(eventResultsListInPDA, proc);
                                break;
                            }
                        }
                    }
                }
            }
            catch (ApplicationException ae)
            {
                // Failures other than ApplicationException while reading become an
                // ApplicationException with an empty message.
                throw ae;
            }
            catch (Exception e)
            {
                throw new ApplicationException("");
            }

            // Results are written before procedures, the same order SendToPocketPC uses.
            await _pdaComDriver.StoreResultsAsync(eventResultsListInPDA);
            await _pdaComDriver.StoreProceduresAsync(calnProcsListInPDA);
            await _pdaComDriver.DisconnectAsync();
        }

        /// <summary>
        /// Updates one instrument on a USB, field-interface or web-service device; the web service
        /// addresses it by the instrument id inside the CWSIResultListItem. Other protocols throw
        /// NotSupportedException.
        /// </summary>
        internal async Task UpdateInstrument(ValtaRa.CalnProcedure instrument, DordaLixInterface.ResultListItem resultListItem)
        {
            if ((IsCommonInterfaceDevice()) | (IsFcintf()))
            {
                _commonInterface.UpdateInstrument(instrument, resultListItem);
            }
            else if (IsWebService())
            {
                await _cwsiInterface.UpdateInstrument(instrument, CwsiDestinationId, ((TeldaBex.CWSIResultListItem)resultListItem).InstrumentId);
            }
            else
            {
                throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Deletes an instrument through the serial driver, whatever protocol is selected.
        /// </summary>
        internal void DeleteInstrument(Conversion.BCPIK ik)
        {
            _calibIntConnection1.DeleteInstrument(new Conversion.InstrumentIk(ik));
        }
        ////////////////////////////////
        // Internal methods
        ////////////////////////////////
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            lblCalibrator = new System.Windows.Forms.Label();
            lblPort = new System.Windows.Forms.Label();
            cboCalibrator = new System.Windows.Forms.ComboBox();
            cboPort = new System.Windows.Forms.ComboBox();
            cboManufacturer = new System.Windows.Forms.ComboBox();
            lblManufacturer = new System.Windows.Forms.Label();
            openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            lblProtocol = new System.Windows.Forms.Label();
            cboProtocol = new System.Windows.Forms.ComboBox();
            butShowProperties = new System.Windows.Forms.Button();
            lblConnection = new System.Windows.Forms.Label();
            cboConnection = new System.Windows.Forms.ComboBox();
            tooltipConnection = new ToolTip(components);
            tooltipCwsiSettings = new ToolTip(components);
            SuspendLayout();
            // 
            // lblCalibrator
            // 
            lblCalibrator.Location = new System.Drawing.Point(255, 36);
            lblCalibrator.Name = "lblCalibrator";
            lblCalibrator.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            lblCalibrator.Size = new System.Drawing.Size(79, 16);
            lblCalibrator.TabIndex = 4;
            lblCalibrator.Text = "Calibrator";
            // 
            // lblPort
            // 
            lblPort.AutoEllipsis = true;
            lblPort.Location = new System.Drawing.Point(8, 36);
            lblPort.Name = "lblPort";
            lblPort.Size = new System.Drawing.Size(66, 16);
            lblPort.TabIndex = 0;
            lblPort.Text = "Port";
            // 
            // cboCalibrator
            // 
            cboCalibrator.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
            cboCalibrator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboCalibrator.Enabled = false;
            cboCalibrator.Location = new System.Drawing.Point(340, 33);
            cboCalibrator.Name = "cboCalibrator";
            cboCalibrator.Size = new System.Drawing.Size(158, 21);
            cboCalibrator.TabIndex = 5;
            cboCalibrator.SelectedIndexChanged += new System.EventHandler(cboCalibrator_SelectedIndexChanged);
            cboCalibrator.SelectionChangeCommitted += new System.EventHandler(SelectionChangeCommitted);
            cboCalibrator.KeyPress += new System.Windows.Forms.KeyPressEventHandler(TestKeyPress);
            // 
            // cboPort
            // 
            cboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboPort.Enabled = false;
            cboPort.Location = new System.Drawing.Point(76, 33);
            cboPort.Name = "cboPort";
            cboPort.Size = new System.Drawing.Size(140, 21);
            cboPort.TabIndex = 3;
            cboPort.SelectedIndexChanged += new System.EventHandler(cboPort_SelectedIndexChanged);
            cboPort.SelectionChangeCommitted += new System.EventHandler(SelectionChangeCommitted);
            cboPort.KeyPress += new System.Windows.Forms.KeyPressEventHandler(TestKeyPress);
            // 
            // cboManufacturer
            // 
            cboManufacturer.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
            cboManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboManufacturer.Enabled = false;
            cboManufacturer.Location = new System.Drawing.Point(340, 8);
            cboManufacturer.Name = "cboManufacturer";
            cboManufacturer.Size = new System.Drawing.Size(158, 21);
            cboManufacturer.TabIndex = 2;
            cboManufacturer.SelectionChangeCommitted += new System.EventHandler(SelectionChangeCommitted);
            cboManufacturer.KeyPress += new System.Windows.Forms.KeyPressEventHandler(TestKeyPress);
            // 
            // lblManufacturer
            // 
            lblManufacturer.AutoEllipsis = true;
            lblManufacturer.Location = new System.Drawing.Point(255, 12);
            lblManufacturer.Name = "lblManufacturer";
            lblManufacturer.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            lblManufacturer.Size = new System.Drawing.Size(79, 16);
            lblManufacturer.TabIndex = 1;
            lblManufacturer.Text = "Manufacturer";
            // 
            // openFileDialog1
            // 
            openFileDialog1.Filter = "XML files|*.xml|all files|*.*";
            // 
            // saveFileDialog1
            // 
            saveFileDialog1.Filter = "XML files|*.xml";
            // 
            // lblProtocol
            // 
            lblProtocol.AutoEllipsis = true;
            lblProtocol.Location = new System.Drawing.Point(8, 8);
            lblProtocol.Name = "lblProtocol";
            lblProtocol.Size = new System.Drawing.Size(66, 16);
            lblProtocol.TabIndex = 8;
            lblProtocol.Text = "Protocol";
            // 
            // cboProtocol
            // 
            cboProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboProtocol.Location = new System.Drawing.Point(76, 8);
            cboProtocol.Name = "cboProtocol";
            cboProtocol.Size = new System.Drawing.Size(140, 21);
            cboProtocol.TabIndex = 9;
            cboProtocol.SelectedIndexChanged += new System.EventHandler(cboProtocol_SelectedIndexChanged);
            // 
            // butShowProperties
            // 
            butShowProperties.Image = Properties.Resources.Reidar_2;
            butShowProperties.Location = new System.Drawing.Point(220, 9);
            butShowProperties.Name = "butShowProperties";
            butShowProperties.Size = new System.Drawing.Size(18, 19);
            butShowProperties.TabIndex = 10;
            butShowProperties.TextAlign = System.Drawing.ContentAlignment.TopLeft;
            butShowProperties.UseVisualStyleBackColor = true;
            butShowProperties.Click += new System.EventHandler(butShowProperties_Click);
            // 
            // lblConnection
            // 
            lblConnection.AutoEllipsis = true;
            lblConnection.Location = new System.Drawing.Point(255, 11);
            lblConnection.Name = "lblConnection";
            lblConnection.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            lblConnection.Size = new System.Drawing.Size(79, 16);
            lblConnection.TabIndex = 11;
            lblConnection.Text = "Connection";
            // 
            // cboConnection
            // 
            cboConnection.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
            cboConnection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboConnection.Enabled = false;
            cboConnection.Location = new System.Drawing.Point(340, 8);
            cboConnection.Name = "cboConnection";
            cboConnection.Size = new System.Drawing.Size(158, 21);
            cboConnection.TabIndex = 12;
            cboConnection.SelectedIndexChanged += new System.EventHandler(cboConnection_SelectedIndexChanged);
            cboConnection.EnabledChanged += new System.EventHandler(cboConnection_EnabledChanged);
            cboConnection.Resize += new System.EventHandler(cboConnection_Resize);
            // 
            // ComConnect
            // 
            Controls.Add(lblConnection);
            Controls.Add(cboConnection);
            Controls.Add(butShowProperties);
            Controls.Add(cboProtocol);
            Controls.Add(lblProtocol);
            Controls.Add(lblManufacturer);
            Controls.Add(cboManufacturer);
            Controls.Add(cboCalibrator);
            Controls.Add(cboPort);
            Controls.Add(lblCalibrator);
            Controls.Add(lblPort);
            Name = "ComConnect";
            Size = new System.Drawing.Size(508, 72);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.ComConnect_Paint);
            this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.ComConnect_MouseMove);
            ResumeLayout(false);
        }

        /// <summary>
        /// Raises SendReceiveError for position index of list, with the instrument and channel
        /// found there. Negative indexes become 0, so an error before anything has started reports
        /// the first item; an empty list or an out-of-range index reports no instrument. Handler
        /// exceptions are ignored.
        /// </summary>
        private void DoSendReceiveError(ArrayList list, int index)
        {
            if (SendReceiveError == null)
            {
                return;
            }
            if (index < 1)
            {
                index = 0;
            }
            if (list == null || list.Count < 1 || index >= list.Count)
            {
                try { SendReceiveError(this, null, index, 0, null); } catch { }
                return;
            }

            ValtaRa.Instrument instrument = null;
            int chnlId = 0;
            // A procedure reports its function's channel number, and an InstrumentIk reports the
            // channel of its BcpIk. Any other type reports no instrument and channel 0.
            if (list[index] is ValtaRa.CalnProcedure)
            {
                instrument = (ValtaRa.Instrument)(ValtaRa.CalnProcedure)list[index];
                chnlId = ((ValtaRa.CalnProcedure)list[index]).InstruFunction.ChannelNumber;
            }
            else if (list[index] is Conversion.InstrumentIk)
            {
                instrument = (ValtaRa.Instrument)(Conversion.InstrumentIk)list[index];
                chnlId = ((Conversion.InstrumentIk)list[index]).BcpIk.ChnlId;
            }
            try { SendReceiveError(this, instrument, index, chnlId, null); } catch { }
        }

        /// <summary>
        /// Uses the same index clamping and instrument lookup as DoSendReceiveError, but raises
        /// SendReceiveStart.
        /// </summary>
        private void DoSendReceiveStart(ArrayList list, int index)
        {
            if (SendReceiveStart == null)
            {
                return;
            }

            if (index < 1)
            {
                index = 0;
            }
            if (list == null || list.Count < 1 || index >= list.Count)
            {
                try { SendReceiveStart(this, null, index, 0, null); } catch { }
            }

            ValtaRa.Instrument instrument = null;
            int chnlId = 0;
            if (list[index] is ValtaRa.CalnProcedure)
            {
                instrument = (ValtaRa.Instrument)(ValtaRa.CalnProcedure)list[index];
                chnlId = ((ValtaRa.CalnProcedure)list[index]).InstruFunction.ChannelNumber;
            }
            else if (list[index] is Conversion.InstrumentIk)
            {
                instrument = (ValtaRa.Instrument)(Conversion.InstrumentIk)list[index];
                chnlId = ((Conversion.InstrumentIk)list[index]).BcpIk.ChnlId;
            }
            try { SendReceiveStart(this, instrument, index, chnlId, null); } catch { }
        }

        /// <summary>
        /// Uses the same lookup as DoSendReceiveError, but raises SendReceiveOK and passes the
        /// driver's BCPIK XML text through.
        /// </summary>
        private void DoSendReceiveOK(ArrayList list, int index, string bcpikXML)
        {
            if (SendReceiveOK == null)
            {
                return;
            }

            if (index < 1)
            {
                index = 0;
            }
            if (list == null || list.Count < 1 || index >= list.Count)
            {
                try { SendReceiveOK(this, null, index, 0, bcpikXML); } catch { }
            }

            ValtaRa.Instrument instrument = null;
            int chnlId = 0;
            if (list[index] is ValtaRa.CalnProcedure)
            {
                instrument = (ValtaRa.Instrument)(ValtaRa.CalnProcedure)list[index];
                chnlId = ((ValtaRa.CalnProcedure)list[index]).InstruFunction.ChannelNumber;
            }
            else if (list[index] is Conversion.InstrumentIk)
            {
                instrument = (ValtaRa.Instrument)(Conversion.InstrumentIk)list[index];
                chnlId = ((Conversion.InstrumentIk)list[index]).BcpIk.ChnlId;
            }

            try { SendReceiveOK(this, instrument, index, chnlId, bcpikXML); } catch { }
        }

        ////////////////////////////////
        // Event handlers
        ////////////////////////////////
        private void calibIntConnection1_ErrorEvent(object sender, IPC.CalibIntError error)
        {
            // An error without a related object is tied to the procedure in flight, or to the
            // first procedure when none has started yet.
            if (error.ErrorRelatedObject == null && _procedures != null)
            {
                if (_proceduresIndex > 0)
                {
                    error.ErrorRelatedObject = _procedures[_proceduresIndex - 1];
                }
                else
                {
                    error.ErrorRelatedObject = _procedures[0];
                }
            }
            // LastErrorMsg is updated for every error. User aborts are not shown in the error
            // form.
            LastErrorMsg = Helpers.CalibIntErrorMsg(error);
            if (error.ErrorId != IPC.ErrorId.USER_ABORTED)
            {
                RalvaRa.ErrorForm.Show(Helpers.CalibIntErrorMsg(error), error.ErrorRelatedObject);
            }

            // During a serial send the current item is reported as failed. Unless the error closes
            // the connection, the next procedure is started, or the connection is closed after the
            // last one. Example: 3 procedures failing on the second (_proceduresIndex 2) report
            // index 1, then index 2 starts with 0 remaining.
            if (_procedures != null)
            {
                this.DoSendReceiveError(_procedures, _proceduresIndex - 1);
                if (error.CloseConnection)
                {
                    return;
                }
                if (_proceduresIndex == _procedures.Count)
                {
                    CloseCalibintConnection();
                }
                else
                {
                    DoSendReceiveStart(_procedures, _proceduresIndex++);
                    _calibIntConnection1.SendInstrument(_procedures[_proceduresIndex - 1], _procedures.Count - _proceduresIndex);
                }
            }

            // During a serial receive the same advance happens over _instrumentList.
            if (_instrumentList != null)
            {
                this.DoSendReceiveError(_instrumentList, _instrumentIndex - 1);
                if (error.CloseConnection)
                {
                    return;
                }
                if (_instrumentIndex == _instrumentList.Count)
                {
                    CloseCalibintConnection();
                    return;
                }
                DoSendReceiveStart(_instrumentList, _instrumentIndex);
                Conversion.InstrumentIk ins = _instrumentList[_instrumentIndex++];
                _calibIntConnection1.GetDeviceData(ins.BcpIk, ins.HasResults);
            }
        }

        /// <summary>
        /// Serial overwrite prompt: with _overwriteAll set it answers yes without asking. Yes
        /// overwrites this instrument, and OK overwrites this and every later one. Any other answer
        /// leaves the flag as the driver passed it.
        /// </summary>
        private void calibIntConnection1_OverwriteConfirmation(object sender, ref bool OverwriteInstrument)
        {
            if (_overwriteAll)
            {
                OverwriteInstrument = true;
                return;
            }
            string caption = TalbedexLang.LangMan.GetDialogText("DataExist", "Data exists!");
            string message = TalbedexLang.LangMan.GetDialogText("InstrumentAlreadyExistsOverwrite", "Instrument already exists in the calibrator. Do you want to overwrite the data?");
            BxMessageBox box = new BxMessageBox(caption, message);
            DialogResult dr = box.ShowDialog(this.ParentForm);
            if (dr == DialogResult.Yes)
            {
                OverwriteInstrument = true;
                return;
            }
            if (dr == DialogResult.OK)
            {
                OverwriteInstrument = true;
                _overwriteAll = true;
            }
        }

        /// <summary>
        /// Clears both cursors, re-enables the controls and forwards the event to the host.
        /// </summary>
        internal void calibIntConnection1_ConnectionClosed(object sender)
        {
            _instrumentList = null;
            _procedures = null;
            _proceduresIndex = 0;
            ComConnectControlsEnabled(true);
            if (ConnectionClosed != null)
            {
                ConnectionClosed(this);
            }
        }

        // some kind of error situation where connection can't be made, but combos should be enabled anyway
        internal void EnableCombos()
        {
            // The protocol combo is always enabled. The calibrator combo is enabled when it has
            // entries, except for the handheld and file protocols. The manufacturer combo is
            // enabled only for USB and serial, and the connection combo and properties button only
            // for the web service.
            cboProtocol.Enabled = true;
            lblProtocol.Enabled = true;
            if (IsActiveSyncDevice() | IsSendToFile())
            {
                lblCalibrator.Enabled = false;
                cboCalibrator.Enabled = false;
                lblManufacturer.Enabled = false;
                cboManufacturer.Enabled = false;
            }
            else if (IsFcintf())
            {
                lblCalibrator.Enabled = cboCalibrator.Items.Count > 0;
                cboCalibrator.Enabled = cboCalibrator.Items.Count > 0;
                lblManufacturer.Enabled = false;
                cboManufacturer.Enabled = false;
            }
            else if (IsWebService())
            {
                lblCalibrator.Enabled = cboCalibrator.Items.Count > 0;
                cboCalibrator.Enabled = cboCalibrator.Items.Count > 0;
                lblManufacturer.Enabled = false;
                cboManufacturer.Enabled = false;
                cboConnection.Enabled = cboConnection.Items.Count > 0;
                butShowProperties.Enabled = true;
            }
            else
            {
                lblCalibrator.Enabled = cboCalibrator.Items.Count > 0;
                cboCalibrator.Enabled = cboCalibrator.Items.Count > 0;
                lblManufacturer.Enabled = true;
                cboManufacturer.Enabled = true;
            }
            SetPortEnabledBasedOnProtocol();
        }

        /// <summary>
        /// Serial send confirmation: a refused overwrite that the driver flags
        /// IsOverWritableMemError counts as a failure, and everything else counts as success with
        /// the BCPIK XML. Then the next procedure starts or, after the last, the connection closes.
        /// </summary>
        private void calibIntConnection1_InstrumentConfirmation(object sender, Conversion.InstrSendConfirmation confirmation, string bcpikXML)
        {
            if (_procedures != null)
            {
                if (!confirmation.OverWrite && confirmation.IsOverWritableMemError)
                {
                    DoSendReceiveError(_procedures, _proceduresIndex - 1);
                }
                else
                {
                    DoSendReceiveOK(_procedures, _proceduresIndex - 1, bcpikXML);
                }

                if (_proceduresIndex == _procedures.Count)
                {
                    CloseCalibintConnection();
                }
                else
                {
                    DoSendReceiveStart(_procedures, _proceduresIndex++);
                    // The second argument is the number of procedures still to send after this
                    // one. Example: with 3 procedures, starting the first makes _proceduresIndex 1
                    // and passes 2.
                    _calibIntConnection1.SendInstrument(_procedures[_proceduresIndex - 1], _procedures.Count - _proceduresIndex);
                }
            }
        }

        /// <summary>
        /// Forwards the device's instrument directory to InstrumentListEvent.
        /// </summary>
        private void calibIntConnection1_DirectoryList(object sender, Conversion.InstrumentIkCollection list)
        {
            if (InstrumentListEvent != null)
            {
                InstrumentListEvent(this, list);
            }
        }

        /// <summary>
        /// Hands each received result to the host. A handler exception counts as a failure for that
        /// instrument and is shown unless its inner exception reads CANCEL. Either way the next
        /// instrument is requested, or the connection closes after the last.
        /// </summary>
        private void calibIntConnection1_ResultData(object sender, ValtaRa.EventResult Result, Conversion.BCPIK ik)
        {
            bool success = true;
            try
            {
                if (ReceiveInstrumentEvent != null)
                {
                    ReceiveInstrumentEvent(this, Result, ik);
                }
            }
            catch (Exception ex)
            {
                LastErrorMsg = ex.Message;
                if (ex.InnerException != null)
                {
                    if (ex.InnerException.Message != "CANCEL")
                    {
                        RalvaRa.ErrorForm.Show(Result, ex);
                    }
                }
                else
                {
                    RalvaRa.ErrorForm.Show(Result, ex);
                }
                DoSendReceiveError(_instrumentList, _instrumentIndex - 1);
                success = false;
            }
            if (success)
            {
                DoSendReceiveOK(_instrumentList, _instrumentIndex - 1, null);
            }
            if (_instrumentIndex == _instrumentList.Count)
            {
                CloseCalibintConnection();
                return;
            }
            DoSendReceiveStart(_instrumentList, _instrumentIndex);
            Conversion.InstrumentIk ins = _instrumentList[_instrumentIndex++];
            _calibIntConnection1.GetDeviceData(ins.BcpIk, ins.HasResults);
        }

        /// <summary>
        /// Runs after the serial driver identifies the calibrator. The host is told first; then the
        /// calibrator is checked for being inactive, overdue, blacklisted and not recommended, and
        /// each check can close the connection. If nothing refused, a send starts its first
        /// procedure; otherwise, outside detection, the instrument list is requested.
        /// </summary>
        private void calibIntConnection1_CalibratorInfoData(object sender, ValtaRa.Calibrator calibrator, Conversion.CalibratorInfoDef info)
        {
            // proceed starts false when the driver is not connected, so nothing is started in that
            // case.
            bool proceed = _calibIntConnection1.Connected;
            if (CalibratorInfoEvent != null)
            {
                CalibratorInfoEvent(this, calibrator, info);
            }
            if (calibrator != null && _calibratorServices != null)
            {
                if (!_calibratorServices.IsCalibratorActive(calibrator))
                {
                    string message = TalbedexLang.LangMan.GetDialogText("CalibratorNotActive", "The connected Calibrator (or some of its modules) is not active, do you still want to use it?");
                    if (MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
                    {
                        CloseCalibintConnection();
                        proceed = false;
                    }
                }
                if (WarnIfCalibratorOverDue && _calibratorServices.IsCalibratorOverdue(DateTime.Now, calibrator.Manufacturer, calibrator.Model, calibrator.SerialNbr))
                {
                    string caption = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
                    string message = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningMessage", "Warning, the calibration for the selected calibrator is overdue.");
                    if (MessageBox.Show(this, message, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) == DialogResult.Cancel)
                    {
                        CloseCalibintConnection();
                        proceed = false;
                    }
                }
                if (ValleRo.Helpers.checkIfDisabledSerial(ValleRo.Helpers.SerialType.Calibrator.ToString(), calibrator.Model.ToString(), calibrator.SerialNbr.ToString()))
                {
                    MessageBox.Show(this, TalbedexLang.LangMan.GetDialogText("disabled_calibratorserial", "This Calibrator (serial number %1) is Blacklisted and not allowed to be used with Vellelia® ELVILIX. Contact Vellelia Helpdesk (support@helpdesk.example) for more information.", calibrator.SerialNbr.ToString()), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    CloseCalibintConnection();
                    proceed = false;
                }
                // Only the first procedure that does not recommend this calibrator triggers the
                // question.
                if (_procedures != null)
                {
                    foreach (ValtaRa.CalnProcedure proc in _procedures)
                    {
                        if (proc != null && !_calibratorServices.IsCalibratorRecommended(calibrator, proc.DbCode))
                        {
                            string message = TalbedexLang.LangMan.GetDialogText("CalibratorNotRecommended", "The connected Calibrator is not selected as 'Calibrator To Use' in all the procedures, do you still want to use it?");
                            if (MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
                            {
                                CloseCalibintConnection();
                                proceed = false;
                            }
                            break;
                        }
                    }
                }
            }
            if (proceed)
            {
                if (_procedures != null)
                {
                    // An empty procedure list closes the connection right away.
                    if (_proceduresIndex == _procedures.Count)
                    {
                        CloseCalibintConnection();
                        return;
                    }
                    DoSendReceiveStart(_procedures, _proceduresIndex++);
                    _calibIntConnection1.SendInstrument(_procedures[_proceduresIndex - 1], _procedures.Count - _proceduresIndex);
                    return;
                }
                // Without a send in progress and outside detection, the handler moves on to
                // reading the device's instrument directory.
                if (!_calibIntConnection1.DetectionInProgress)
                {
                    _calibIntConnection1.GetInstrumentList();
                }
            }
        }

        /// <summary>
        /// Checks a common-interface or web-service calibrator before a transfer. Each refusal
        /// shows why, cancels through _commonInterface.CancelSendReceive and returns false, and a
        /// null calibrator passes. The order is: web-service versions, BMOBILE bypass, firmware,
        /// mobile-security support and enablement, then the service checks for active, overdue,
        /// blacklisted and recommended.
        /// </summary>
        private bool ProcessCalibratorInfoData(TeldaBex.CalibratorEx calibrator, ArrayList list)
        {
            if (calibrator != null)
            {
                if (IsWebService())
                {
                    // An empty requirement disables each version check; otherwise the client's
                    // version must appear in the list.
                    if (!string.IsNullOrEmpty(RequiredCwsiDtoVersions) && !Helpers.DoesVersionNumberExistsInList(_clientInfo.Dto, RequiredCwsiDtoVersions))
                    {
                        string message = TalbedexLang.LangMan.GetDialogText("RequiredCwsiDtoVersions", "You are not allowed to communicate with the connected device. The allowed CWSI DTO versions are: %1", RequiredCwsiDtoVersions);
                        MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        _commonInterface.CancelSendReceive();
                        return false;
                    }
                    if (!string.IsNullOrEmpty(RequiredCwsiApiVersions) && !Helpers.DoesVersionNumberExistsInList(_clientInfo.Api, RequiredCwsiApiVersions))
                    {
                        string message = TalbedexLang.LangMan.GetDialogText("RequiredCwsiApiVersions", "You are not allowed to communicate with the connected device. The allowed CWSI API versions are: %1", RequiredCwsiApiVersions);
                        MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        _commonInterface.CancelSendReceive();
                        return false;
                    }
                }
                // Both BMOBILE model names pass without the remaining checks, and
                // CalibratorInfoEventCI is not raised for them.
                if (calibrator.Model == BMOBILE || calibrator.Model == "bMobile 2")
                {
                    return true;
                }
                CalibratorInfoEventCI?.Invoke(this, calibrator);
                // The firmware requirement applies only when the selected calibrator text matches
                // IsMC6.
                if (IsMC6() && !string.IsNullOrEmpty(RequiredFirmwareVersions) && !Helpers.DoesVersionNumberExistsInList(calibrator.EmbdSoftVersion, RequiredFirmwareVersions))
                {
                    string message = TalbedexLang.LangMan.GetDialogText("RequiredFirmwareVersions", "You are not allowed to communicate with the connected calibrator. The required firmware versions are: %1", RequiredFirmwareVersions);
                    MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    _commonInterface.CancelSendReceive();
                    return false;
                }
                // Refuses devices reporting no mobile-security support whenever
                // DisableCommunicationForNotSupportingMobileSecurity is set, whatever
                // RequireMobileSecurity says.
                if (DisableCommunicationForNotSupportingMobileSecurity && !calibrator.MobileSecuritySupported)
                {
                    string message = TalbedexLang.LangMan.GetDialogText("NotAllowedToCommunicate", "You are not allowed to communicate with the connected device. Mobile Security is not supported in the connected device.");
                    MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    _commonInterface.CancelSendReceive();
                    return false;
                }
                if (calibrator.MobileSecuritySupported && RequireMobileSecurity && !calibrator.MobileSecurityEnabled)
                {
                    string message = TalbedexLang.LangMan.GetDialogText("RequireMobileSecurity", "You are not allowed to communicate with the connected calibrator. Mobile Security option must be installed!");
                    MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    _commonInterface.CancelSendReceive();
                    return false;
                }
                if (_calibratorServices != null)
                {
                    if (!_calibratorServices.IsCalibratorActive(calibrator))
                    {
                        string message = TalbedexLang.LangMan.GetDialogText("CalibratorNotActive", "The connected Calibrator (or some of its modules) is not active, do you still want to use it?");
                        if (MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
                        {
                            _commonInterface.CancelSendReceive();
                            return false;
                        }
                    }
                    if (WarnIfCalibratorOverDue && _calibratorServices.IsCalibratorOverdue(DateTime.Now, calibrator.Manufacturer, calibrator.Model, calibrator.SerialNbr))
                    {
                        string caption = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
                        string message = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningMessage", "Warning, the calibration for the selected calibrator is overdue.");
                        if (MessageBox.Show(this, message, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) == DialogResult.Cancel)
                        {
                            _commonInterface.CancelSendReceive();
                            return false;
                        }
                    }
                    if (ValleRo.Helpers.checkIfDisabledSerial(ValleRo.Helpers.SerialType.Calibrator.ToString(), calibrator.Model.ToString(), calibrator.SerialNbr.ToString()))
                    {
                        MessageBox.Show(this, TalbedexLang.LangMan.GetDialogText("disabled_calibratorserial", "This Calibrator (serial number %1) is Blacklisted and not allowed to be used with Vellelia® ELVILIX. Contact Vellelia Helpdesk (support@helpdesk.example) for more information.", calibrator.SerialNbr.ToString()), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        _commonInterface.CancelSendReceive();
                        return false;
                    }
                    // Yes to the not-recommended question accepts the calibrator for all
                    // procedures and stops the loop; No refuses it.
                    if (list != null)
                    {
                        foreach (object it in list)
                        {
                            if (it is ValtaRa.CalnProcedure)
                            {
                                ValtaRa.CalnProcedure proc = (ValtaRa.CalnProcedure)it;
                                if (proc != null && !_calibratorServices.IsCalibratorRecommended(calibrator, proc.DbCode))
                                {
                                    string message = TalbedexLang.LangMan.GetDialogText("CalibratorNotRecommended", "The connected Calibrator is not selected as 'Calibrator To Use' in all the procedures, do you still want to use it?");
                                    if (MessageBox.Show(this, message, "ELVILIX", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.No)
                                    {
                                        break;
                                    }
                                    _commonInterface.CancelSendReceive();
                                    return false;
                                }
                            }
                        }
                    }
                }
            }
            // Reaching the end, including with a null calibrator, means the transfer may go on.
            return true;
        }

        /// <summary>
        /// Empties the calibrator combo and raises cboCalibratorIndexChanged for the host.
        /// </summary>
        private void ClearCboCalibrator()
        {
            cboCalibrator.Items.Clear();
            if (cboCalibratorIndexChanged != null)
                cboCalibratorIndexChanged();
        }

        /// <summary>
        /// Event handlers return void, so this wraps the awaitable method that
        /// cboProtocol_SelectedIndexChanged also calls.
        /// </summary>
        private async void SelectionChangeCommitted(object sender, System.EventArgs e)
        {
            await DoSelectionChangeCommitted(sender, e);
        }

        /// <summary>
        /// Rebuilds the manufacturer and calibrator combos for the current protocol, keeping the
        /// user's choice where it survives. It then enables non-empty combos, raises
        /// SelectionChanged, saves the texts unless initializing, and re-applies the selection
        /// through PortCalibratorChanged.
        /// </summary>
        private async Task DoSelectionChangeCommitted(object sender, System.EventArgs e)
        {
            if (IsCommonInterfaceDevice() | IsFcintf())
            {
                // The previous selection is captured before the list is rebuilt and reapplied
                // afterwards.
                object selected = cboCalibrator.SelectedItem;
                if (!IsFcintf())
                {
                    cboManufacturer.Items.Clear();
                    cboManufacturer.Items.Add(_mnfctrVellelia);
                    cboManufacturer.SelectedIndex = 0;
                }
                else
                {
                    cboManufacturer.Items.Clear();
                    cboManufacturer.Enabled = false;
                }
                // While the constructor runs, the device list is not queried.
                if (!_initializing)
                {
                    ClearCboCalibrator();
                    cboCalibrator.Items.AddRange(await GetAvailableCommonInterfaceDevices());
                    if (cboCalibrator.Items.Count > 0)
                    {
                        cboCalibrator.SelectedItem = selected;
                    }
                    _commonInterface.SelectedDevice = (DordaLixInterface.CalibratorListItem)cboCalibrator.SelectedItem;
                }
            }
            else if (IsActiveSyncDevice())
            {
                object selected = cboCalibrator.SelectedItem;
                cboManufacturer.Items.Clear();
                ClearCboCalibrator();
                cboManufacturer.Enabled = false;
                cboCalibrator.Enabled = false;
                if (!_initializing)
                {
                    cboCalibrator.Items.AddRange(await GetAvailableCommonInterfaceDevices());
                    if (cboCalibrator.Items.Count > 0)
                    {
                        cboCalibrator.SelectedItem = selected;
                    }
                    _commonInterface.SelectedDevice = (DordaLixInterface.CalibratorListItem)cboCalibrator.SelectedItem;
                }
            }
            else if (IsSendToFile())
            {
                cboManufacturer.Enabled = false;
                cboCalibrator.Enabled = false;
            }
            else if (IsWebService())
            {
                // For the web service only the calibrator reselection is done; the list itself is
                // refreshed by cboConnection_SelectedIndexChanged. Without a connection the
                // calibrator list is cleared.
                if (!_initializing)
                {
                    if (cboConnection.SelectedItem != null && cboConnection.SelectedIndex > -1)
                    {
                        object selected = cboCalibrator.SelectedItem;
                        if (selected is TeldaBex.CWSICalibratorListItem)
                        {
                            if (cboCalibrator.Items.Count > 0)
                            {
                                cboCalibrator.SelectedItem = selected;
                            }
                            _cwsiInterface.SelectedDevice = (TeldaBex.CWSICalibratorListItem)cboCalibrator.SelectedItem;
                        }
                    }
                    else
                    {
                        cboCalibrator.Items.Clear();
                    }
                }
            }
            else
            {
                // Serial: manufacturers are rebuilt as ALL plus the supported list and reselected
                // by the previous text. Calibrators are then rebuilt for that manufacturer, with
                // AUTO DETECT when applicable, reselecting the previous calibrator text or else
                // the first entry.
                cboCalibrator.Enabled = false;
                string manufacturer = cboManufacturer.Text;
                cboManufacturer.Items.Clear();
                cboManufacturer.Items.Add(TalbedexLang.LangMan.GetuniversalText("ALL", "ALL"));
                cboManufacturer.Items.AddRange(_calibratorList.GetManufacturerList());
                cboManufacturer.SelectedIndex = 0;
                for (int i = 0; i < cboManufacturer.Items.Count; i++)
                {
                    if ((string)cboManufacturer.Items[i] == manufacturer)
                    {
                        cboManufacturer.SelectedIndex = i;
                    }
                }
                string calibrator = cboCalibrator.Text;
                ClearCboCalibrator();
                if (cboManufacturer.SelectedIndex == 0 || cboManufacturer.Text == _mnfctrVellelia.ToString())
                    cboCalibrator.Items.Add(TalbedexLang.LangMan.GetuniversalText("AUTODETECT", "AUTO DETECT"));
                cboCalibrator.Items.AddRange(_calibratorList.GetCalibratorNamesByManufacturer(cboManufacturer.Text));
                if (cboCalibrator.Items.Count >= 1)
                {
                    cboCalibrator.SelectedIndex = 0;
                    for (int i = 0; i < cboCalibrator.Items.Count; i++)
                    {
                        if (calibrator == cboCalibrator.Items[i].ToString())
                        {
                            cboCalibrator.SelectedIndex = i;
                        }
                    }
                }
            }

            cboManufacturer.Enabled = cboManufacturer.Items.Count >= 1;
            cboCalibrator.Enabled = cboCalibrator.Items.Count >= 1;
            SetPortEnabledBasedOnProtocol();
            if (SelectionChanged != null)
            {
                SelectionChanged(this, cboPort.Text, cboCalibrator.Text, cboManufacturer.Text);
            }
            // Saved only after construction, so the constructor's own selections do not overwrite
            // the stored settings.
            if (!_initializing)
            {
                CommunicationSettings commSettings = CommunicationSettings.Read();
                commSettings.Protocol = cboProtocol.Text;
                commSettings.CommunicationPort = cboPort.Text;
                commSettings.Calibrator = cboCalibrator.Text;
                commSettings.Manufacturer = cboManufacturer.Text;
                commSettings.WriteSettings();
            }
            // Called with the current texts, so the combos are rebuilt and reselected once more in
            // the protocol's layout.
            PortCalibratorChanged(cboPort.Text, cboCalibrator.Text, cboManufacturer.Text);
        }

        /// <summary>
        /// Rebuilds the lists for the protocol and reselects the given port, manufacturer and
        /// calibrator texts, the last matching entry winning. The commit handlers are removed at
        /// the start and added back at the end, so exactly one subscription per combo remains.
        /// </summary>
        private void PortCalibratorChanged(string port, string calib, string manufacturer)
        {
            cboPort.SelectionChangeCommitted -= new System.EventHandler(SelectionChangeCommitted);
            cboCalibrator.SelectionChangeCommitted -= new System.EventHandler(SelectionChangeCommitted);
            cboManufacturer.SelectionChangeCommitted -= new System.EventHandler(SelectionChangeCommitted);
            // USB gets the fixed manufacturer only; field interface and handheld get no
            // manufacturer; file clears both lists; serial gets ALL plus the manufacturers, with
            // AUTO DETECT when ALL or the fixed manufacturer is chosen. The web service keeps its
            // lists.
            if (IsCommonInterfaceDevice())
            {
                cboManufacturer.Items.Clear();
                cboManufacturer.Items.Add(_mnfctrVellelia);
            }
            else if (IsFcintf() || IsActiveSyncDevice())
            {
                cboManufacturer.Items.Clear();
            }
            else if (IsSendToFile())
            {
                cboManufacturer.Items.Clear();
                ClearCboCalibrator();
            }
            else if (!IsWebService())
            {
                cboManufacturer.Items.Clear();
                cboManufacturer.Items.Add(TalbedexLang.LangMan.GetuniversalText("ALL", "ALL"));
                cboManufacturer.Items.AddRange(_calibratorList.GetManufacturerList());
                ClearCboCalibrator();
                if (TalbedexLang.LangMan.GetuniversalText("ALL", "ALL") == manufacturer || _mnfctrVellelia.ToString() == manufacturer)
                    cboCalibrator.Items.Add(TalbedexLang.LangMan.GetuniversalText("AUTODETECT", "AUTO DETECT"));
                cboCalibrator.Items.AddRange(_calibratorList.GetCalibratorNamesByManufacturer(manufacturer));
            }
            for (int i = 0; i < cboPort.Items.Count; i++)
            {
                if (cboPort.Items[i].ToString() == port)
                {
                    cboPort.SelectedIndex = i;
                }
            }
            for (int i = 0; i < cboManufacturer.Items.Count; i++)
            {
                if (cboManufacturer.Items[i].ToString() == manufacturer)
                {
                    cboManufacturer.SelectedIndex = i;
                }
            }
            for (int i = 0; i < cboCalibrator.Items.Count; i++)
            {
                if (cboCalibrator.Items[i].ToString() == calib)
                {
                    cboCalibrator.SelectedIndex = i;
                }
            }
            cboManufacturer.Enabled = cboManufacturer.Items.Count >= 1;
            cboCalibrator.Enabled = cboCalibrator.Items.Count >= 1;
            SetPortEnabledBasedOnProtocol();
            cboPort.SelectionChangeCommitted += new System.EventHandler(SelectionChangeCommitted);
            cboCalibrator.SelectionChangeCommitted += new System.EventHandler(SelectionChangeCommitted);
            cboManufacturer.SelectionChangeCommitted += new System.EventHandler(SelectionChangeCommitted);
        }

        /// <summary>
        /// Set after a failed authentication, so the next handling of the same connection asks for
        /// the secret again; it is cleared once calibrators load.
        /// </summary>
        private bool _retrysecret = false;
        /// <summary>
        /// Keeps MouseMove from reopening the tooltip while the pointer stays over the disabled
        /// connection combo.
        /// </summary>
        private bool _connectionComboToolTipisShown = false;
        /// <summary>
        /// True while the red marker frames the connection combo for the no-clients message; Paint
        /// and Resize then keep it matched to the combo.
        /// </summary>
        private bool _cboConnectionToolTipSet = false;

        /// <summary>
        /// Reconfigures the control for the newly chosen protocol. It raises ProtocolChanged, sets
        /// up the port, rebuilds the device lists and, for the web service, loads the server's
        /// client list into the connection combo. The wait cursor is reset in finally.
        /// </summary>
        private async void cboProtocol_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;

                if (ProtocolChanged != null)
                {
                    ProtocolChanged(this, cboProtocol.SelectedItem);
                }
                SetPortEnabledBasedOnProtocol();
                // Protocols without a port clear its selection. Port protocols restore the last
                // user choice, or the first port when none is selected.
                if (IsCommonInterfaceDevice() || IsActiveSyncDevice() || IsSendToFile() || IsWebService())
                {
                    cboPort.SelectedItem = null;
                }
                else
                {
                    if (cboPort.SelectedItem == null && cboPort.Items.Count > 0)
                    {
                        if (_selectedComPort != null)
                        {
                            cboPort.SelectedItem = _selectedComPort;
                        }
                        else
                        {
                            cboPort.SelectedItem = cboPort.Items[0];
                        }
                    }
                }
                if (IsFcintf())
                {
                    cboManufacturer.Enabled = false;
                }

                // During construction the serial protocol skips the rebuild; its lists are filled
                // when PopulateCalibratorList runs.
                if (!IsCalibint() || !_initializing)
                {
                    await DoSelectionChangeCommitted(sender, e);
                }

                // USB and handheld select the first device when none is selected.
                if (IsCommonInterfaceDevice() | IsActiveSyncDevice())
                {
                    if (cboCalibrator.Items.Count > 0 && cboCalibrator.SelectedItem == null)
                    {
                        cboCalibrator.SelectedItem = cboCalibrator.Items[0];
                        _commonInterface.SelectedDevice = (DordaLixInterface.CalibratorListItem)this.cboCalibrator.SelectedItem;
                    }
                }

                // Web service: the client list is requested from the server. A valid response with
                // clients fills and enables the connection combo; a null list marks the combo with
                // the red marker and a tooltip naming the server; a failed or cancelled request
                // marks the properties button instead.
                if (IsWebService())
                {
                    ServiceConnectionSettings scs = null;
                    try
                    {
                        cboConnection.Visible = true;
                        lblConnection.Visible = true;
                        cboManufacturer.Visible = false;
                        butShowProperties.Enabled = true;
                        cboCalibrator.Enabled = false;
                        ClearCboCalibrator();
                        tooltipConnection.SetToolTip(cboConnection, "");

                        scs = ServiceConnectionSettings.Read();
                        var response = await _cwsiInterface.GetServerClientListAsync();

                        if (response.Status.Code == Vellelia.CWSI.Domain.ClientApi.Interfaces.ResponseStatusCode.OK)
                        {
                            var clientList = response.DtoResult;
                            // The connection list is replaced only after the server answered OK;
                            // on failure the previous entries stay.
                            cboConnection.Items.Clear();
                            if (clientList != null)
                            {
                                foreach (Vellelia.CWSI.Domain.CommonApi.Entities.Client c in clientList.Clients)
                                {
                                    cboConnection.Items.Add(new ClientListItem(c));
                                }
                                cboConnection.Enabled = true;
                                DisposeRectangle();
                                tooltipCwsiSettings.SetToolTip(cboConnection, "");
                                _cboConnectionToolTipSet = false;
                            }
                            else
                            {
                                cboConnection.Enabled = false;
                                string message = TalbedexLang.LangMan.GetDialogText("CWSI_no_client_found_message", "No available CWSI clients are found on server '%1'. Please check that your CWSI client is connected to the server.", scs.Server);
                                DrawRectangle(cboConnection.Location.X, cboConnection.Location.Y, cboConnection.Width, cboConnection.Height);
                                tooltipCwsiSettings.SetToolTip(cboConnection, message);
                                _cboConnectionToolTipSet = true;
                            }
                            // The host is told about the selection after the connection list
                            // changes, on the UI thread.
                            if (SelectionChanged != null) this.Invoke(SelectionChanged, this, cboPort.Text, cboCalibrator.Text, cboManufacturer.Text);
                            tooltipCwsiSettings.SetToolTip(butShowProperties, "");
                        }
                        else
                        {
                            try
                            {
                                string message = TalbedexLang.LangMan.GetDialogText("CWSI_connection_error_message", "The connection attempt was canceled. The CWSI server is not reachable.");
                                DrawRectangle(butShowProperties.Location.X, butShowProperties.Location.Y, butShowProperties.Width, butShowProperties.Height);
                                tooltipCwsiSettings.SetToolTip(butShowProperties, message);
                                tooltipCwsiSettings.SetToolTip(cboConnection, "");
                                _cboConnectionToolTipSet = false;
                            }
                            catch (ObjectDisposedException) { }
                        }
                    }
                    catch (TaskCanceledException)
                    {
                        try
                        {
                            cboConnection.Enabled = false;
                            string message = TalbedexLang.LangMan.GetDialogText("CWSI_connection_error_message", "The connection attempt was canceled. The CWSI server is not reachable.");
                            DrawRectangle(butShowProperties.Location.X, butShowProperties.Location.Y, butShowProperties.Width, butShowProperties.Height);
                            tooltipCwsiSettings.SetToolTip(butShowProperties, message);
                            tooltipCwsiSettings.SetToolTip(cboConnection, "");
                            _cboConnectionToolTipSet = false;
                        }
                        catch (ObjectDisposedException) { }
                    }
                    catch(Exception ex)
                    {
                        // Any other failure only disables the connection combo.
                        cboConnection.Enabled = false;
                    }
                }
                // Visibility follows the final protocol: for the web service the connection combo
                // takes the place of the manufacturer combo.
                cboConnection.Visible = IsWebService();
                lblConnection.Visible = IsWebService();
                cboManufacturer.Visible = !IsWebService();
                butShowProperties.Enabled = IsWebService();
                if (butShowProperties.Enabled == false)
                {
                    DisposeRectangle();
                    tooltipCwsiSettings.SetToolTip(butShowProperties, "");
                    tooltipCwsiSettings.SetToolTip(cboConnection, "");
                }
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Graphics used for the red marker currently drawn, or null when none is shown.
        /// </summary>
        private Graphics _graphics = null;
        /// <summary>
        /// Red 4-pixel pen for the marker rectangle, disposed in Dispose.
        /// </summary>
        private Pen pen = new Pen(Color.Red, 4f);

        /// <summary>
        /// Keeps the field-interface port number and the remembered port in step with the
        /// selection. Example: "COM12:" gives Substring(3, 2) = "12", which is port 12.
        /// _commonInterface is still null when the constructor selects the saved port, hence the
        /// null check.
        /// </summary>
        private void cboPort_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (cboPort.SelectedItem != null)
            {
                string port = (string)cboPort.SelectedItem;
                byte portNumber = Conversions.ToByte(port.Substring(3, port.Length - 4));
                if (_commonInterface != null)
                {
                    _commonInterface.FcintfComPort = portNumber;
                }
                _selectedComPort = (string)cboPort.SelectedItem;
            }
        }

        /// <summary>
        /// Opens the service settings dialog. On OK it replaces the web-service client with one
        /// built from the newly saved settings, clears the lists, reloads the client list and
        /// reruns the protocol handler to rebuild the view. The cursor is reset in finally.
        /// </summary>
        private async void butShowProperties_Click(object sender, EventArgs e)
        {
            try
            {
                frmServiceConnectionSettings frmCwsiSettings = new frmServiceConnectionSettings();
                if (frmCwsiSettings.ShowDialog() == DialogResult.OK)
                {
                    this.Cursor = Cursors.WaitCursor;
                    if (_cwsiInterface != null)
                    {
                        // The old client is disposed before the replacement is created;
                        // InitPPCDriver notices the new object and rebuilds its cached driver.
                        _cwsiInterface.Dispose();
                    }

                    ServiceConnectionSettings savedServiceConnectionSettings = ServiceConnectionSettings.Read();
                    _cwsiInterface = new TeldaBex.CWSI(new CWSIClientConfiguration(savedServiceConnectionSettings, _instrumentServices.GetCurrentUser().UserID), _instrumentServices, this, _options, _database);
                    _cwsiInterface.TimeoutInSeconds = savedServiceConnectionSettings.Timeout;

                    cboCalibrator.Items.Clear();
                    cboConnection.Items.Clear();
                    cboConnection.Enabled = false;
                    cboCalibrator.Enabled = false;
                    
                    try
                    {
                        var response = await _cwsiInterface.GetServerClientListAsync();

                        if (response.Status.Code == Vellelia.CWSI.Domain.ClientApi.Interfaces.ResponseStatusCode.OK)
                        {
                            var clientList = response.DtoResult;
                            if (clientList != null)
                            {
                                foreach (Vellelia.CWSI.Domain.CommonApi.Entities.Client c in clientList.Clients)
                                {
                                    cboConnection.Items.Add(new ClientListItem(c));
                                }
                                cboConnection.Enabled = true;
                            }
                            if (cboCalibrator.Items.Count > 0 && cboCalibrator.SelectedItem == null)
                            {
                                cboCalibrator.SelectedItem = cboCalibrator.Items[0];
                                _cwsiInterface.SelectedDevice = (TeldaBex.CWSICalibratorListItem)this.cboCalibrator.SelectedItem;
                            }
                            // The handler is async void, so this call is not awaited and the rest
                            // of this method goes on at once.
                            cboProtocol_SelectedIndexChanged(sender, e);
                            tooltipCwsiSettings.SetToolTip(butShowProperties, "");

                            DisposeRectangle();
                        }
                        else
                        {
                            try
                            {
                                string message = TalbedexLang.LangMan.GetDialogText("CWSI_connection_error_message", "The connection attempt was canceled. The CWSI server is not reachable.");
                                DrawRectangle(butShowProperties.Location.X, butShowProperties.Location.Y, butShowProperties.Width, butShowProperties.Height);
                                tooltipCwsiSettings.SetToolTip(butShowProperties, message);
                                tooltipCwsiSettings.SetToolTip(cboConnection, "");
                                _cboConnectionToolTipSet = false;
                            }
                            catch (ObjectDisposedException) { }
                        }
                    }
                    catch (TaskCanceledException)
                    {
                        try
                        {
                            string message = TalbedexLang.LangMan.GetDialogText("CWSI_connection_error_message", "The connection attempt was canceled. The CWSI server is not reachable.");
                            DrawRectangle(butShowProperties.Location.X, butShowProperties.Location.Y, butShowProperties.Width, butShowProperties.Height);
                            tooltipCwsiSettings.SetToolTip(butShowProperties, message);
                            tooltipCwsiSettings.SetToolTip(cboConnection, "");
                            _cboConnectionToolTipSet = false;
                        }
                        catch (ObjectDisposedException) { }
                    }
                    catch (Exception ex)
                    {
                        cboConnection.Enabled = false;
                    }
                }
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Handles choosing a client: asks for its secret when one is required, reads its client
        /// info, warns on a protocol version mismatch, then loads its calibrators into the
        /// calibrator combo and selects the first.
        /// </summary>
        private async void cboConnection_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (cboConnection.SelectedItem != null)
            {
                frmEnterSecret frmEnterSecret = new frmEnterSecret();
                if (((ClientListItem)cboConnection.SelectedItem).Client.IsSecretRequired.HasValue && ((ClientListItem)cboConnection.SelectedItem).Client.IsSecretRequired.Value == true)
                {
                    // The secret is asked for on the first choice, for a different client, or
                    // after a failed attempt. Cancelling the dialog leaves the calibrator list as
                    // it was.
                    if (_selectedClient == null || _selectedClient != (ClientListItem)cboConnection.SelectedItem || _retrysecret == true)
                    {
                        if (frmEnterSecret.ShowDialog() == DialogResult.OK)
                        {
                            _selectedClientSecret = frmEnterSecret.Secret;
                            _selectedClient = (ClientListItem)cboConnection.SelectedItem;
                        }
                        else
                        {
                            return;
                        }
                    }
                    _cwsiInterface.Secret = _selectedClientSecret;
                }

                // The secret is passed even when the client needs none; it is then whatever was
                // entered last, or null.
                _clientInfo = await _cwsiInterface.GetClientInfo(CwsiDestinationId, _selectedClientSecret);
                // Without client info the calibrator list is emptied and the handler stops.
                if (_clientInfo == null)
                {
                    cboCalibrator.Items.Clear();
                    return;
                }

                // A version mismatch only warns; loading continues.
                if (!Helpers.ClientCwsiDtoVersionSameThatElvilix(_cwsiInterface.GetCWSIClientConfiguration().ClientApiVersion, _clientInfo.Dto) ||
                    !Helpers.ClientCwsiApiVersionSameThatElvilix(Helpers.GetElvilixCwsiApiVersion(), _clientInfo.Api))
                {
                    string caption = TalbedexLang.LangMan.GetuniversalText("invalid_version_caption", "Invalid Version");
                    string message = TalbedexLang.LangMan.GetDialogText("invalid_cwsi_version", "The CWSI communication protocol used by the connected devices is not of the same version as in ELVILIX and all data may not be transferred. Continuing to use this version may cause data loss. Please contact Vellelia support to solve the problem.");
                    MessageBox.Show(this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }

                Guid destinationID = CwsiDestinationId;

                tooltipConnection.SetToolTip(cboConnection, destinationID.ToString());
                DordaLixInterface.CalibratorListItem[] calibrators = new DordaLixInterface.CalibratorListItem[0];
                try
                {
                    TeldaBex.CWSICalibratorListItem[] calibratorListItems = await _cwsiInterface.GetCalibratorInfoListAsync(destinationID, _options);
                    
                    DordaLixInterface.CalibratorListItem[] returnCalibratorList = calibratorListItems;
                    calibrators = returnCalibratorList;
                    _retrysecret = false;
                }
                catch (AuthenticationException ae)
                {
                    // frmEnterSecret.DialogResult is OK only when the dialog was shown during this
                    // call. In that case a rejected secret sets _retrysecret and the handler calls
                    // itself to prompt again. A rejected cached secret falls through with an empty
                    // calibrator list.
                    if (frmEnterSecret.DialogResult == DialogResult.OK)
                    {
                        try
                        {
                            string caption = TalbedexLang.LangMan.GetuniversalText("invalid_secret", "Invalid Secret");
                            string message = TalbedexLang.LangMan.GetDialogText("invalid_secret_message", "The entered secret was invalid.");
                            MessageBox.Show(this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        }
                        catch (ObjectDisposedException) { }
                        _retrysecret = true;
                        cboConnection_SelectedIndexChanged(sender, e);
                        return;
                    }
                }
                catch (OperationCanceledException oe)
                {
                    try
                    {
                        string message = TalbedexLang.LangMan.GetDialogText("CWSITimeOut", "The Web Service connection timed out, try to increase the timeout setting and also make sure that the CWSI Client is properly connected to the CWSI Server.");
                        MessageBox.Show(this, message + " " + oe.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    }
                    catch (ObjectDisposedException) { }
                }
                catch (Exception ex)
                {
                    try
                    {
                        MessageBox.Show(this, ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    }
                    catch (ObjectDisposedException) { }
                }
                
                // The calibrator combo is replaced and enabled even when empty. A non-empty list
                // selects its first entry for the web-service client.
                cboCalibrator.Items.Clear();
                cboCalibrator.Items.AddRange(calibrators);
                cboCalibrator.Enabled = true;

                if (cboCalibrator.Items.Count > 0)
                {
                    cboCalibrator.SelectedIndex = 0;
                    _cwsiInterface.SelectedDevice = ((TeldaBex.CWSICalibratorListItem)cboCalibrator.SelectedItem);
                }

                if (cboCalibratorIndexChanged != null)
                    cboCalibratorIndexChanged();
            }
            else
            {
                tooltipConnection.RemoveAll();
            }
        }

        /// <summary>
        /// The manufacturer combo, hidden for the web service, is kept in the same enabled state as
        /// the connection combo.
        /// </summary>
        private void cboConnection_EnabledChanged(object sender, EventArgs e)
        {
            cboManufacturer.Enabled = cboConnection.Enabled;
        }

        /// <summary>
        /// A disabled combo box raises no mouse events of its own, so the control tracks the
        /// pointer itself. Inside the combo's bounds the error tooltip is shown once; anywhere else
        /// it is hidden. The right edge is exclusive and the bottom edge inclusive.
        /// </summary>
        private void ComConnect_MouseMove(object sender, MouseEventArgs e)
        {
           if (cboConnection.Enabled == false)
           {
               if (e.X >= cboConnection.Location.X)
               {
                   if (e.X < cboConnection.Location.X + cboConnection.Width)
                   {
                       if (e.Y >= cboConnection.Location.Y)
                       {
                           if (e.Y <= cboConnection.Location.Y + cboConnection.Height)
                           {
                               if (!_connectionComboToolTipisShown)
                               {
                                   tooltipCwsiSettings.Show(tooltipCwsiSettings.GetToolTip(cboConnection), cboConnection, cboConnection.Width / 2, cboConnection.Height / 2);
                                   _connectionComboToolTipisShown = true;
                               }
                           }
                           else
                           {
                               tooltipCwsiSettings.Hide(cboConnection);
                               _connectionComboToolTipisShown = false;
                           }
                       }
                       else
                       {
                           tooltipCwsiSettings.Hide(cboConnection);
                           _connectionComboToolTipisShown = false;
                       }
                   }
                   else
                   {
                       tooltipCwsiSettings.Hide(cboConnection);
                       _connectionComboToolTipisShown = false;
                   }
               }
               else
               {
                   tooltipCwsiSettings.Hide(cboConnection);
                   _connectionComboToolTipisShown = false;
               }
           }
        }

        /// <summary>
        /// Redraws the red marker after each repaint while one is active. For the connection-combo
        /// marker the Graphics is recreated first, because DisposeRectangle also clears the
        /// surface; the stored width may have changed on a resize.
        /// </summary>
        private void ComConnect_Paint(object sender, PaintEventArgs e)
        {
            if (_graphics != null)
            {
                if (_cboConnectionToolTipSet)
                {
                    DisposeRectangle();
                    _graphics = CreateGraphics();
                }
                _graphics.DrawRectangle(pen, rectangle_x, rectangle_y, rectangle_width, rectangle_height);
            }
        }

        /// <summary>
        /// Keeps the marker's width equal to the connection combo's width while the no-clients
        /// marker is shown.
        /// </summary>
        private void cboConnection_Resize(object sender, EventArgs e)
        {
            if (_graphics != null && cboConnection.Enabled == false && _cboConnectionToolTipSet)
            {
                rectangle_width = cboConnection.Width;
            }
        }
    }
}
