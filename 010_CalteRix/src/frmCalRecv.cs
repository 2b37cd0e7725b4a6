/*
 * Reads what a calibrator holds and saves the chosen calibrations to the database through the
 * ComConnect control. Read clears the list and starts a connection. ComConnect then raises a
 * calibrator-info event, which records _calibratorData and adds the calibrator to the database,
 * and one of three list events, each of which fills lstRecv with RecvItem objects and decides
 * whether Receive is enabled. Receive routes each chosen item by its binding: instrument items go
 * back to ComConnect and are saved as ReceiveInstrumentEvent fires, while result items are saved
 * inline through SaveResult. Saved events gather in _savedEvents until CreateSetOfReceived turns
 * them into a set, either at the end of Receive or when ConnectionClosed fires.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

using ValleRo;
using ValtaRa;
using Constants = ValtaRa.Constants;
using RalvaRa;
using TalbedexLang;

namespace CalteRix
{
	/// <summary>
	/// Receive window: reads what the selected calibrator holds through ComConnect (CalibInt,
	/// common interface driver, pocket PC or the connection service), lists it, and saves the
	/// selected calibrations to the database. Received instruments can then be removed from the
	/// device, and the received calibrations can be collected into a set.
	/// </summary>
	public class frmCalRecv : frmBase
	{
		private ComConnect comConnect1;
		private FenlaTec.List.BxObjectListView lstRecv;
		private ColumnHeader columnHeader1;
		private ColumnHeader columnHeader2;
		private Button butRead;
		private Button butReceive;
		private Button butClose;
		private CheckBox chkRemove;
		private CheckBox chkCreateSet;

		private readonly IInstrumentServices _instrumentServices;
		private readonly ICalibratorServices _calibratorServices;
		private readonly VeltaRia.TOptions _options;
		private readonly Database _database;
		private readonly ReceiveSettings _receiveSettings;
		private readonly bool _showUtcOffset;
		/// <summary>
		/// Set by the calibrator-info events and cleared at each Read; ReceiveResultListItem hands
		/// it to the driver or service, so it is null there if no info event has arrived since the
		/// last Read.
		/// </summary>
		private ValtaRa.Calibrator _calibratorData;
		/// <summary>
		/// Events saved during the current receive; cleared at the start of each Receive click and
		/// again after a set is built, so a set holds only one receive's events.
		/// </summary>
		private readonly List<EventInfo> _savedEvents = new List<EventInfo>();
		/// <summary>
		/// Last answer to the work-order question; reset to No at each Receive so a Yes To All from
		/// an earlier receive does not carry over.
		/// </summary>
		private WoDialogResults _woAnswer = WoDialogResults.No;

		public frmCalRecv(
			IInstrumentServices instrumentServices,
			ICalibratorServices calibratorServices,
			EventHandler closedEventHandler,
			VeltaRia.TOptions options,
			ReceiveSettings receiveSettings)
			: base(closedEventHandler)
		{
			_instrumentServices = instrumentServices;
			_calibratorServices = calibratorServices;
			_options = options;
			_receiveSettings = receiveSettings;
			// The database is resolved before InitializeComponent because the ComConnect control
			// is constructed with it.
			_database = instrumentServices.GetDatabaseInfo(receiveSettings.DatabaseGuid);
			AppSettings appSettings = instrumentServices.GetAppSettings();
			// A null AppSettings counts as ShowUtcOffset false; the flag is passed only to list
			// items built from an EventResult.
			_showUtcOffset = appSettings != null && appSettings.ShowUtcOffset;
			InitializeComponent();

			// The ComConnect control exists only after InitializeComponent, so the receive
			// settings it needs are copied onto it here.
			comConnect1.MainFormWindow = this;
			comConnect1.WarnIfCalibratorOverDue = receiveSettings.WarnIfCalibratorOverDue;
			comConnect1.MobileSecurityPlus = receiveSettings.MobileSecurityPlus;
			comConnect1.SiteGroupEnabled = receiveSettings.SiteGroupEnabled;
			comConnect1.RequiredFirmwareVersions = receiveSettings.RequiredFirmwareVersions;
			comConnect1.RequireMobileSecurity = receiveSettings.RequireMobileSecurity;
			comConnect1.DisableCommunicationForNotSupportingMobileSecurity = receiveSettings.DisableCommunicationForNotSupportingMobileSecurity;
			comConnect1.RequiredCwsiDtoVersions = receiveSettings.RequiredCwsiDtoVersions;
			comConnect1.RequiredCwsiApiVersions = receiveSettings.RequiredCwsiApiVersions;

			this.Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvCaption", "Receive from Calibrator", LangMan.ReturnTextTypes.Neutral);
			lstRecv.Columns[0].Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvColumn0", "Position ID - Name", LangMan.ReturnTextTypes.Neutral);
			lstRecv.Columns[1].Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvColumn1", "Status", LangMan.ReturnTextTypes.Neutral);
			butRead.Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvButtonRead", "Read", LangMan.ReturnTextTypes.Neutral);
			butReceive.Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvButtonReceive", "Receive", LangMan.ReturnTextTypes.Neutral);
			butClose.Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvButtonClose", "Close", LangMan.ReturnTextTypes.Neutral);
			chkRemove.Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvRemove", "Remove received from calibrator", LangMan.ReturnTextTypes.Neutral);
			chkCreateSet.Text = LangMan.GetFormText("frmCalRecv", "frmCalRecvCreateSet", "Create a set of the received calibrations", LangMan.ReturnTextTypes.Neutral);
			// Stays hidden until SetServices is given a non-null value.
			chkCreateSet.Visible = false;
		}

		/// <summary>
		/// Given only to users with the sets right; the received calibrations can then be put in a
		/// new position set.
		/// </summary>
		public ISetServices SetServices
		{
			get { return _setServices; }
			set
			{
				_setServices = value;
				// Setting null hides the option again, and CreateSetOfReceived also returns early
				// when no set services are present.
				chkCreateSet.Visible = value != null;
			}
		}
		private ISetServices _setServices;

		public override ImageList ImageList
		{
			get { return base.ImageList; }
			set
			{
				base.ImageList = value;
				// The list draws its small images from the same image list the base class keeps.
				lstRecv.SmallImageList = value;
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				// The shared receiving flag that a Receive click sets is cleared here too, so it
				// does not stay set after the window is gone.
				Helpers.IsReceiving = false;
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Both calibrator-info events go to overloads of one handler name; the CI event also
		/// passes raw info, which is converted when no Calibrator object comes with it. Receive
		/// starts disabled until a list has arrived.
		/// </summary>
		private void InitializeComponent()
		{
			comConnect1 = new ComConnect(_instrumentServices, _calibratorServices, _options, _database);
			lstRecv = new FenlaTec.List.BxObjectListView();
			columnHeader1 = new ColumnHeader();
			columnHeader2 = new ColumnHeader();
			butRead = new Button();
			butReceive = new Button();
			butClose = new Button();
			chkRemove = new CheckBox();
			chkCreateSet = new CheckBox();
			SuspendLayout();

			comConnect1.Dock = DockStyle.Top;
			comConnect1.Location = new Point(0, 0);
			comConnect1.Name = "comConnect1";
			comConnect1.Size = new Size(472, 56);
			comConnect1.TabIndex = 0;
			comConnect1.CalibratorInfoEvent += comConnect1_CalibratorInfoEvent;
			comConnect1.CalibratorInfoEventCI += comConnect1_CalibratorInfoEvent;
			comConnect1.InstrumentListEvent += comConnect1_InstrumentListEvent;
			comConnect1.ReceiveEventResultsList += comConnect1_ReceiveEventResultsList;
			comConnect1.ReceiveEventResultsItemList += comConnect1_ReceiveEventResultsItemList;
			comConnect1.ReceiveInstrumentEvent += comConnect1_ReceiveInstrumentEvent;
			comConnect1.ConnectionClosed += comConnect1_ConnectionClosed;

			lstRecv.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			lstRecv.Columns.AddRange(new ColumnHeader[] { columnHeader1, columnHeader2 });
			lstRecv.Location = new Point(10, 64);
			lstRecv.Name = "lstRecv";
			lstRecv.Size = new Size(452, 220);
			lstRecv.TabIndex = 1;
			lstRecv.View = View.Details;
			columnHeader1.Width = 330;
			columnHeader2.Width = 110;

			chkRemove.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
			chkRemove.Location = new Point(10, 290);
			chkRemove.Size = new Size(300, 20);
			chkRemove.Name = "chkRemove";
			chkCreateSet.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
			chkCreateSet.Location = new Point(10, 312);
			chkCreateSet.Size = new Size(300, 20);
			chkCreateSet.Name = "chkCreateSet";

			butRead.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			butRead.Location = new Point(226, 340);
			butRead.Size = new Size(75, 24);
			butRead.Name = "butRead";
			butRead.Click += butRead_Click;
			butReceive.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			butReceive.Location = new Point(307, 340);
			butReceive.Size = new Size(75, 24);
			butReceive.Name = "butReceive";
			butReceive.Enabled = false;
			butReceive.Click += butReceive_Click;
			butClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			butClose.Location = new Point(388, 340);
			butClose.Size = new Size(75, 24);
			butClose.Name = "butClose";
			butClose.Click += (s, e) => Close();

			ClientSize = new Size(472, 374);
			Controls.AddRange(new Control[] { comConnect1, lstRecv, chkRemove, chkCreateSet, butRead, butReceive, butClose });
			Name = "frmCalRecv";
			ResumeLayout(false);
		}

		#region Reading the device

		/// <summary>
		/// Connects with the selected protocol and lists what the device holds; the list arrives
		/// through one of the list events of ComConnect.
		/// </summary>
		private async void butRead_Click(object sender, EventArgs e)
		{
			// Clearing before connecting keeps a new read from mixing with items or calibrator
			// data from an earlier one.
			lstRecv.Items.Clear();
			butReceive.Enabled = false;
			_calibratorData = null;
			this.Cursor = Cursors.WaitCursor;
			try
			{
				await comConnect1.ReceiveStartConnect(false);
			}
			catch (Exception ex)
			{
				ErrorForm.Show(ex);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private void comConnect1_CalibratorInfoEvent(object sender, ValtaRa.Calibrator calibrator, Conversion.CalibratorInfoDef info)
		{
			// When the event carries no Calibrator, one is converted from the raw info so fetching
			// results still has calibrator data, but only a Calibrator that came with the event is
			// added to the database, because AddCalibrator gets calibrator rather than
			// _calibratorData.
			_calibratorData = calibrator ?? Conversion.AppData.DeviceDataConv(info, null);
			AddCalibrator(calibrator);
		}

		private void comConnect1_CalibratorInfoEvent(object sender, ValtaRa.Calibrator calibrator)
		{
			_calibratorData = calibrator;
			AddCalibrator(calibrator);
		}

		private void AddCalibrator(ValtaRa.Calibrator calibrator)
		{
			// A failed database add is shown as an error but does not stop the read.
			if (calibrator == null)
			{
				return;
			}
			try
			{
				_calibratorServices.AddCalibratorToDatabase(calibrator, null);
			}
			catch (Exception ex)
			{
				ErrorForm.Show(LangMan.GetuniversalText("ADDCALIBRATORTODATABASE", "Database error occurred during adding calibrator to database!"), ex);
			}
		}

		private void comConnect1_InstrumentListEvent(object sender, Conversion.InstrumentIkCollection list)
		{
			foreach (Conversion.InstrumentIk ik in list)
			{
				lstRecv.BxAddObject(new RecvItem(ik));
			}
			// Every list handler ends in ListFilled, which enables Receive only when the list
			// holds at least one item.
			ListFilled();
		}

		private void comConnect1_ReceiveEventResultsList(object sender, EventResultsList eventResultsList)
		{
			// A null list adds nothing but still reaches ListFilled, which then reports that the
			// calibrator is empty.
			if (eventResultsList != null)
			{
				foreach (EventResult er in eventResultsList)
				{
					lstRecv.BxAddObject(new RecvItem(er, _showUtcOffset));
				}
			}
			ListFilled();
		}

		private void comConnect1_ReceiveEventResultsItemList(object sender, DordaLixInterface.ResultListItem[] rlil)
		{
			if (rlil != null)
			{
				foreach (DordaLixInterface.ResultListItem rli in rlil)
				{
					lstRecv.BxAddObject(new RecvItem(rli));
				}
			}
			ListFilled();
		}

		private void ListFilled()
		{
			// Example: an empty list leaves Receive disabled and shows the information message;
			// three items enable it with no message.
			butReceive.Enabled = lstRecv.Items.Count > 0;
			if (lstRecv.Items.Count == 0)
			{
				MessageBox.Show(this, LangMan.GetDialogText("NoResultsInCalibrator", "There is nothing to receive in the calibrator."), this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
		}

		/// <summary>
		/// The CalibInt path closes the connection after its last instrument.
		/// </summary>
		private void comConnect1_ConnectionClosed(object sender)
		{
			// Resets the cursor left by the CalibInt receive and builds the set, because
			// butReceive_Click skips CreateSetOfReceived on that path.
			this.Cursor = Cursors.Default;
			CreateSetOfReceived();
		}

		#endregion

		#region Receiving

		/// <summary>
		/// Saves the selected items, or all items when none is selected. Items the CalibInt path
		/// lists are fetched one by one and arrive through ReceiveInstrumentEvent; the other paths
		/// are saved here directly.
		/// </summary>
		private async void butReceive_Click(object sender, EventArgs e)
		{
			List<RecvItem> items = new List<RecvItem>();
			// Example: selecting 2 of 5 items receives those 2, selecting none receives all 5;
			// objects that are not RecvItem are skipped either way.
			foreach (ValleRo.RenleRo.Base b in lstRecv.BxGetSelectedItems())
			{
				if (b is RecvItem) items.Add((RecvItem)b);
			}
			if (items.Count == 0)
			{
				foreach (FenlaTec.List.CarrierItem ci in lstRecv.Items)
				{
					if (ci.RenleRo is RecvItem) items.Add((RecvItem)ci.RenleRo);
				}
			}

			// Per-receive state is reset before any save, so set creation and work-order answers
			// cover only this run.
			_savedEvents.Clear();
			_woAnswer = WoDialogResults.No;
			butReceive.Enabled = false;
			this.Cursor = Cursors.WaitCursor;
			// The flag stays true until the finally block, covering every awaited call below.
			Helpers.IsReceiving = true;
			try
			{
				Conversion.InstrumentIkCollection iks = new Conversion.InstrumentIkCollection();
				List<TeldaBex.ResultItem> received = new List<TeldaBex.ResultItem>();
				foreach (RecvItem item in items)
				{
					// Each item is routed by its first non-null binding, in this order:
					// instrument, event result, result list item.
					if (item.BindedIk != null)
					{
						iks.Add(item.BindedIk);
					}
					else if (item.BindedER != null)
					{
						// Only items that saved at least one new event go into received, so only
						// those are later removed from the device.
						if (SaveResult(item, item.BindedER, SourceOfCurrentProtocol()))
							received.Add(new TeldaBex.ResultItem { EventResult = item.BindedER });
					}
					else if (item.BindedRLI != null)
					{
						// A null result from the driver or service skips the save and leaves that
						// item's status unchanged.
						EventResult er = await ReceiveResultListItem(item.BindedRLI);
						if (er != null && SaveResult(item, er, SourceOfCurrentProtocol()))
							received.Add(new TeldaBex.ResultItem { EventResult = er, ResultListItem = item.BindedRLI });
					}
				}

				// When any instrument item was chosen, saving, deleting and set creation move to
				// ComConnect's events, and the removal and set creation below are skipped even for
				// result items saved earlier in this same run.
				if (iks.Count > 0)
				{
					comConnect1.ReceiveInstruments(iks);
				}
				else
				{
					if (received.Count > 0 && chkRemove.Checked)
					{
						// Removal runs only after every item was handled, and only for the items
						// that were saved.
						await comConnect1.RemoveReceivedInstrumentsFromDevice(received.ToArray());
					}
					// Pocket PC connections are closed only on this path, after removal.
					if (comConnect1.IsActiveSyncDevice() || comConnect1.IsWebServiceAndPocketPc())
					{
						await comConnect1.ClosePocketPcConnection();
					}
					CreateSetOfReceived();
				}
			}
			catch (Exception ex)
			{
				ErrorForm.Show(ex);
			}
			finally
			{
				// Runs even if a save or removal throws, so the flag and cursor never stay set;
				// Receive is not re-enabled here, so another receive needs a new Read.
				Helpers.IsReceiving = false;
				this.Cursor = Cursors.Default;
				lstRecv.Refresh();
			}
		}

		/// <summary>
		/// Reads one listed result from a common interface driver or from the connection service.
		/// </summary>
		private async System.Threading.Tasks.Task<EventResult> ReceiveResultListItem(DordaLixInterface.ResultListItem rli)
		{
			if (comConnect1.IsWebService())
			{
				// The cast expects the service to list CWSIResultListItem objects; the remove box
				// and DoNotAllowResultsDeleted are passed into the fetch itself on this path.
				return await comConnect1.CwsiInterface.ReceiveResult(_calibratorData, (TeldaBex.CWSIResultListItem)rli, comConnect1.CwsiDestinationId,
					chkRemove.Checked, _receiveSettings.DoNotAllowResultsDeleted);
			}
			// Every connection other than the web service is fetched through the common interface.
			return comConnect1.CommonInterface.ReceiveResult(_calibratorData, rli);
		}

		/// <summary>
		/// One instrument fetched over CalibInt: saved, then deleted from the calibrator when asked.
		/// An exception here is reported by ComConnect as a failure of this item.
		/// </summary>
		private void comConnect1_ReceiveInstrumentEvent(object sender, EventResult result, Conversion.BCPIK ik)
		{
			// The list item is found by comparing its BcpIk with the fetched IK; if none matches,
			// item stays null and the save still runs without a row to update.
			RecvItem item = null;
			foreach (FenlaTec.List.CarrierItem ci in lstRecv.Items)
			{
				RecvItem r = ci.RenleRo as RecvItem;
				if (r != null && r.BindedIk != null && r.BindedIk.BcpIk.Equals(ik))
				{
					item = r;
					break;
				}
			}
			// The instrument is deleted only when at least one new event was saved from it, so an
			// instrument already received stays on the device.
			if (SaveResult(item, result, Constants.SaveSources.Calibrator) && chkRemove.Checked)
			{
				comConnect1.DeleteInstrument(ik);
			}
		}

		private Constants.SaveSources SourceOfCurrentProtocol()
		{
			// Order matters when several checks hold: web service wins over ActiveSync, which wins
			// over the common interface; anything else counts as a direct calibrator.
			if (comConnect1.IsWebService()) return Constants.SaveSources.WebService;
			if (comConnect1.IsActiveSyncDevice()) return Constants.SaveSources.PocketPC;
			if (comConnect1.IsCommonInterfaceDevice() || comConnect1.IsFcintf()) return Constants.SaveSources.CommonInterface;
			return Constants.SaveSources.Calibrator;
		}

		/// <summary>
		/// Saves one calibration, split into one event per calibration day interval; an event
		/// already in the database is not saved again. The item's status column tells the outcome.
		/// </summary>
		private bool SaveResult(RecvItem item, EventResult result, Constants.SaveSources saveSource)
		{
			// Status starts as Already received; if every split part already exists, nothing is
			// saved, that text stays and false is returned. Example: parts A (exists) and B (new)
			// give OK and true.
			string status = LangMan.GetuniversalText("AlreadyReceived", "Already received");
			bool saved = false;
			try
			{
				foreach (EventResult part in SplitByCalibrationDayInterval(result))
				{
					// Existing parts are skipped without an overdue warning or a work-order
					// prompt.
					if (_instrumentServices.DoesEventResultExists(part)) continue;
					WarnIfCalibratorsOverdue(part);
					EventInfo info = _instrumentServices.SaveEventResult(part, false, false, _instrumentServices.IncludePlantPath(), false, saveSource, 0, false);
					// A null EventInfo still counts as saved but adds nothing for the set.
					if (info != null) _savedEvents.Add(info);
					status = LangMan.GetuniversalText("OK", "OK");
					saved = true;
					UpdateWorkorderStatus(part);
				}
			}
			catch (Exception ex)
			{
				// A failure on a later part after an earlier part was saved overwrites OK with
				// Failed, while saved stays true.
				status = LangMan.GetuniversalText("failed", "Failed");
				if (item != null) item.Tip = ex.Message;
			}
			SetStatus(item, status);
			return saved;
		}

		/// <summary>
		/// The device hands over all repeats of an instrument as one result: a repeat made more than
		/// CalibrationDayInterval days after the latest repeat before it starts a new event.
		/// </summary>
		private List<EventResult> SplitByCalibrationDayInterval(EventResult result)
		{
			List<EventResult> events = new List<EventResult>();
			EventResult current = null;
			foreach (CalnRepeatResult repeat in result.Repeats)
			{
				// Example with an interval of 1: repeats at day 0, day 0.5 and day 3 give two
				// events, the first two repeats together and day 3 alone, because day 3 is more
				// than one day after day 0.5.
				if (current == null || repeat.CalnTime > Helpers.GetMostRecentCalibrationTime(current).AddDays(_receiveSettings.CalibrationDayInterval))
				{
					// Each new event copies only the procedure and certificate number from result;
					// no other field of result is carried over.
					current = new EventResult(result.CalnProcedure) { CertNo = result.CertNo };
					events.Add(current);
				}
				current.Repeats.Add(repeat);
			}
			// A result with no repeats is returned whole, so it is still checked and saved once.
			return events.Count > 0 ? events : new List<EventResult> { result };
		}

		/// <summary>
		/// Warns of each calibrator used in the event whose calibration was overdue at the time of
		/// the event's latest repeat.
		/// </summary>
		private void WarnIfCalibratorsOverdue(EventResult result)
		{
			if (!_receiveSettings.WarnIfCalibratorOverDue) return;
			// Every calibrator in the event is checked against this one time, and each overdue one
			// gets its own message box.
			DateTime time = Helpers.GetMostRecentCalibrationTime(result);
			foreach (CalibratorID cid in Helpers.ListCalibrators(result))
			{
				if (_calibratorServices.IsCalibratorOverdue(time, cid.Manufacturer, cid.ModelID, cid.SerialNumber))
				{
					string caption = LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
					string message = LangMan.GetDialogText("CalibratorOverdueWarningMessage", "Warning, the calibration for the selected calibrator is overdue.");
					MessageBox.Show(this, message, cid.ToString() + " - " + caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}

		/// <summary>
		/// An open work order whose calibration has now been saved (or, by the approve rule, also
		/// approved) is set to Done: automatically, or when the user answers Yes; Yes To All answers
		/// for the rest of this receive.
		/// </summary>
		private void UpdateWorkorderStatus(EventResult result)
		{
			int procCode = result.CalnProcedure.DbCode;
			// Returns without asking when neither rule allows an update, when the order is not
			// Open, or when only the approve rule applies and the order has no approved
			// calibration yet.
			if (!(_receiveSettings.WorkOrderStatusUpdateAllowedAtSave || _receiveSettings.WorkOrderStatusUpdateAllowedAtApprove)
				|| _instrumentServices.GetWorkorderStatus(procCode) != Constants.WorkOrderStatuses.Open
				|| (!_receiveSettings.WorkOrderStatusUpdateAllowedAtSave && !_instrumentServices.HasWorkOrderApprovedCalibrations(procCode)))
			{
				return;
			}
			if (!_receiveSettings.AutomaticWorkOrderStatusUpdate && _woAnswer != WoDialogResults.YesToAll)
			{
				string text = LangMan.GetDialogText("update_wo_status_text", "Do you want to update the Work Order State to Done?");
				string caption = LangMan.GetuniversalText("update_wo_status_heading", "Update Work Order State");
				DialogResult dr = new BxMessageBox(caption + " - " + result.GetFriendlyID(), text).ShowDialog(this);
				// OK from the message box stands for Yes To All, Yes for this event only, and any
				// other answer for No; after Yes To All the dialog is skipped for the rest of the
				// receive.
				_woAnswer = dr == DialogResult.OK ? WoDialogResults.YesToAll : dr == DialogResult.Yes ? WoDialogResults.Yes : WoDialogResults.No;
			}
			// Automatic update sets Done without asking; a plain Yes covers only this event, and
			// the next open order asks again.
			if (_receiveSettings.AutomaticWorkOrderStatusUpdate || _woAnswer != WoDialogResults.No)
			{
				_instrumentServices.SetWorkorderStatus(procCode, Constants.WorkOrderStatuses.Done);
			}
		}

		private void SetStatus(RecvItem item, string status)
		{
			foreach (FenlaTec.List.CarrierItem ci in lstRecv.Items)
			{
				if (ci.RenleRo == item)
				{
					// A row without a status column gets one added, otherwise its text is
					// replaced; every row bound to the item is updated.
					if (ci.SubItems.Count < 2) ci.SubItems.Add(status);
					else ci.SubItems[1].Text = status;
				}
			}
		}

		private void CreateSetOfReceived()
		{
			// Example: with the box unchecked or nothing new saved, no set is built; otherwise one
			// position set, named with the current local time, gets every event saved since the
			// Receive click.
			if (_setServices == null || !chkCreateSet.Checked || _savedEvents.Count == 0)
			{
				return;
			}
			string name = LangMan.GetuniversalText("ReceivedSetName", "Received") + " " + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
			_setServices.CreateSetByEventInfos(_savedEvents.ToArray(), name, SetTypes.PositionSet);
			// Cleared so a later ConnectionClosed does not build a second set from the same
			// events.
			_savedEvents.Clear();
		}

		#endregion
	}
}
