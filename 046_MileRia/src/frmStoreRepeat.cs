/*
 * Modal dialog that asks whether a new repeat is stored As Found or As Left; the caller reads
 * AsLeftSelected after it closes. OK sets DialogResult to OK before closing, while Cancel, Escape
 * and the close box leave a non-OK result.
 */
namespace MileRia
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Windows.Forms;
	using JalriZo;
	using TalbedexLang;

	/// <summary>
	/// Summary description for frmStoreRepeat.
	/// </summary>
	public class frmStoreRepeat : System.Windows.Forms.Form 
	{
		private JalriZo.Button butOk;
		private JalriZo.Button butCancel;
		private System.Windows.Forms.RadioButton rbutAsFound;
		private System.Windows.Forms.RadioButton rbutAsLeft;
		
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// True when As Left is checked, which the designer makes the default; setting false does
		/// not check As Found by itself.
		/// </summary>
		public bool AsLeftSelected
		{
			get
			{
				return rbutAsLeft.Checked;
			}
			set
			{
				rbutAsLeft.Checked = value;
			}
		}
		
		#region Constructors and Destructor
		public frmStoreRepeat()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

            // Captions are replaced with LangMan texts after InitializeComponent, which would
            // otherwise overwrite them with the designer texts.
            this.Text = LangMan.GetFormText("frmStoreRepeat", "frmStoreRepeatCaption", "New Repeat");
            rbutAsFound.Text = LangMan.GetFormText("frmStoreRepeat", "frmStoreRadioButtonAsFound", "As Found");
            rbutAsLeft.Text = LangMan.GetFormText("frmStoreRepeat", "frmStoreRadioButtonAsLeft", "As Left");
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#endregion
		
		#region Windows Generated Code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmStoreRepeat));
			this.butOk = new JalriZo.Button();
			this.butCancel = new JalriZo.Button();
			this.rbutAsFound = new System.Windows.Forms.RadioButton();
			this.rbutAsLeft = new System.Windows.Forms.RadioButton();
			this.SuspendLayout();
			// 
			// butOk
			// 
			this.butOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.butOk.AutoEllipsis = true;
			this.butOk.BxLabelField = null;
			this.butOk.BxParallelField = null;
			this.butOk.BxParallelParentField = null;
			this.butOk.BxPreviousField = null;
			this.butOk.BxTextSel = JalriZo.GeneralTexts.Ok;
			this.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.butOk.Location = new System.Drawing.Point(280, 8);
			this.butOk.Name = "butOk";
			this.butOk.Size = new System.Drawing.Size(88, 24);
			this.butOk.TabIndex = 1;
			this.butOk.Text = "Ok";
			this.butOk.Click += new System.EventHandler(this.butOk_Click);
			// 
			// butCancel
			// 
			this.butCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.butCancel.AutoEllipsis = true;
			this.butCancel.BxLabelField = null;
			this.butCancel.BxParallelField = null;
			this.butCancel.BxParallelParentField = null;
			this.butCancel.BxPreviousField = null;
			this.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel;
			this.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.butCancel.Location = new System.Drawing.Point(280, 40);
			this.butCancel.Name = "butCancel";
			this.butCancel.Size = new System.Drawing.Size(88, 24);
			this.butCancel.TabIndex = 3;
			this.butCancel.Text = "Cancel";
			this.butCancel.Click += new System.EventHandler(this.butCancel_Click);
			// 
			// rbutAsFound
			// 
			this.rbutAsFound.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.rbutAsFound.Location = new System.Drawing.Point(8, 16);
			this.rbutAsFound.Name = "rbutAsFound";
			this.rbutAsFound.Size = new System.Drawing.Size(264, 16);
			this.rbutAsFound.TabIndex = 0;
			this.rbutAsFound.Text = "As Found";
			// 
			// rbutAsLeft
			// 
			this.rbutAsLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.rbutAsLeft.Checked = true;
			this.rbutAsLeft.Location = new System.Drawing.Point(8, 40);
			this.rbutAsLeft.Name = "rbutAsLeft";
			this.rbutAsLeft.Size = new System.Drawing.Size(264, 16);
			this.rbutAsLeft.TabIndex = 2;
			this.rbutAsLeft.TabStop = true;
			this.rbutAsLeft.Text = "As Left";
			// 
			// frmStoreRepeat
			// 
			this.AcceptButton = this.butOk;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.butCancel;
			this.ClientSize = new System.Drawing.Size(377, 72);
			this.Controls.Add(this.rbutAsLeft);
			this.Controls.Add(this.rbutAsFound);
			this.Controls.Add(this.butOk);
			this.Controls.Add(this.butCancel);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmStoreRepeat";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "New Repeat";
			this.ResumeLayout(false);

		}
		#endregion

		#region Event Handlers
		private void butOk_Click(object sender, System.EventArgs e)
		{
            // Needed because butOk has no DialogResult set in the designer, unlike butCancel.
            DialogResult = DialogResult.OK;
			Close();
		}

		private void butCancel_Click(object sender, System.EventArgs e)
		{
			Close();
		}
		#endregion
	}
}
