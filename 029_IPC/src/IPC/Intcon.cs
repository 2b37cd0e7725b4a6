#region USING_DIRECTIVES

using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Text;
using ValleRo;
using ValtaRa;
using Conversion;

#endregion //USING_DIRECTIVES

namespace IPC
{
	#region CLASS CalibIntError
	/// <summary>
	/// Error object class include max error information.
	/// Is used when error is emitted to receiver from IPC:calibration interface.
	/// </summary>
	public class CalibIntError
	{
		/// <summary>
		/// Indicates if connection is closed by IPC:in case on the error.
		/// </summary>
		public bool CloseConnection;
		/// <summary>
		/// Internal error code from IPC
		/// </summary>
		public ErrorId ErrorId;
		/// <summary>
		/// Error message string.
		/// </summary>
		public string ErrorMessage;
		/// <summary>
		/// Calibrator error code.
		/// </summary>
		public int ExtraData;
		/// <summary>
		/// Extra message string.
		/// Is emitted by calibrator software, if it has something to tell about the reason.
		/// </summary>
		public string ExtraMessage;

		/// <summary>
		/// Error object for carry a data which is related to error.
		/// </summary>
		public object ErrorRelatedObject;
		/// <summary>
		/// Overrite ToString() functions to give suitable text for exception.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// The same layout as the message box in ErrorHandler, so the text can be used in an
			// exception.
			return ErrorMessage + "\r\n\r\n" + ExtraMessage + "\r\nError code :" + ErrorId.ToString() + ". Extra code :" + ExtraData.ToString();
		}
		/// <summary>
		/// Create new CalibIntError object.
		/// </summary>
		public CalibIntError()
		{
			// By default an error closes the connection; set this to false to keep the link open.
			CloseConnection			= true;
			ErrorId					= IPC.ErrorId.UNKNOWN_ERROR;
			ErrorMessage			= "";
			ExtraData				= 0;
			ExtraMessage			= "";			
			ErrorRelatedObject		= null;
		}
	}
	#endregion //CALIBINTERROR

	#region CLASS Calibrator
	/// <summary>
	/// IPC:Calibrator object class is used to handle calibrator 
	/// names and identification numbers.
	/// </summary>
	public partial class Calibrator : MailSlot.CalibratorData, IComparable
	{
		/// <summary>
		/// IPC:Calibrator manufacturer enumerator.
		/// </summary>
		public enum Manufacturers {UNKNOWN = 0, VELLELIA = 1, DRUCK = 2, FLUKE = 3, OMEGA = 4 }

		/// <summary>
		/// Calibrator identifier.
		/// </summary>
		public int Identifier		{ get {return (int)base.Identifier;}	}	
		/// <summary>
		/// Calibrator name string.
		/// </summary>
		public string Name	{ get {return base.Name;}}

		/// <summary>
		/// Caibrator's manufacturer name
		/// </summary>
		public string Manufacturer
		{
			get
			{
				// Any value without a case, including UNKNOWN, returns "Unknown.".
				switch (ManufacturerID)
				{
					case Manufacturers.VELLELIA:	return "Vellelia Oy Ab";
					case Manufacturers.DRUCK:	return "Druck Ltd.";
					case Manufacturers.FLUKE:	return "Fluke, Inc.";
					case Manufacturers.OMEGA:	return "Omega, Inc.";
					default:					return "Unknown.";
				}
			}
		}

		/// <summary>
		/// Compare current Calibrator object to another one by name.
		/// </summary>
		/// <params name="obj">Calibrator object to compare the current object with.</params>
		/// <returns>Returns the name comparison result. Throws ArgumentException if obj is not a Calibrator object.</returns>
		public int CompareTo(object obj)
		{
			if (!(obj is Calibrator)) {	throw new ArgumentException("IPC:Calibrator object type is not Calibrator");}
			Calibrator comp = obj as Calibrator;
			// Ordering is by the name string; a null Name throws here.
			return Name.CompareTo(comp.Name);
		}

		/// <summary>
		/// Copies name and identifier from the mailslot data.
		/// </summary>
		public Calibrator(MailSlot.CalibratorData data) : base(data.Name, data.Identifier) {}

		/// <summary>
		/// The model becomes the name and CalibId the identifier.
		/// </summary>
		public Calibrator(CalibratorInfoDef calibrator) : base(calibrator.Model, (uint)calibrator.CalibId) {}
	}
	#endregion //CALIBRATOR

	#region CLASS CalibratorList
	/// <summary>
	/// IPC:CalibratorList object class is used to hold program
	/// supported calibrator names and identification numbers.
	/// </summary>
	public class CalibratorList
	{
		// Private datamember
		private ArrayList list;

		#region METHODS
		/// <summary>
		/// Add exists Calibrator object into list.
		/// </summary>
		/// <params name="obj">IPC:Calibrator object</params>
		/// <returns>IList.Add return argument.</returns>
		public int Add(Calibrator obj) {return list.Add(obj);}
		/// <summary>
		/// Remove all calibrator objects from list.
		/// </summary>
		public void Clear() {list.Clear();}
		#endregion //METHODS

		#region OPERATORS
		/// <summary>
		/// Remove calibrator from list using index number.
		/// </summary>
		public void RemoveAt(int index) {list.RemoveAt(index);}
		#endregion //OPERATORS

		#region PROPERTIES
		/// <summary>
		/// Construct list for calibrator objects.
		/// </summary>
		public CalibratorList()	{list = new ArrayList();}

		/// <summary>
		/// Indexed calibrator call.
		/// </summary>
		public Calibrator this[int index]
		{
			get{return (Calibrator)list[index];}
			set{list[index] = value;}
		}
		/// <summary>
		/// Count of items in list.
		/// </summary>
		public int Count {get {return list.Count;}}
		#endregion //PROPERTIES

		#region FUNCTIONS

		public string[] GetAllCalibratorNames()
		{
			StringCollection names = new StringCollection();
			for (int i = 0; i < list.Count; i++)
			{
				// Entries with identifier 0 are left out of every list.
				if (this[i].Identifier != 0) {names.Add(this[i].Name);}
			}
			string[] ret = new string[names.Count];
			names.CopyTo(ret, 0);
			return ret;
		}

		public string[] GetManufacturerList()
		{
			StringCollection list = new StringCollection();
			for (int i = 0; i < this.list.Count; i++)
			{
				// Each manufacturer appears once, in the order it first occurs.
				if ((this[i].Identifier != 0) && (!list.Contains(this[i].Manufacturer)))
					list.Add(this[i].Manufacturer);
			}
			string[] ret = new string[list.Count];
			list.CopyTo(ret, 0);
			return ret;
		}

		public string[] GetCalibratorNamesByManufacturer(string manufacturer)
		{
			StringCollection list = new StringCollection();
			for (int i = 0; i < this.list.Count; i++)
			{
				if ((this[i].Identifier != 0) && (manufacturer == this[i].Manufacturer))
					list.Add(this[i].Name);
			}
			// return all if can't find any
			if (list.Count == 0) {return GetAllCalibratorNames();}
			string[] ret = new string[list.Count];
			list.CopyTo(ret, 0);
			return ret;
		}

		#endregion //FUNCTIONS
	}
	#endregion //CALIBRATORLIST

    /// <summary>
    /// Summary description for CalibIntConnect.
    /// </summary>
    public class CalibIntConnection : System.ComponentModel.Component
    {
		#region PRIVATE_DATA
		private byte Port;
		private System.ComponentModel.Container components;
		private InterProcessProtocol ipc;
		private InstrumentIkCollection InstIkList;
		private DeviceDataDef Device;
		private CalibratorInfoDef CalibInfo;
		private ResultsData Result;
		private InstrumentDef Instrument;
		private ResultsCollection ResultsList;
		private bool DetectCalibrator;
		private IInstrumentServices _instrumentServices;
		#endregion //PRIVATE_DATA

		#region EVENTS
		public event ErrorDelegate ErrorEvent;
		public event MiscInfoDelegate MiscInfoEvent;
		public event StartAckDelegate StartAck;
		public event ConnectionClosedDelegate ConnectionClosed;
		public event CalInfoDelegate CalibratorInfoData;
		public event DirListDelegate DirectoryList;
		public event TimeDelegate TimeEvent;
		public event DeviceDataDelegate DeviceData;
		public event DeviceResultsDelegate ResultData;
		public event SendInstrumentConfirmationDelegate InstrumentConfirmation;
		public event OverwriteConfirmationDelegate OverwriteConfirmation;
		public event CalOptionCheckDelegate CalibratorOptionCheck;
		#endregion //EVENTS

		#region CONSTRUCTION
		private void Initialize()
		{
			InstIkList = new InstrumentIkCollection();
			Device = new DeviceDataDef();
			Result = new ResultsData();
			CalibInfo = new CalibratorInfoDef();
		}

		/// <summary>
		/// Create connection component and add it to the container.
		/// </summary>
		public CalibIntConnection(IContainer container, IInstrumentServices instrumentServices)
		{
			container.Add(this);
			InitializeComponent();
			Initialize();
			_instrumentServices = instrumentServices;
		}

		/// <summary>
		/// Create connection component.
		/// </summary>
		public CalibIntConnection(IInstrumentServices instrumentServices)
		{
			InitializeComponent();
			Initialize();
			_instrumentServices = instrumentServices;
		}

		/// <summary>
		/// Release IPC connection resources.
		/// </summary>
		protected override void Dispose(bool dispose)
		{
			// The protocol object exists only after StartDrv has run once.
			if (dispose && ipc != null) ipc.Dispose();
		}

		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
		}
		#endregion //CONSTRUCTION

		#region PRIVATE_EVENTS
		private void IpcMessage(Message msg)
		{
			switch (msg.mid)
			{
				case MessageId.IPCM_MISCINFO:
					if (MiscInfoEvent != null) {MiscInfoEvent(this, new Conversion.MiscInfo(msg));}
					break;
				case MessageId.IPCM_STARTACK:
					// convert msg to start ack
					StartAck start_ack = new StartAck(msg);
					if (start_ack.ErrorId() != ErrorId.NO_ERROR)
					{
						Error(start_ack.ErrorId());
						break;
					}

					// The calibrator id from the start acknowledgement is stored before the info
					// query, and StartAck fires after the query is sent.
					CalibInfo.CalibId = start_ack.CalibId;
					CalibratorInfo();
					if (StartAck != null) StartAck(this, start_ack);
					break;

				case MessageId.IPCM_STOPDRV:
					// The driver closed the link, so the protocol is stopped before
					// ConnectionClosed is raised.
					ipc.Stop();					
					if (ConnectionClosed != null) {ConnectionClosed(this);}
					break;

				case MessageId.IPCM_ERROR:
					IpcmError error = new IpcmError(msg);
					if (error.ErrId == ErrorId.IPCE_DUT_UPLD) 
					{
						// If the device upload fails, end it and go on to request the results for
						// the same BCPIK, so a results upload can still follow.
						Device.UploadInProgress = false;
						GetResultsData(Device.BcpIk);
						break;
					}
					if (error.ErrId == ErrorId.IPCE_DRVR_NOT_READY)
					{
						System.Threading.Thread.Sleep(5000); // wait 5 sec.
						// The driver is not ready yet, so wait five seconds and resend the last
						// message instead of reporting an error; the connection stays open.
						ipc.Send(ipc.LastSendedMsg);
						break;
					}

					ErrorHandler(new IpcmError(msg));
					break;

				case MessageId.IPCM_CALINFO:
					CalibInfo.Add(msg);
					// The checks run only when the options record arrives; earlier info records
					// are only collected.
					if (CalibInfo.Info == IPC.CalibInfo.CALIBR_INFO_OPTIONS_EXT)
					{
						if (CalibratorOptionCheck != null)
						{
							bool stop = false;
							// Check option files
							CalibratorOptionCheck(this, CalibInfo, ref stop);
							// A handler can set stop to refuse a calibrator without the needed
							// options; this reports ERROR_NO_OPTION.
							if (stop)
							{
								Error(ErrorId.ERROR_NO_OPTION);
								break;
							}
						}
						// In detection mode a calibrator that is not IsVelleliaCalibrator is
						// reported as ERROR_DETECT.
						if ((!CalibInfo.IsVelleliaCalibrator) && (DetectCalibrator))
						{
							Error(ErrorId.ERROR_DETECT);
							break;
						}
						// Calibrators outside the MC5 family get a five second pause before the
						// next step.
						if (!CalibInfo.IsMC5Family) System.Threading.Thread.Sleep(5000);
						// Get calibrator modules
						CalibInfo.Modules.Clear();
						// Only calibrators that report IsVelleliaCalibrator are asked for their
						// modules; the others get CalibratorInfoData with a null calibrator.
						if (CalibInfo.IsVelleliaCalibrator) 
							ipc.Send(new Message(MessageId.IPCM_MEAS_MODULE_QRY, (sbyte)Port));
						else
						{
							if (CalibratorInfoData != null) CalibratorInfoData(this, null, CalibInfo);
						}
					}
					break;

				case MessageId.IPCM_DIRLIST:
					// A message with info[1] equal to 0 ends the list and carries no item.
					if (msg.info[1] == 0) 
					{
						if (DirectoryList != null)DirectoryList(this, InstIkList);
						break;
					}
					// create new instrument item & add to list
					InstIkList.Add(new InstrumentIk(msg)); 
					break;

				case MessageId.IPCM_MEAS_MODULE_DEF:
					// A message with info[1] equal to 0 ends the module list; CalibratorInfoData
					// is raised only when conversion returns a calibrator.
					if (msg.info[1] == 0)
					{
						ValtaRa.Calibrator calibrator = AppData.DeviceDataConv(CalibInfo, new AppDataErrorDelegate(ErrorHandler));
						if ((CalibratorInfoData != null) && (calibrator != null)) 
						{
							if (CalibInfo.IsVelleliaCalibrator) 
								CalibratorInfoData(this, calibrator, CalibInfo);
							else
								CalibratorInfoData(this, null, CalibInfo);
						}
						break;
					}
					CalibInfo.Modules.Add(new MeasModuleDef(msg));
					break;
				case MessageId.IPCM_CURRENT_TIME:
					if (TimeEvent != null) 
                    {
                        TimeEvent(this, new TimeDateDef(msg));
                    }
					break;
				case MessageId.IPCM_DUT_UPLD:
					Device.Clear();
					Device.UploadInProgress = true;
					break;
				case MessageId.IPCM_DUT_INFO:
					// Device messages that arrive outside an upload are dropped.
					if (!Device.UploadInProgress) break;
					Device.Info = new DeviceInfo(msg);
					break;
				case MessageId.IPCM_POSITION_NAME:
					if (!Device.UploadInProgress) break;
					Device.Name = new PositionName(msg);
					break;
				case MessageId.IPCM_QDEF_INPUT:
					// The input and output definitions go to the device upload if one is active,
					// otherwise to the results upload.
					if (Device.UploadInProgress) 
					{
						Device.Input = new InputDef(msg);
						break;
					}
					if (!Result.UploadInProgress) break;
					Result.Input = new InputDef(msg);
					break;
				case MessageId.IPCM_QDEF_OUTPUT:
					if (Device.UploadInProgress) 
					{
						Device.Output = new OutputDef(msg, Device.IsSwitch);
						break;
					}
					if (!Result.UploadInProgress) break;
					Result.Output = new OutputDef(msg, Result.IsSwitch);
					break;
				case MessageId.IPCM_BDWNLD_TPOINTS:
					if (!Device.UploadInProgress) break;
					// Test points can arrive in several messages; the first creates the set and
					// the rest are added to it.
					if (Device.TestPoint == null) 
						Device.TestPoint = new TestPointsDef(msg);
					else
						Device.TestPoint.Add(msg);
					break;
				case MessageId.IPCM_BDWNLD_PROCEDURE:
					if (!Device.UploadInProgress) break;
					Device.Procedure = new ProcedureDef(msg);
					break;
				case MessageId.IPCM_BDWNLD_STRATEGY:
				{
					if (!Device.UploadInProgress) break;
					// The strategy message ends the device upload; later QDEF messages are routed
					// to the results upload instead.
					Device.UploadInProgress = false;
					Device.Strategy = new StrategyDef(msg);
					// When the instrument has results, the DeviceData and ResultData events are
					// deferred until IPCM_BUPLD_END, where device and results are delivered
					// together.
					if (Device.HasResults) {GetResultsData(Device.BcpIk); break;}
					if (DeviceData != null) {DeviceData(this, Device, null);}

					// Give data to application
					EventResult deviceResult = AppData.DeviceDataConv(new InstrumentResultsDef(Device, null, CalibInfo),
						new AppDataErrorDelegate(ErrorHandler), new GetMeasUnitDelegate(GetMeasUnit),
						new GetAppSettingsDelegate(GetAppsettings), new GetPosDevIDByBCPIKDelegate(GetPosDevIDByBCPIK));
					if ((ResultData != null) && (deviceResult != null))
						ResultData(this, deviceResult, Device.BcpIk);
					break;
				}
				case MessageId.IPCM_BATCH_UPLD:
					Result.Clear();
					Result.UploadInProgress = true;
					Result.IkData = new GetResultData(msg);
					break;
				case MessageId.IPCM_BUPLD_HDRDTA:
					if (!Result.UploadInProgress) break;

					if (ResultsList == null) ResultsList = new ResultsCollection();

					// A second header means a new result has started, so the finished one is added
					// to ResultsList before the header of the next one is stored.
					if (Result.Header == null)
					{
						Result.Header = new HeaderDataDef(msg);
					}
					else
					{
						ResultsList.Add(Result);
						Result.NewResult();
						Result.Header = new HeaderDataDef(msg);
					}					
					break;
				case MessageId.IPCM_CAL_RESULTS_NOTE:
					if (!Result.UploadInProgress) break;
					// Note text can arrive in several messages; the first creates the note and the
					// rest are added to it.
					if (Result.Note == null) {Result.Note = new ResultsNoteDef(msg);}
					else {Result.Note.Add(msg);}
					break;
				case MessageId.IPCM_BUPLD_RESULTS:
					if (!Result.UploadInProgress) break;
					if (Result.Results == null) Result.Results = new ResultsData.ResultList();
					Result.Results.Add(new ResultDef(msg));
					break;
				case MessageId.IPCM_BUPLD_END:
					Result.UploadInProgress = false;
					if (ResultsList == null) ResultsList = new ResultsCollection();
					// The last result is still held in Result, because only a following header
					// moves a result into the list.
					ResultsList.Add(Result);
					if (DeviceData != null) {DeviceData(this, Device, ResultsList);}

					EventResult data = AppData.DeviceDataConv(new InstrumentResultsDef(Device, ResultsList, CalibInfo),
						new AppDataErrorDelegate(ErrorHandler), new GetMeasUnitDelegate(GetMeasUnit),
						new GetAppSettingsDelegate(GetAppsettings), new GetPosDevIDByBCPIKDelegate(GetPosDevIDByBCPIK));
					if ((ResultData != null) && (data != null))
						ResultData(this, data, Device.BcpIk);
					// The same ResultsList object was passed to the DeviceData handlers, so a
					// handler that keeps it will find it empty after this line.
					ResultsList.Clear();
					break;

				case MessageId.IPCM_BDWNLD_HDTA: // ask for download test points
					// Download messages are dropped when no instrument is being sent.
					if (Instrument == null) return;
					// An instrument without test points still answers the request, using an empty
					// set.
					if (Instrument.TestPoints == null) Instrument.TestPoints = new TestPointsDef(0);
					Instrument.TestPoints.ComPort = Instrument.ComPort;
					Instrument.TestPoints.Send(ref ipc);
					break;

				case MessageId.IPCM_BDWNLD_CONF:
					InstrSendConfirmation conf = new InstrSendConfirmation(msg);
					
					if (Instrument == null) return;
					// When no instruments remain to be sent, a confirmation that only reports
					// queued data is ignored and Instrument stays set.
					if (Instrument.RemainingInstrumentCountToBeSended < 1 && conf.IsDataQueued) return;

					if (conf.IsOverWritableMemError)
					{			
						try
						{
                            if (OverwriteConfirmation == null)
                            {
                                if (System.Windows.Forms.MessageBox.Show("Instrument already exists on the calibrator. Do you want to overwrite the data?",
                                    "Data exist!", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
                                    == System.Windows.Forms.DialogResult.Yes) conf.OverWrite = true;
                            }
                            else
                            {
                                OverwriteConfirmation(this, ref conf.OverWrite);
                            }
						}
						finally
						{
							// The finally block makes sure the driver always gets an overwrite
							// answer, even if the dialog or the handler throws.
							if (conf.OverWrite)
								ipc.Send(new Conversion.MiscInfo(Port, MiscInfo.OK));
							else
								ipc.Send(new Conversion.MiscInfo(Port, MiscInfo.CANCEL));
						}
						// If overwrite is allowed, Instrument stays set and a later confirmation
						// finishes this send.
						if (conf.OverWrite) break;
					}

					string BCPIK = Instrument.BcpIk.SerializeBCPIK();
					
					// Clearing Instrument ends the wait loop in SendInstrument, so the next
					// instrument can be sent; the BCPIK is read first because Instrument is
					// cleared here.
					Instrument = null;
					if (conf.IsError)
					{
						ErrorHandler(conf);
						break;
					}
					if (InstrumentConfirmation != null) InstrumentConfirmation(this, conf, BCPIK);
					break;

				default:
					break;
			}
		}
		#endregion //PRIVATE_EVENTS

		#region DELEGATE_FUNCTION
		private MeasUnit GetMeasUnit(int unit) {return _instrumentServices.GetUnitData(unit);}
		public AppSettings GetAppsettings() {return _instrumentServices.GetAppSettings();}
		private ArrayList GetBCPIKList(ValtaRa.Constants.IdLenghtHandling cutType, ValtaRa.Calibrator calibID)
		{
			return _instrumentServices.GetBCPIKList(cutType, calibID);
		}
		public ValtaRa.Instrument GetPosDevIDByBCPIK(string BCPIKxml, ValtaRa.Calibrator calibID)
		{
			return _instrumentServices.GetPosDevIDByBCPIK(BCPIKxml, calibID);
		}
		#endregion

		#region ERROR_HANDLE
		internal void Error(ErrorId error) {ErrorHandler(new IpcmError(error));}
		private void IpcError(IpcmError error)
		{
			// Queued messages are dropped before reporting, so nothing more is sent for the failed
			// operation.
			ipc.ClearQueue();
			ErrorHandler(error);
		}
		private void ErrorHandler(IpcmError error) {ErrorHandler((CalibIntError)error);}
		private void ErrorHandler(CalibIntError error)
		{
			// NO_ERROR is ignored here, so callers can pass any conversion result through without
			// checking it first.
			if (error.ErrorId == ErrorId.NO_ERROR) return;
			// Resetting both upload flags and Instrument ends the wait loops in GetDeviceData,
			// GetResultsData and SendInstrument.
			Device.UploadInProgress = false;
			Result.UploadInProgress = false;
			Instrument = null;
			try
			{
				if (ErrorEvent != null) ErrorEvent(this, error);
			}
			finally
			{	
				// The connection is closed even if an ErrorEvent handler throws.
				if (error.CloseConnection)
				{
					if (ipc != null) ipc.Stop();
					if (ConnectionClosed != null) ConnectionClosed(this);
				}
			}
			// The message box is shown only when nobody handles ErrorEvent and the message has at
			// least three characters.
			if ((error.ErrorMessage.Length < 3) || (ErrorEvent != null)) return;
			System.Windows.Forms.MessageBox.Show(error.ErrorMessage + "\n" + error.ExtraMessage + 
				"\nError code :" + error.ErrorId.ToString() + ". Extra code :" + error.ExtraData.ToString(), "Communication Error");
		}
		#endregion

		#region USER FUNCTIONS
		/// <summary>
		/// Get instrument identifiction number.
		/// </summary>
		/// <params name="name">Instrument name</params>
		/// <returns>If name exist then return instrument identificaiton number otherwise returns -1.</returns>
		public int GetCalibratorIdentifier(string name) {return Calibrators.GetCalibratorIdentifier(name);}
		/// <summary>
		/// Get instrument name
		/// </summary>
		/// <params name="i">Instrument identification number</params>
		/// <returns>If name exist then return the instrument name otherwise empty string.</returns>
		private string GetCalibratorName(int i) {return Calibrators.GetCalibratorName(i);}

		public ValtaRa.Calibrator GetCalibID() 
		{
			ValtaRa.Calibrator ret = new ValtaRa.Calibrator();
			((CalrModel)ret).Model = CalibInfo.Model;
			ret.SerialNbr = CalibInfo.Sn;
			return ret;
		}

		/// <summary>
		/// Check if calibrator is MC5.
		/// </summary>
		public bool IsMC5Family { get {return CalibInfo.IsMC5Family;} }

		/// <summary>
		/// Is calibrator detection running on an open connection.
		/// </summary>
		public bool DetectionInProgress { get {return DetectCalibrator && Connected;} }

		#region OPEN_CLOSE
		/// <summary>
		/// Is ipc connection is open or not.
		/// </summary>
		public bool Connected
		{
			get
			{
				if (ipc == null) {return false;}
				return ipc.Alive;
			}
		}
		/// <summary>
		/// Open IPC connection with instrument DRV.EXE.
		/// </summary>
		public void StartDrv(StartDrvDef drv, ISynchronizeInvoke invoke, bool detect)
		{
			// The detect flag is stored before the checks, so DetectionInProgress reflects this
			// call even when it fails.
			DetectCalibrator = detect;
			if (Connected) {Error(ErrorId.CONNECTION_ALREADY_OPEN); return;}
			if ((drv.CalibId == 30074302) ||
				(drv.CalibId == 30074400)) // PC or MU
				if (drv.ComPort != 1) {Error(ErrorId.FLUKE_PORT); return;}
			Port = drv.ComPort;
			// The protocol object is created once and reused, so its handlers are attached only
			// once across restarts.
			if (ipc == null)
			{
				ipc = new InterProcessProtocol(invoke);
				ipc.IpcError += new IpcErrorDelegate(IpcError);
				ipc.IpcMessage += new IpcMessageDelegate(IpcMessage);
			}
			ipc.Start();	// Open up IPC-connection
			ipc.Send(drv); 
		}
		/// <summary>
		/// Open IPC connection with instrument DRV.EXE.
		/// </summary>
		/// <params name="port_name">Comport name</params>
		/// <params name="calibartor_name">Caibrator name refer to program list.</params>
		public void StartDrv(string port_name, string calibartor_name, System.ComponentModel.ISynchronizeInvoke invoke, bool detect)
		{
			int calibId = GetCalibratorIdentifier(calibartor_name);
			byte port;
			try
			{
				// The name is expected to have three leading characters and one trailing
				// character, for example "COM3:" gives "3"; for "COM3" the substring is empty and
				// the conversion throws.
				port = Convert.ToByte(port_name.Substring(3, port_name.Length - 4));
			}
			catch {Error(ErrorId.IPCE_WRONG_COMMPORT); port = 0;}
			// A port of 0 means the name could not be parsed; the error has already been reported
			// and no driver is started.
			if (port != 0) StartDrv(new StartDrvDef(port, calibId), invoke, detect);
		}
		/// <summary>
		/// Close up IPC protocol connection normal way and goes to 
		/// detect return function in calibrator comport.
		/// </summary>
		public void CloseDrv()
		{
			// Closing is a request; the connection is ended when the driver replies with
			// IPCM_STOPDRV.
			if (Connected) ipc.Send(new Message(MessageId.IPCM_STOPDRV, (sbyte)Port));
		}
		#endregion //OPEN_CLOSE

		#region TALKING
		/// <summary>
		/// Send delete operation commad to IPC.
		/// </summary>
		/// <params name="item">Instrument item we want to delete.</params>
		public void DeleteInstrument(InstrumentIk item)
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			item.ComPort = Port;
			ipc.Send(item);
		}
		/// <summary>
		/// Send delete operation command to IPC.
		/// </summary>
		/// <params name="items">Item list we want to delete.</params>
		public void DeleteInstrument(InstrumentIk[] items)
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			foreach (InstrumentIk item in items) 
			{
				item.ComPort = Port;
				ipc.Send(item);
			}
		}
		
		/// <summary>
		/// Retrieve calbrator time. IPC send TimeEvent on success.
		/// </summary>
		public void GetTime()
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			ipc.Send(new Message(MessageId.IPCM_GET_TIME, (sbyte)Port));
		}

		/// <summary>
		/// Forcibly set calibrator RTC based on workstation system time.
		/// </summary>
		public void SetSystemTime()
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			ipc.Send(new Message(MessageId.IPCM_SET_TIME, (sbyte)Port));
		}

		/// <summary>
		/// When goto to upload calibrator instrument data
		/// system emits DeviceData event when operation is ready.
		/// </summary>
		/// <params name="bcpik">Batch control program identification class.</params>
		/// <params name="Has_Results">Does instrument data has calibration results?</params>
		public void GetDeviceData(BCPIK bcpik, bool Has_Results)
		{
            // call the user administration permission check function        
            if (!_instrumentServices.ObjectAllowedForCurrentUser(bcpik.PosId, bcpik.DevId))
            {
                // The permission check comes before the connection check, so it is reported even
                // when no connection is open.
                ErrorHandler(new IpcmError(ErrorId.OBJECT_CHECKED_OUT));
                return;
            }

			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			// wait old operations to finnish
			while (Device.UploadInProgress || Result.UploadInProgress) System.Threading.Thread.Sleep(100);
			// The flag is set before sending, so incoming device messages are accepted.
			Device.UploadInProgress = true;
			Device.BcpIk = bcpik;
			Device.HasResults = Has_Results;
			ipc.Send(new GetDeviceData(Port, bcpik));
		}

		/// <summary>
		/// Private GetDeviceData clone to Upload results.
		/// </summary>
		private void GetResultsData(BCPIK bcpik)
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			// Wait old operations to finnish
			while (Device.UploadInProgress || Result.UploadInProgress) System.Threading.Thread.Sleep(100);
			// A null list makes the first header create a fresh collection.
			ResultsList = null;
			ipc.Send(new GetResultData(Port, bcpik));
		}

		/// <summary>
		/// Check that the position and device IDs are valid for the calibrator.
		/// </summary>
		private bool CheckIllegalDevPosIDCharacters(InstrumentDef instr)
		{
			char[] illegal = new char[] 
				{'.', ',', ':', ';', '\\', '|', '{', '}', '"', '´', '\''};

			// The id is converted to sbyte and back; a character that does not survive the
			// conversion makes posID differ from _posID and is reported as ERROR_POSID_CHARS.
			string _posID = instr.BcpIk.PosId == null ? "" : string.Copy(instr.BcpIk.PosId);
			sbyte[] sb_posID = new sbyte[_posID.Length];
			Conv.SetString(sb_posID, 0, _posID.Length, _posID);
			// Do this so that in case the ComFormat returns some invalid chars -> 
			// this way we get to the same type of string.
			string posID = Conv.ToString(sb_posID, 0, sb_posID.Length);

			#region POSID_LENGTH
			// Currently legal POS ID max length is 25
			if (_posID.Length > 25)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_POSID_TOOLONG);
				ErrorHandler(error);
				return true;
			}
			// Leading and trailing spaces are rejected, not trimmed.
			if (_posID.TrimStart().Length < _posID.Length)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_POSID_LEADINGSPACE);
				ErrorHandler(error);
				return true;
			}
			if (_posID.TrimEnd().Length < _posID.Length)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_POSID_TRAILINGSPACE);
				ErrorHandler(error);
				return true;
			}
        
			// Only calibrators that are not IsVelleliaCalibrator have characters replaced with
			// '?'; any replacement then fails the comparison below.
			if (!CalibInfo.IsVelleliaCalibrator)
			{
				// are there any "illegal" POS ID characters in the ID's first 
				// 25 characters that are downloaded to a non-selectable
				// calibrator (if character found, replace with '?'
				StringBuilder sb = new StringBuilder(posID);
				for (int i = 0; i < sb.Length; i++)
				{
					if (i >= 25)
					{
						sb[i] = '?'; // replace all chars after max length with question marks
					}
					for (int j = 0; j < illegal.Length; j++)
					{
						if (sb[i] == illegal[j])
							sb[i] = '?'; // replace each "illegal" POS ID character with question marks
					}
				}
				posID = sb.ToString();
			}
		
			// Check PosId
			if (posID != _posID)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_POSID_CHARS);
				// The id is returned with its replaced characters, between markers, so the user
				// can see which characters were replaced.
				error.ExtraMessage = ">" + posID + "<";
				ErrorHandler(error);
				return true;
			}
			#endregion

			#region DEVID_LENGTH
			// A null id is handled as an empty string.
			string _devID = instr.BcpIk.DevId == null ? "" : string.Copy(instr.BcpIk.DevId);
			sbyte[] sb_devID = new sbyte[_devID.Length];
			Conv.SetString(sb_devID, 0, _devID.Length, _devID);
			// Do this so that in case the ComFormat returns some invalid chars -> 
			// this way we get to the same type of string.
			string devID = Conv.ToString(sb_devID, 0, sb_devID.Length);

			// Currently legal DEV ID max length is 25
			if (_devID.Length > 25)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_DEVID_TOOLONG);
				ErrorHandler(error);
				return true;
			}
			// Leading and trailing spaces are rejected, not trimmed.
			if (_devID.TrimStart().Length < _devID.Length)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_DEVID_LEADINGSPACE);
				ErrorHandler(error);
				return true;
			}
			if (_devID.TrimEnd().Length < _devID.Length)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_DEVID_TRAILINGSPACE);
				ErrorHandler(error);
				return true;
			}

			// Only calibrators that are not IsVelleliaCalibrator have characters replaced with
			// '?'; any replacement then fails the comparison below.
			if (!CalibInfo.IsVelleliaCalibrator)
			{
				// are there any "illegal" DEV ID characters in the ID's first 
				// 25 characters that are downloaded to a non-selectable
				// calibrator (if character found, replace with '?'
				StringBuilder sb = new StringBuilder(devID);
				for (int i = 0; i < sb.Length; i++)
				{
					if (i >= 25)
					{
						sb[i] = '?'; // replace all chars after max length with question marks
					}
					for (int j = 0; j < illegal.Length; j++)
					{
						if (sb[i] == illegal[j])
							sb[i] = '?'; // replace each "illegal" DEV ID character with question marks
					}
				}
				devID = sb.ToString();
			}
		
			// Check DevId
			if (devID != _devID)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_DEVID_CHARS);
				// The id is returned with its replaced characters, between markers, so the user
				// can see which characters were replaced.
				error.ExtraMessage = ">" + devID + "<";
				ErrorHandler(error);
				return true;
			}
			#endregion

			return false;
		}

		/// <summary>
		/// Check that the notes are not too long.
		/// </summary>
		/// <param name="instr"></param>
		/// <returns></returns>
		private bool CheckIllegalNoteLengths(InstrumentDef instr)
		{
			#region NOTES_LENGTH
			// Currently legal before cal. note max length is 512
			if (instr.BeforeCalNote != null && instr.BeforeCalNote.Length > 512)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_BEFORE_CAL_NOTE_TOOLONG);
				ErrorHandler(error);
				return true;
			}
			// Currently legal adjustment note max length is 512
			if (instr.AdjustmentNote != null && instr.AdjustmentNote.Length > 512)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_ADJUSTMENT_NOTE_TOOLONG);
				ErrorHandler(error);
				return true;
			}
			// Currently legal after cal. note max length is 512
			if (instr.AfterCalNote != null && instr.AfterCalNote.Length > 512)
			{
				CalibIntError error = new IpcmError(ErrorId.ERROR_AFTER_CAL_NOTE_TOOLONG);
				ErrorHandler(error);
				return true;
			}
			#endregion

			return false;
		}

		/// <summary>
		/// Send calibration procedure to calibrator.
		/// </summary>
		/// <params name="instr">Calibration procedure tobe download.</params>
		public void SendInstrument(InstrumentDef instr, int RemainingInstrumentsCount)
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			instr.ComPort = Port;

			// Only one instrument is sent at a time; this waits until the previous one is
			// confirmed or cleared by ErrorHandler.
			if (Instrument != null) while (Instrument != null) System.Threading.Thread.Sleep(100);	
		
			// Validation runs before Instrument is set, so a rejected instrument does not block
			// the next send.
			if (CheckIllegalDevPosIDCharacters(instr)) return;

			if (CheckIllegalNoteLengths(instr)) return;

			// Instrument must be set before sending, because the download and confirmation
			// messages read it.
			Instrument = instr;
			instr.Send(ref ipc, RemainingInstrumentsCount);
		}

		/// <summary>
		/// Send calibration procedure to calibrator.
		/// </summary>
		/// <params name="procedure">Calibration procedure tobe download.</params>
		public void SendInstrument(object procedure, int RemainingInstrumentsCount)
		{
			if (procedure == null) {ErrorHandler(new IpcmError(ErrorId.ERROR_NO_PROCEDURE_EXIST)); return;}
			if (!(procedure is CalnProcedure))
			{
				IpcmError error = new IpcmError(ErrorId.ERROR_DBOLE_EXCEPTION);
                error.ErrorData = procedure != null ? procedure.ToString() : "";
				error.ErrorRelatedObject = procedure;
				ErrorHandler(error);
				return;
			}
			if (((CalnProcedure)procedure).InstruFunction.IsScale())
			{
				ErrorHandler(new IpcmError(ErrorId.CALIBR_SUPPORTED_SCALEFUNCTION));
				return;
			}

			CalnProcedure data = procedure as CalnProcedure;
			// CalibInfo is passed by reference, so the conversion can replace the stored
			// calibrator info.
			InstrumentDef instr = AppData.DeviceDataConv(ref data, ref CalibInfo, new AppDataErrorDelegate(ErrorHandler),
				new GetBCPIKListDelegate(GetBCPIKList), new GetPosDevIDByBCPIKDelegate(GetPosDevIDByBCPIK));
			// A null result means the conversion has already reported its error.
			if (instr == null) return;
			
			SendInstrument(instr, RemainingInstrumentsCount);
		}

		/// <summary>
		/// Send QUERY CALIBRATOR INFO msg to IPC.
		/// </summary>
		private void CalibratorInfo()
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			ipc.Send(new CalibratorInfoDef(Port));
		}
		/// <summary>
		/// Retrieve a list of instruments stored on the calibrator and emit a DirectoryList event when done.
		/// </summary>
		public void GetInstrumentList()
		{
			if (ipc == null) {Error(ErrorId.CONNECTION_NOT_OPEN); return;}
			// Directory entries are appended as they arrive, so the list is cleared before each
			// query.
			InstIkList.Clear();
			ipc.Send(new Message(MessageId.IPCM_DIRLIST_QRY, (sbyte)Port));
		}
		#endregion //TALKING
		#endregion
	}
}
