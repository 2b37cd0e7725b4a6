/*
 * Modal prompt whose OK and Cancel buttons close it with their own DialogResult; the text box
 * masks what is typed, and the caller reads Secret once the dialog has closed.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TalbedexLang;

namespace CalteRix
{
	/// <summary>
	/// Asks for the secret of a connection service client that requires one.
	/// </summary>
	public class frmEnterSecret : System.Windows.Forms.Form
	{
		private Label lblSecret;
		private TextBox txtSecret;
		private Button butOK;
		private Button butCancel;

		public frmEnterSecret()
		{
			InitializeComponent();
			this.Text = LangMan.GetFormText("frmEnterSecret", "frmEnterSecretCaption", "Enter Secret", LangMan.ReturnTextTypes.Normal);
			lblSecret.Text = LangMan.GetFormText("frmEnterSecret", "frmEnterSecretLabel", "Secret", LangMan.ReturnTextTypes.Normal);
			butOK.Text = LangMan.GetButtonText("OK", "OK");
			butCancel.Text = LangMan.GetButtonText("Cancel", "Cancel");
		}

		/// <summary>
		/// The secret as typed.
		/// </summary>
		public string Secret
		{
			// Returned untrimmed, so leading or trailing spaces are kept.
			get { return txtSecret.Text; }
		}

		private void InitializeComponent()
		{
			lblSecret = new Label();
			txtSecret = new TextBox();
			butOK = new Button();
			butCancel = new Button();
			SuspendLayout();
			lblSecret.Location = new Point(12, 15);
			lblSecret.Size = new Size(80, 20);
			lblSecret.Name = "lblSecret";
			txtSecret.Location = new Point(96, 12);
			txtSecret.Size = new Size(200, 20);
			txtSecret.Name = "txtSecret";
			txtSecret.UseSystemPasswordChar = true;
			butOK.Location = new Point(140, 44);
			butOK.Size = new Size(75, 24);
			butOK.Name = "butOK";
			butOK.DialogResult = DialogResult.OK;
			butCancel.Location = new Point(221, 44);
			butCancel.Size = new Size(75, 24);
			butCancel.Name = "butCancel";
			butCancel.DialogResult = DialogResult.Cancel;
			AcceptButton = butOK;
			CancelButton = butCancel;
			ClientSize = new Size(310, 80);
			Controls.AddRange(new Control[] { lblSecret, txtSecret, butOK, butCancel });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Name = "frmEnterSecret";
			ResumeLayout(false);
		}
	}
}
