/*
 * Shows a window that collects functions into a list and sends their calibration procedures to a
 * calibrator chosen in the embedded connection control. Functions enter through BxAddObject, which
 * re-reads each one from the instrument services and turns away those that are unapproved, cannot
 * be calibrated, have invalid transfer points or are not allowed for the current user. The Send
 * handler builds one procedure entry per list item and passes them to the connection control. That
 * control raises start, OK and error events carrying an item index, and these update the Status
 * column and, on success, store the downloaded instrument or check the function out. Send is
 * enabled only while the list is non-empty and a calibrator is selected.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

using Conversion;
using ValleRo;
using ValtaRa;
using ValleRo.RenleRo;
using ValtaRa.Exceptions;
using RalvaRa;
using TalbedexLang;
using Calibrator = ValtaRa.Calibrator;

namespace CalteRix
{
	/// <summary>
	/// Summary description for frmCalSend.
	/// </summary>
	/// 

	public class frmCalSend :
		frmBase
	{
		private ComConnect comConnect1;
		private FenlaTec.List.BxObjectListView lstSend;
		private System.Windows.Forms.Button buSend;
		private System.Windows.Forms.Button butClose;
		private System.Windows.Forms.Button butCancel;
		private System.ComponentModel.IContainer components;

		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.ColumnHeader columnHeader2;
		private readonly IInstrumentServices _instrumentServices;
		private readonly ICalibratorServices _calibratorServices;
		/// <summary>
		/// Holds the calibrator from the latest calibrator-info event; while it is non-null, a
		/// successful send records the downloaded instrument against it instead of checking the
		/// function out.
		/// </summary>
		private Calibrator _calibratorData = null;
		private readonly VeltaRia.TOptions _options;
		private readonly Database _database;

		public frmCalSend(
			IInstrumentServices instrumentServices, 
			EventHandler closedEventHandler, 
			DragEventHandler dragDropEvent, 
			VeltaRia.TOptions options,
			ICalibratorServices calibratorServices,
			SendSettings sendSettings)
			: base(closedEventHandler)
		{
			_instrumentServices = instrumentServices;
			_options = options;
			// The database and services must be assigned before InitializeComponent, because the
			// designer code passes them into the ComConnect constructor.
			_database = instrumentServices.GetDatabaseInfo(sendSettings.DatabaseGuid);
			_calibratorServices = calibratorServices;
			InitializeComponent();

			// These settings can only be copied after InitializeComponent, since comConnect1 is
			// created there.
			comConnect1.MainFormWindow = this;
			comConnect1.WarnIfCalibratorOverDue = sendSettings.WarnIfCalibratorOverDue;
			comConnect1.MobileSecurityPlus = sendSettings.MobileSecurityPlus;
			comConnect1.SiteGroupEnabled = sendSettings.SiteGroupEnabled;
			comConnect1.RequiredFirmwareVersions = sendSettings.RequiredFirmwareVersions;
			comConnect1.RequireMobileSecurity = sendSettings.RequireMobileSecurity;
			comConnect1.DisableCommunicationForNotSupportingMobileSecurity = sendSettings.DisableCommunicationForNotSupportingMobileSecurity;
			comConnect1.RequiredCwsiDtoVersions = sendSettings.RequiredCwsiDtoVersions;
			comConnect1.RequiredCwsiApiVersions = sendSettings.RequiredCwsiApiVersions;

			// The shared sending flag is cleared here, at the end of every send and on dispose, so
			// it does not stay set from an earlier form.
			CalteRix.Helpers.IsSending = false;

			// Dropping is handled by the caller's handler; the form itself only sets the copy
			// effect in DragEnter.
			lstSend.DragDrop += dragDropEvent;

			// Localized texts replace the designer defaults; the third argument is the fallback
			// text.
			this.Text = LangMan.GetFormText("frmCalSend", "frmCalSendCaption", "Send to Calibrator", LangMan.ReturnTextTypes.Neutral);
			lstSend.Columns[0].Text = LangMan.GetFormText("frmCalSend", "frmCalSendColumn0", "Position ID - Name", LangMan.ReturnTextTypes.Neutral);
			lstSend.Columns[1].Text = LangMan.GetFormText("frmCalSend", "frmCalSendColumn1", "Status", LangMan.ReturnTextTypes.Neutral);

			buSend.Text = LangMan.GetFormText("frmCalSend", "frmCalSendButtonSend", "Send", LangMan.ReturnTextTypes.Neutral);
			butClose.Text = LangMan.GetFormText("frmCalSend", "frmCalSendButtonClose", "Close", LangMan.ReturnTextTypes.Neutral);
			comConnect1.CursorChanged += comConnect1_CursorChanged;
		}

		public void BxAddObject(ValleRo.RenleRo.Base renleRo)
		{
			// The function is re-read by its code so that every check below uses the current
			// database state; if it no longer exists, the call does nothing.
			FuncBase function = _instrumentServices.RefreshFunctionObject(((FuncBase)renleRo).FuncCode);
			if (function == null)
			{
				return;
			}

			// While the form is hidden, nothing is added and no message is shown.
			if (Visible == true)
			{
				string errorMessage = "";

				// ShowLongName is set before the clone below, so the list entry shows the long
				// name.
				function.ShowLongName = true;

				if (function.ParentApproved == false)
				{
					errorMessage = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
					MessageBox.Show(LangMan.GetDialogText("NOTAPPROVEDMESSAGE", "Calibration is not allowed, because instrument '%1' is not approved.", function.NamePrefix), errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					return;
				}
				else if (function.CanBeCalibrated == false)
				{
					// A linked device function and an unlinked position function get specific
					// messages; every other case, including an unlinked device or a linked
					// position, falls through to the generic message below.
					if (function is DevFunc)
					{
						if (((DevFunc)function).IsLinked)
						{
							errorMessage = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
							MessageBox.Show(LangMan.GetDialogText("DEVCANTBECALMESSAGE", "Function '%1' can't be calibrated because the Device is linked to a Position and must therefore be accomplished as a Position calibration. OK to continue with next function?", function.ToString()), errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Hand);
							return;
						}
					}
					else if (function is PosFunc)
					{
						if (((PosFunc)function).IsLinked == false)
						{
							errorMessage = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
							MessageBox.Show(LangMan.GetDialogText("POSCANTBECALMESSAGE", "Function '%1' can't be calibrated because the Position is not linked to any Device. OK to continue with next function?", function.ToString()), errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Hand);
							return;
						}
					}

					errorMessage = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
					MessageBox.Show(LangMan.GetDialogText("CANTBECALMESSAGE", "Function '%1' can't be calibrated because no calibration procedure exists or function settings are incorrect. OK to continue with next function?", function.ToString()), errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Hand);
					return;
				}

				else if (_instrumentServices.IsTransferFunctionValid(function.FuncCode) == false)
				{
					errorMessage = LangMan.GetuniversalText("CANTBECAL", "Function can't be calibrated.");
					MessageBox.Show(LangMan.GetDialogText("INVALIDUSERDEFTRANSFERFUNCTIONPOINTS", "Function '%1' can't be calibrated. User defined transfer function points should be entered in progressive order according to the span ranges. The first point must be same as Input and Output range 0% values and the last point must be equal or over to the Input and Output range 100% values.", function.ToString()), errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Hand);
					return;
				}

				string posName = "";
				string devName = "";
				// At most one name is filled, according to the function type; any other function
				// type passes two empty names.
				if (function is PosFunc)
				{
					posName = function.NamePrefix;
				}
				else if (function is DevFunc)
				{
					devName = function.NamePrefix;
				}
				if (_instrumentServices.ObjectAllowedForCurrentUser(posName, devName) == false)
				{
					// The blocked item's name becomes the dialog caption; if both names are empty,
					// the caption stays empty.
					if (posName.Length > 0)
					{
						errorMessage = posName;
					}
					else if (devName.Length > 0)
					{
						errorMessage = devName;
					}
					MessageBox.Show(LangMan.GetuniversalText("COMCONNECTERR076", "Another user has Checked Out the item your were about to Send/Receive. Please wait until the item is Checked In again."), errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					return;
				}

				try
				{
					// A clone is added, so the list entry does not share state with the refreshed
					// object. A duplicate raises the exception below, and the Send button state is
					// re-evaluated either way.
					lstSend.BxAddObject((Base)function.Clone());
				}
				catch (FenlaTec.BxObjectExistsExeption e)
				{
					MessageBox.Show(e.Message, LangMan.GetuniversalText("error_heading", "Error"));
				}
				comConnect1_cboCalibratorIndexChanged();
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				// Clears the sending flag so that closing the form cannot leave it set.
				CalteRix.Helpers.IsSending = false;
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		private void InitializeComponent()
		{
			comConnect1 = new ComConnect(_instrumentServices, _calibratorServices, _options, _database);
			lstSend = new FenlaTec.List.BxObjectListView();
			columnHeader1 = new ColumnHeader();
			columnHeader2 = new ColumnHeader();
			buSend = new Button();
			butClose = new Button();
			butCancel = new Button();
			SuspendLayout();
			// 
			// comConnect1
			// 
			comConnect1.Dock = DockStyle.Top;
			comConnect1.Location = new System.Drawing.Point(0, 0);
			comConnect1.Name = "comConnect1";
			comConnect1.Size = new System.Drawing.Size(472, 56);
			comConnect1.TabIndex = 0;
			comConnect1.CalibratorInfoEvent += comConnect1_CalibratorInfoEvent;
			comConnect1.SendReceiveOK += comConnect1_SendReceiveOK;
			comConnect1.ConnectionClosed += comConnect1_ConnectionClosed;
			comConnect1.SelectionChanged += comConnect1_SelectionChanged;
			comConnect1.cboCalibratorIndexChanged += comConnect1_cboCalibratorIndexChanged;
			comConnect1.SendReceiveStart += comConnect1_SendReceiveStart;
			comConnect1.SendReceiveError += comConnect1_SendReceiveError;
			comConnect1.CalibratorInfoEventCI += comConnect1_CalibratorInfoEvent;
			// 
			// lstSend
			// 
			lstSend.AllowDrop = true;
			lstSend.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Bottom) 
						| AnchorStyles.Left)
						| AnchorStyles.Right));
			lstSend.BackColor = System.Drawing.SystemColors.Window;
			lstSend.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			lstSend.BxShowPopUpMenu = true;
			lstSend.Columns.AddRange(new ColumnHeader[] { columnHeader1, columnHeader2});
			lstSend.Location = new System.Drawing.Point(10, 64);
			lstSend.Name = "lstSend";
			lstSend.Size = new System.Drawing.Size(452, 224);
			lstSend.TabIndex = 1;
			lstSend.UseCompatibleStateImageBehavior = false;
			lstSend.View = System.Windows.Forms.View.Details;
			lstSend.MouseUp += lstSend_MouseUp;
			lstSend.DragEnter += lstSend_DragEnter;
			// 
			// columnHeader1
			// 
			columnHeader1.Text = "Position ID - Name";
			columnHeader1.Width = 224;
			// 
			// columnHeader2
			// 
			columnHeader2.Text = "Status";
			columnHeader2.Width = 70;
			// 
			// buSend
			// 
			buSend.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
			buSend.AutoEllipsis = true;
			buSend.BackColor = System.Drawing.SystemColors.Control;
			buSend.Enabled = false;
			buSend.FlatStyle = FlatStyle.System;
			buSend.Location = new System.Drawing.Point(278, 295);
			buSend.Name = "buSend";
			buSend.Size = new System.Drawing.Size(88, 24);
			buSend.TabIndex = 2;
			buSend.Text = "Send";
			buSend.UseVisualStyleBackColor = false;
			buSend.Click += buSend_Click;
			// 
			// butClose
			// 
			butClose.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
			butClose.AutoEllipsis = true;
			butClose.BackColor = System.Drawing.SystemColors.Control;
			butClose.Cursor = Cursors.Default;
			butClose.FlatStyle = FlatStyle.System;
			butClose.Location = new System.Drawing.Point(374, 295);
			butClose.Name = "butClose";
			butClose.Size = new System.Drawing.Size(88, 24);
			butClose.TabIndex = 4;
			butClose.Text = "Close";
			butClose.UseVisualStyleBackColor = false;
			butClose.Click += butClose_Click;
			// 
			// butCancel
			// 
			butCancel.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
			butCancel.AutoEllipsis = true;
			butCancel.BackColor = System.Drawing.SystemColors.Control;
			butCancel.Cursor = Cursors.Default;
			butCancel.FlatStyle = FlatStyle.System;
			butCancel.Location = new System.Drawing.Point(374, 295);
			butCancel.Name = "butCancel";
			butCancel.Size = new System.Drawing.Size(88, 24);
			butCancel.TabIndex = 3;
			butCancel.Text = "Cancel";
			butCancel.UseVisualStyleBackColor = false;
			butCancel.Visible = false;
			butCancel.Click += butCancel_Click;
			// 
			// frmCalSend
			// 
			AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			ClientSize = new System.Drawing.Size(472, 326);
			Controls.Add(butCancel);
			Controls.Add(butClose);
			Controls.Add(buSend);
			Controls.Add(lstSend);
			Controls.Add(comConnect1);
			MinimumSize = new System.Drawing.Size(320, 360);
			Name = "frmCalSend";
			ShowInTaskbar = false;
			SizeGripStyle = SizeGripStyle.Show;
			Text = "Send to Calibrator";

			Shown += load_calibrators_async;
			FormClosing += frmCalSend_FormClosing;

			ResumeLayout(false);
		}
		#endregion
		private void frmCalSend_FormClosing(object sender, FormClosingEventArgs e)
		{
			// A user close is refused while Close is disabled, which is from the start of a send
			// until its finally block; other close reasons pass.
			if (e.CloseReason == CloseReason.UserClosing)
			{
				e.Cancel = !butClose.Enabled;
			}
		}

		private void comConnect1_CursorChanged(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Runs on Shown, so the calibrator list fills after the window appears without blocking
		/// it.
		/// </summary>
		private async void load_calibrators_async(object sender, EventArgs e)
		{
			if (comConnect1 != null)
			{
				await comConnect1.PopulateCalibratorListAsync();
			}
		}

		private void lstSend_DragEnter(object sender, DragEventArgs e)
		{
			e.Effect = DragDropEffects.Copy;
		}

		/// <summary>
		/// Any image list set on the form is mirrored into the list view's small images.
		/// </summary>
		public override ImageList ImageList
		{
			get { return base.ImageList; }
			set
			{
				base.ImageList = value;
				lstSend.SmallImageList = value;
			}
		}

		private async void buSend_Click(object sender, EventArgs e)
		{
			buSend.Enabled = false;
			butClose.Enabled = false;
			lstSend.BxShowPopUpMenu = false;
			this.Cursor = Cursors.WaitCursor;
			int funcCode;
			ArrayList procedures = new ArrayList();
			CalnProcedure procedure;
			ValleRo.RenleRo.FuncBase function;

			// Exactly one entry is appended for each list item (a procedure, null or a caught
			// exception), so entry i stays matched to list item i.
			foreach (FenlaTec.List.CarrierItem carrier in lstSend.Items)
			{
				function = carrier.RenleRo as FuncBase;
				funcCode = function.FuncCode;
				bool posDevNotActive = _instrumentServices.IsPosDevNotActive(funcCode);

				try
				{
					procedure = _instrumentServices.GetProcedure(funcCode, _instrumentServices.IncludePlantPath(), posDevNotActive);

					// An entry becomes null when no procedure exists, or when an inactive
					// procedure belongs to a checklist function; an inactive procedure for any
					// other function is still sent.
					if (procedure == null || (procedure.Active == false && procedure.InstruFunction != null && procedure.InstruFunction.IsCheckList()))
					{
						string message = LangMan.GetDialogText("procedure_inactive_message", "Function '%1' can't be calibrated! Calibration procedure does not exist or it is inactive.", function.ToString());
						string caption = LangMan.GetDialogText("function_cannot_calibrate_caption", "Function can't be calibrated");

						MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
						procedure = null;
					}
					procedures.Add(procedure);
				}
				catch (Exception e0)
				{
					// Invalid instrument data is shown with the item text as caption and recorded
					// as null; any other exception object is stored in the list itself.
					if (e0 is InvalidInstrumentDataException)
					{
						MessageBox.Show(e0.Message, carrier.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
						procedures.Add(null);
						continue;
					}
					procedures.Add(e0);
				}
			}
			try
			{
				// For these connection kinds, unless IsWebServiceAndPocketPc is true, Cancel
				// replaces Close; both buttons share one position, so only one is visible at a
				// time.
				if (comConnect1.IsCommonInterfaceDevice() || comConnect1.IsFcintf() || comConnect1.IsWebService())
				{
					if (comConnect1.IsWebServiceAndPocketPc() == false)
					{
						butCancel.Visible = true;
						butClose.Visible = false;
					}
				}

				// The buttons are swapped back here only on normal completion; the finally block
				// restores them on every path.
				await comConnect1.SendProcedures(procedures);
				if (comConnect1.IsCommonInterfaceDevice() || comConnect1.IsFcintf() || comConnect1.IsWebService())
				{
					if (comConnect1.IsWebServiceAndPocketPc() == false)
					{
						butCancel.Visible = false;
						butClose.Visible = true;
					}
				}
				
			}
			catch (System.ApplicationException a)
			{
				// Fixed message codes map to localized dialog texts; an empty message shows no
				// dialog, but the device send is still cancelled below.
				if (a.Message != "")
				{
					string errorHeading = LangMan.GetuniversalText("error_heading", "Error");
					if (a.Message == "UPDATECMX")
					{
						MessageBox.Show(LangMan.GetDialogText("update_ELVILIX", "The file in the PocketPC is newer than ELVILIX can handle, please update ELVILIX to the newest version!"), errorHeading);
					}
					else if (a.Message == "CONNECTERROR")
					{
						MessageBox.Show(LangMan.GetDialogText("PDAError", "Cannot establish connection to the PocketPC, please check that ActiveSync is running and that the PocketPC is turned on! : " + a.InnerException?.Message), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
					else if (a.Message == "NOMOBILEUSERSERR")
					{
						MessageBox.Show(LangMan.GetDialogText("NOMOBILEUSERSERR", "Mobile security plus is enabled but you have no mobile users with valid passwords defined. Instruments cannot be sent to calibrator."), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
					else if (a.Message == "MOBILESECURITYNOTSUPPORTED")
					{
						MessageBox.Show(LangMan.GetDialogText("NotAllowedToCommunicate", "You are not allowed to communicate with the connected device. Mobile Security is not supported in the connected device."), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
					else if (a.InnerException != null)
					{
						MessageBox.Show(a.Message + " " + a.InnerException.Message, errorHeading, MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
					else
					{
						MessageBox.Show(a.Message, errorHeading, MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
				}
				if (comConnect1.IsCommonInterfaceDevice() || comConnect1.IsFcintf() || comConnect1.IsActiveSyncDevice())
				{
					comConnect1.CommonInterface.CancelSendReceive();
				}
			}
			catch (NotImplementedException ex)
			{
				MessageBox.Show(ex.Message.ToString(), LangMan.GetuniversalText("error_heading", "Error"));
				if (comConnect1.IsCommonInterfaceDevice() || comConnect1.IsFcintf() || comConnect1.IsActiveSyncDevice())
				{
					comConnect1.CommonInterface.CancelSendReceive();
				}
			}
			catch (SystemException ee)
			{
				if (comConnect1.IsActiveSyncDevice())
				{
					MessageBox.Show(LangMan.GetDialogText("PDAError", "Cannot establish connection to the PocketPC, please check that ActiveSync is running and that the PocketPC is turned on!"), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
					comConnect1.CommonInterface.CancelSendReceive();
				}
				else
				{
					MessageBox.Show(ee.Message, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
					if (comConnect1.IsCommonInterfaceDevice() || comConnect1.IsFcintf())
					{
						comConnect1.CommonInterface.CancelSendReceive();
					}
				}

			}
			catch (Exception ex1)
			{
				// For device-interface connections the raw message is shown and the send is
				// cancelled; for any other connection kind, the communication-reserved message is
				// shown instead.
				if (comConnect1.IsActiveSyncDevice() || comConnect1.IsCommonInterfaceDevice() || comConnect1.IsFcintf())
				{
					MessageBox.Show(ex1.Message, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
					comConnect1.CommonInterface.CancelSendReceive();
				}
				else
				{
					MessageBox.Show(LangMan.GetDialogText("Communication_reserved", "Communication reserved by another user, please try again later!"), LangMan.GetuniversalText("Communication_Failed", "Communication Failed!"), MessageBoxButtons.OK, MessageBoxIcon.Information);
				}
			}
			finally
			{
				// Send is re-enabled only through the list and calibrator check, so an empty list
				// or a missing calibrator keeps it disabled after a send.
				comConnect1_cboCalibratorIndexChanged();
				butClose.Enabled = true;
				lstSend.BxShowPopUpMenu = true;
				butCancel.Visible = false;
				butClose.Visible = true;
				comConnect1.EnableCombos();
				this.Cursor = Cursors.Default;
				CalteRix.Helpers.IsSending = false;
			}
		}

		private void comConnect1_SendReceiveOK(object sender, Instrument instrument, int index, int chnlId, string bcpikXML)
		{
			this.Cursor = Cursors.Default;

			string name = LangMan.GetuniversalText("OK", "OK");
			// The index addresses lstSend.Items; the Status sub-item is created on first use and
			// overwritten afterwards.
			if (lstSend.Items[index].SubItems.Count < 2)
			{
				lstSend.Items[index].SubItems.Add(name);
			}
			else
			{
				lstSend.Items[index].SubItems[1].Text = name;
			}

			if (instrument != null && _calibratorData != null)
			{
				// Deleting before saving replaces any earlier download record for the same device,
				// calibrator and channel.
				_instrumentServices.DeleteDownloadedInstr(instrument.DeviceID, _calibratorData, chnlId.ToString());
				_instrumentServices.SaveDownloadedInstr(instrument, _calibratorData, chnlId.ToString(), bcpikXML);
			}
			else
			{
				// Without an instrument or a known calibrator, the sent function is checked out
				// instead.
				_instrumentServices.CheckOutObject(((FuncBase)((FenlaTec.List.CarrierItem)lstSend.Items[index]).RenleRo).FuncCode);
			}
			lstSend.Refresh();
		}

		private void comConnect1_SendReceiveError(object sender, Instrument instrument, int index, int chnlId, string bcpikXML)
		{
			this.Cursor = Cursors.Default;
			// The connection control's last error becomes the item's tip, so the reason can be
			// read by hovering.
			if (sender is ComConnect)
			{
				FenlaTec.List.CarrierItem ci = lstSend.Items[index] as FenlaTec.List.CarrierItem;
				if (ci != null && ci.RenleRo is ValleRo.RenleRo.FuncBase)
				{
					((FuncBase)ci.RenleRo).Tip = ((ComConnect)sender).LastErrorMsg;
				}
			}
			string name = LangMan.GetuniversalText("failed", "Failed");
			if (lstSend.Items[index].SubItems.Count < 2)
			{
				lstSend.Items[index].SubItems.Add(name);
			}
			else
			{
				lstSend.Items[index].SubItems[1].Text = name;
			}
			lstSend.Refresh();
		}

		private void comConnect1_SendReceiveStart(object sender, Instrument instrument, int index, int chnlId, string bcpikXML)
		{
			this.Cursor = Cursors.WaitCursor;

			string name = LangMan.GetuniversalText("sending", "Sending");
			// Returns straight after adding the sub-item, because there is no existing text to
			// overwrite.
			if (lstSend.Items[index].SubItems.Count < 2)
			{
				lstSend.Items[index].SubItems.Add(name);
				return;
			}
			lstSend.Items[index].SubItems[1].Text = name;
		}

		private void butClose_Click(object sender, EventArgs e)
		{
			Close();
		}

		private void butCancel_Click(object sender, EventArgs e)
		{
			// Only asks the connection control to cancel; the button layout is restored by the
			// finally block in buSend_Click.
			comConnect1.CancelSend();
		}

		private void comConnect1_ConnectionClosed(object sender)
		{
			// Send stays disabled until a later selection or calibrator change re-evaluates it.
			buSend.Enabled = false;
			this.Cursor = Cursors.Default;
		}

		private void comConnect1_cboCalibratorIndexChanged()
		{
			// Enables Send only when the list has items and a calibrator is selected; for example,
			// 3 items with no calibrator leaves Send disabled.
			bool clSelected = comConnect1.IsCalibratorSelected();
			if ((lstSend.Items.Count > 0) && clSelected)
			{
				buSend.Enabled = true;
			}
			else
			{
				buSend.Enabled = false;
			}
		}

		private void comConnect1_SelectionChanged(object sender, string port, string calibrator, string manufacturer)
		{
			// Applies the same rule as comConnect1_cboCalibratorIndexChanged when the port or
			// calibrator selection changes.
			if ((lstSend.Items.Count > 0) && comConnect1.IsCalibratorSelected())
			{
				buSend.Enabled = true;

			}
			else
			{
				buSend.Enabled = false;
			}
		}

		private void comConnect1_CalibratorInfoEvent(object sender, ValtaRa.Calibrator calibrator, CalibratorInfoDef info)
		{
			// Without a calibrator object, one is built from the info and kept for download
			// records, but only a real calibrator is added to the database.
			_calibratorData = calibrator ?? Conversion.AppData.DeviceDataConv(info, null);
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
				// Database errors are reported and not rethrown, so the connection flow continues.
				ErrorForm.Show(LangMan.GetuniversalText("ADDCALIBRATORTODATABASE", "Database error occurred during adding calibrator to database!"), ex);
			}
		}

		/// <summary>
		/// Overload for the info event without calibrator info; a null calibrator clears
		/// _calibratorData, so later successes check the function out.
		/// </summary>
		private void comConnect1_CalibratorInfoEvent(object sender, ValtaRa.Calibrator calibrator)
		{
			_calibratorData = calibrator;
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

		private void lstSend_MouseUp(object sender, MouseEventArgs e)
		{
			// This handler only disables Send once the list is empty; it never enables it.
			if (lstSend.Items.Count < 1)
			{
				buSend.Enabled = false;
			}
		}
	}
}
