using System;
using System.Drawing;
using System.Windows.Forms;
using TalbedexLang;

namespace CalteRix
{
	/// <summary>
	/// Question box with Yes, Yes To All and No. Yes To All closes with DialogResult.OK, which the
	/// callers read as "yes to all".
	/// </summary>
	public class BxMessageBox : System.Windows.Forms.Form
	{
		private Label lblMessage;
		private Button butYes;
		private Button butYesToAll;
		private Button butNo;

		public BxMessageBox(string caption, string message)
		{
			InitializeComponent();
			this.Text = caption;
			lblMessage.Text = message;
			butYes.Text = LangMan.GetButtonText("Yes", "&Yes");
			butYesToAll.Text = LangMan.GetButtonText("YesToAll", "Yes To &All");
			butNo.Text = LangMan.GetButtonText("No", "&No");
		}

		private void InitializeComponent()
		{
			lblMessage = new Label();
			butYes = new Button();
			butYesToAll = new Button();
			butNo = new Button();
			SuspendLayout();
			lblMessage.Location = new Point(12, 12);
			lblMessage.Size = new Size(360, 60);
			lblMessage.Name = "lblMessage";
			butYes.Location = new Point(54, 84);
			butYes.Size = new Size(96, 24);
			butYes.Name = "butYes";
			butYes.DialogResult = DialogResult.Yes;
			butYesToAll.Location = new Point(156, 84);
			butYesToAll.Size = new Size(96, 24);
			butYesToAll.Name = "butYesToAll";
			butYesToAll.DialogResult = DialogResult.OK;
			butNo.Location = new Point(258, 84);
			butNo.Size = new Size(96, 24);
			butNo.Name = "butNo";
			butNo.DialogResult = DialogResult.No;
			AcceptButton = butYes;
			CancelButton = butNo;
			ClientSize = new Size(384, 120);
			Controls.AddRange(new Control[] { lblMessage, butYes, butYesToAll, butNo });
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
