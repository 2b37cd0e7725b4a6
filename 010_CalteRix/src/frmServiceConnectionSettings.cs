/*
 * Reads the stored connection service settings once in the constructor and shows them, each number
 * clamped to its field's range. OK copies every field back into the same settings object, writes
 * it and closes with DialogResult.OK. Cancel closes through its own DialogResult without writing.
 * Caption and Number build the label and spinner pairs on fixed rows 28 pixels apart.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TalbedexLang;

namespace CalteRix
{
	/// <summary>
	/// Edits the saved connection service settings (ServiceConnectionSettings). OK writes them and
	/// closes with DialogResult.OK, after which the caller reads them again.
	/// </summary>
	public class frmServiceConnectionSettings : System.Windows.Forms.Form
	{
		/// <summary>
		/// The instance read at construction; OK changes it in place before writing it.
		/// </summary>
		private readonly ServiceConnectionSettings _settings;
		private Label lblServer;
		private TextBox txtServer;
		private Label lblPort;
		private NumericUpDown numPort;
		private CheckBox chkSecure;
		private Label lblTimeout;
		private NumericUpDown numTimeout;
		private Label lblReconnectAttempts;
		private NumericUpDown numReconnectAttempts;
		private Label lblReconnectTimeout;
		private NumericUpDown numReconnectTimeout;
		private Button butOK;
		private Button butCancel;

		public frmServiceConnectionSettings()
		{
			InitializeComponent();
			_settings = ServiceConnectionSettings.Read();
			this.Text = LangMan.GetFormText("frmServiceConnectionSettings", "frmServiceConnectionSettingsCaption", "Connection Service Settings", LangMan.ReturnTextTypes.Normal);
			lblServer.Text = LangMan.GetFormText("frmServiceConnectionSettings", "Server", "Server", LangMan.ReturnTextTypes.Normal);
			lblPort.Text = LangMan.GetFormText("frmServiceConnectionSettings", "Port", "Port", LangMan.ReturnTextTypes.Normal);
			chkSecure.Text = LangMan.GetFormText("frmServiceConnectionSettings", "SecureConnection", "Secure connection", LangMan.ReturnTextTypes.Normal);
			lblTimeout.Text = LangMan.GetFormText("frmServiceConnectionSettings", "Timeout", "Timeout (s)", LangMan.ReturnTextTypes.Normal);
			lblReconnectAttempts.Text = LangMan.GetFormText("frmServiceConnectionSettings", "ReconnectAttempts", "Reconnect attempts", LangMan.ReturnTextTypes.Normal);
			lblReconnectTimeout.Text = LangMan.GetFormText("frmServiceConnectionSettings", "ReconnectTimeout", "Reconnect timeout (s)", LangMan.ReturnTextTypes.Normal);
			butOK.Text = LangMan.GetButtonText("OK", "OK");
			butCancel.Text = LangMan.GetButtonText("Cancel", "Cancel");

			txtServer.Text = _settings.Server;
			// Clamping keeps an out-of-range stored value from throwing when assigned to Value; a
			// stored port of 70000 shows as 65535 and is saved as 65535 if OK is pressed.
			numPort.Value = Math.Max(numPort.Minimum, Math.Min(numPort.Maximum, _settings.Port));
			chkSecure.Checked = _settings.SecureConnection;
			numTimeout.Value = Math.Max(numTimeout.Minimum, Math.Min(numTimeout.Maximum, _settings.Timeout));
			numReconnectAttempts.Value = Math.Max(numReconnectAttempts.Minimum, Math.Min(numReconnectAttempts.Maximum, _settings.ReconnectAttempts));
			numReconnectTimeout.Value = Math.Max(numReconnectTimeout.Minimum, Math.Min(numReconnectTimeout.Maximum, _settings.ReconnectTimeout));
		}

		private void butOK_Click(object sender, EventArgs e)
		{
			// Only the server is trimmed; the spinners have no decimal places, so the int casts
			// lose nothing.
			_settings.Server = txtServer.Text.Trim();
			_settings.Port = (int)numPort.Value;
			_settings.SecureConnection = chkSecure.Checked;
			_settings.Timeout = (int)numTimeout.Value;
			_settings.ReconnectAttempts = (int)numReconnectAttempts.Value;
			_settings.ReconnectTimeout = (int)numReconnectTimeout.Value;
			_settings.WriteSettings();
			DialogResult = DialogResult.OK;
			Close();
		}

		private static NumericUpDown Number(int y, int max)
		{
			// Every numeric field has 0 as its minimum, so a zero port or timeout can be saved.
			return new NumericUpDown { Location = new Point(160, y), Size = new Size(80, 20), Minimum = 0, Maximum = max };
		}

		private static Label Caption(int y)
		{
			return new Label { Location = new Point(12, y + 3), Size = new Size(145, 20) };
		}

		/// <summary>
		/// OK has no DialogResult of its own, so it closes only through butOK_Click after the
		/// settings are written.
		/// </summary>
		private void InitializeComponent()
		{
			SuspendLayout();
			lblServer = Caption(12);
			txtServer = new TextBox { Location = new Point(160, 12), Size = new Size(200, 20), Name = "txtServer" };
			lblPort = Caption(40);
			numPort = Number(40, 65535);
			chkSecure = new CheckBox { Location = new Point(160, 68), Size = new Size(200, 20), Name = "chkSecure" };
			lblTimeout = Caption(96);
			numTimeout = Number(96, 3600);
			lblReconnectAttempts = Caption(124);
			numReconnectAttempts = Number(124, 1000);
			lblReconnectTimeout = Caption(152);
			numReconnectTimeout = Number(152, 3600);
			butOK = new Button { Location = new Point(204, 186), Size = new Size(75, 24), Name = "butOK" };
			butOK.Click += butOK_Click;
			butCancel = new Button { Location = new Point(285, 186), Size = new Size(75, 24), Name = "butCancel", DialogResult = DialogResult.Cancel };
			AcceptButton = butOK;
			CancelButton = butCancel;
			ClientSize = new Size(372, 222);
			Controls.AddRange(new Control[] { lblServer, txtServer, lblPort, numPort, chkSecure, lblTimeout, numTimeout,
				lblReconnectAttempts, numReconnectAttempts, lblReconnectTimeout, numReconnectTimeout, butOK, butCancel });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Name = "frmServiceConnectionSettings";
			ResumeLayout(false);
		}
	}
}
