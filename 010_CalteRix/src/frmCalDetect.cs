/*
 * Runs calibrator detection through a ComConnect control and keeps what it finds. Clicking Detect
 * clears the earlier result and awaits the control's connection. The control reports a calibrator
 * through either of two events, both handled alike. The handler saves the calibrator to the
 * database and keeps it for DetectedCalibrator only once the save succeeds, so a failed save
 * leaves the property null.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using ValleRo;
using RalvaRa;
using TalbedexLang;

namespace CalteRix
{
	/// <summary>
	/// Detects the calibrator connected with the chosen protocol and adds it to the database. The
	/// caller reads DetectedCalibrator after the dialog closes; it stays null when nothing was
	/// detected.
	/// </summary>
	public class frmCalDetect : System.Windows.Forms.Form
	{
		private ComConnect comConnect1;
		private Button butDetect;
		private Button butClose;

		private readonly IInstrumentServices _instrumentServices;
		private readonly ICalibratorServices _calibratorServices;
		private readonly VeltaRia.TOptions _options;
		private ValtaRa.Calibrator _detectedCalibrator;

		public frmCalDetect(IInstrumentServices instrumentServices, ICalibratorServices calibratorServices, VeltaRia.TOptions options)
		{
			// The services are stored before InitializeComponent because it passes them to the
			// ComConnect constructor, which would otherwise get null.
			_instrumentServices = instrumentServices;
			_calibratorServices = calibratorServices;
			_options = options;
			InitializeComponent();
			comConnect1.MainFormWindow = this;

			this.Text = LangMan.GetFormText("frmCalDetect", "frmCalDetectCaption", "Detect Calibrator", LangMan.ReturnTextTypes.Neutral);
			butDetect.Text = LangMan.GetFormText("frmCalDetect", "frmCalDetectButtonDetect", "Detect", LangMan.ReturnTextTypes.Neutral);
			butClose.Text = LangMan.GetFormText("frmCalDetect", "frmCalDetectButtonClose", "Close", LangMan.ReturnTextTypes.Neutral);
		}

		public ValtaRa.Calibrator DetectedCalibrator
		{
			get { return _detectedCalibrator; }
		}

		private void InitializeComponent()
		{
			comConnect1 = new ComConnect(_instrumentServices, _calibratorServices, _options, null);
			butDetect = new Button();
			butClose = new Button();
			SuspendLayout();
			comConnect1.Dock = DockStyle.Top;
			comConnect1.Location = new Point(0, 0);
			comConnect1.Name = "comConnect1";
			comConnect1.Size = new Size(472, 56);
			comConnect1.TabIndex = 0;
			comConnect1.CalibratorInfoEvent += comConnect1_CalibratorInfoEvent;
			comConnect1.CalibratorInfoEventCI += comConnect1_CalibratorInfoEvent;
			butDetect.Location = new Point(307, 66);
			butDetect.Size = new Size(75, 24);
			butDetect.Name = "butDetect";
			butDetect.Click += butDetect_Click;
			butClose.Location = new Point(388, 66);
			butClose.Size = new Size(75, 24);
			butClose.Name = "butClose";
			butClose.DialogResult = DialogResult.Cancel;
			CancelButton = butClose;
			ClientSize = new Size(472, 100);
			Controls.AddRange(new Control[] { comConnect1, butDetect, butClose });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			Name = "frmCalDetect";
			ResumeLayout(false);
		}

		private async void butDetect_Click(object sender, EventArgs e)
		{
			// Cleared first so that a later run which finds nothing does not leave the previous
			// calibrator for the caller.
			_detectedCalibrator = null;
			this.Cursor = Cursors.WaitCursor;
			try
			{
				await comConnect1.ReceiveStartConnect(true);
			}
			catch (Exception ex)
			{
				ErrorForm.Show(ex);
			}
			finally
			{
				// Runs after success or failure, so the control's combo boxes become usable again
				// and the wait cursor is removed.
				comConnect1.EnableCombos();
				this.Cursor = Cursors.Default;
			}
		}

		private void comConnect1_CalibratorInfoEvent(object sender, ValtaRa.Calibrator calibrator, Conversion.CalibratorInfoDef info)
		{
			// The extra info argument is dropped, so both events end in the same handling.
			comConnect1_CalibratorInfoEvent(sender, calibrator);
		}

		private void comConnect1_CalibratorInfoEvent(object sender, ValtaRa.Calibrator calibrator)
		{
			// A null report is ignored, which leaves the result null for this run.
			if (calibrator == null)
			{
				return;
			}
			try
			{
				_calibratorServices.AddCalibratorToDatabase(calibrator, null);
				_detectedCalibrator = calibrator;
				MessageBox.Show(this, LangMan.GetDialogText("CalibratorDetected", "Calibrator %1 %2 detected and added to the database.", calibrator.Model, calibrator.SerialNbr),
					this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
			catch (Exception ex)
			{
				ErrorForm.Show(LangMan.GetuniversalText("ADDCALIBRATORTODATABASE", "Database error occurred during adding calibrator to database!"), ex);
			}
		}
	}
}
