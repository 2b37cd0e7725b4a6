/*
 * Builds a fixed-size modal question dialog whose four buttons each close it with their own
 * DialogResult; Enter chooses Yes and Escape chooses Cancel, and the constructor fills in the
 * caption, message and localized button texts.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TalbedexLang;

namespace CalteRix
{
	/// <summary>
	/// Question box with Yes, Yes To All, No and Cancel. Yes To All closes with DialogResult.OK,
	/// which the callers read as "yes to all".
	/// </summary>
	public class BxMessageBox : System.Windows.Forms.Form
	{
		private Label lblMessage;
		private Button butYes;
		private Button butYesToAll;
		private Button butNo;
		private Button butCancel;

		public BxMessageBox(string caption, string message)
		{
			// Must run first, since it creates the label and buttons whose texts are set below.
			InitializeComponent();
			this.Text = caption;
			lblMessage.Text = message;
			butYes.Text = LangMan.GetButtonText("Yes", "&Yes");
			butYesToAll.Text = LangMan.GetButtonText("YesToAll", "Yes To &All");
			butNo.Text = LangMan.GetButtonText("No", "&No");
			butCancel.Text = LangMan.GetButtonText("Cancel", "Cancel");
		}

		private void InitializeComponent()
		{
			lblMessage = new Label();
			butYes = new Button();
			butYesToAll = new Button();
			butNo = new Button();
			butCancel = new Button();
			SuspendLayout();
			lblMessage.Location = new Point(12, 12);
			lblMessage.Size = new Size(360, 60);
			lblMessage.Name = "lblMessage";
			butYes.Location = new Point(6, 84);
			butYes.Size = new Size(90, 24);
			butYes.Name = "butYes";
			butYes.DialogResult = DialogResult.Yes;
			butYesToAll.Location = new Point(99, 84);
			butYesToAll.Size = new Size(90, 24);
			butYesToAll.Name = "butYesToAll";
			butYesToAll.DialogResult = DialogResult.OK;
			butNo.Location = new Point(192, 84);
			butNo.Size = new Size(90, 24);
			butNo.Name = "butNo";
			butNo.DialogResult = DialogResult.No;
			butCancel.Location = new Point(285, 84);
			butCancel.Size = new Size(90, 24);
			butCancel.Name = "butCancel";
			butCancel.DialogResult = DialogResult.Cancel;
			AcceptButton = butYes;
			CancelButton = butCancel;
			ClientSize = new Size(384, 120);
			Controls.AddRange(new Control[] { lblMessage, butYes, butYesToAll, butNo, butCancel });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Name = "BxMessageBox";
			ResumeLayout(false);
		}
	}
}
