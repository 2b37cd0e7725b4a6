/*
 * Modal dialog that edits one BxControl: its caption text and, if the field is user-hidable, its
 * hidden flag. Show builds, runs and disposes it; the constructor loads current values and
 * localized captions, and only OK writes the values back.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using RenmeNia;

namespace QuariVo {
    class PopUpForm : System.Windows.Forms.Form {
        private System.Windows.Forms.ContextMenu contextMenu1;
        private BxControl EditControl;
        private System.Windows.Forms.CheckBox VisibleCheckBox;
        private System.Windows.Forms.TextBox TextBox;
        private System.Windows.Forms.Button OkBut;
        private System.Windows.Forms.Button CancelBut;
        private System.Windows.Forms.Button DefaultBut;
        private System.ComponentModel.Container components = null;

        public PopUpForm(BxControl Bx) {
            InitializeComponent();
            Point P = System.Windows.Forms.Cursor.Position;
            // Size is the whole window, so subtracting half of it puts the window's centre on the
            // cursor.
            P.X = P.X - Size.Width / 2;
            P.Y = P.Y - Size.Height / 2;
            Location = P;
            EditControl = Bx;

            Text = TalbedexLang.LangMan.GetFormText("frm_user_ui_editor", "edit", "Edit :", TalbedexLang.LangMan.ReturnTextTypes.Label);
            TextBox.Text = Bx.CurrentText;
            // Checked means hidden, matching the caption set below; the box can be changed only
            // for user-hidable fields.
            VisibleCheckBox.Checked = EditControl.Hidden;
            VisibleCheckBox.Enabled = Bx.UserHidable;
            // Without a label control there is no caption to edit, so text editing and the default
            // button are turned off.
            if (Bx.Label.BxLabelField == null) {
                TextBox.Enabled = false;
                DefaultBut.Enabled = false;
            }

            VisibleCheckBox.Text = TalbedexLang.LangMan.GetFormText("frm_user_ui_editor", "hidden_field", "Hidden Field", TalbedexLang.LangMan.ReturnTextTypes.Label);
            OkBut.Text = TalbedexLang.LangMan.GetFormText("frm_user_ui_editor", "ok", "OK", TalbedexLang.LangMan.ReturnTextTypes.Label);
            CancelBut.Text = TalbedexLang.LangMan.GetFormText("frm_user_ui_editor", "cancel", "Cancel", TalbedexLang.LangMan.ReturnTextTypes.Label);
            DefaultBut.Text = TalbedexLang.LangMan.GetFormText("frm_user_ui_editor", "get_default_text", "Get Default Text", TalbedexLang.LangMan.ReturnTextTypes.Label);
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing) {
            if (disposing) {
                if (components != null) {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.contextMenu1 = new System.Windows.Forms.ContextMenu();
            this.VisibleCheckBox = new System.Windows.Forms.CheckBox();
            this.TextBox = new System.Windows.Forms.TextBox();
            this.OkBut = new System.Windows.Forms.Button();
            this.CancelBut = new System.Windows.Forms.Button();
            this.DefaultBut = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // VisibleCheckBox
            // 
            this.VisibleCheckBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)); 
            this.VisibleCheckBox.AutoEllipsis = true;
            this.VisibleCheckBox.Enabled = false;
            this.VisibleCheckBox.Location = new System.Drawing.Point(8, 48);
            this.VisibleCheckBox.Name = "VisibleCheckBox";
            this.VisibleCheckBox.Size = new System.Drawing.Size(456, 24);
            this.VisibleCheckBox.TabIndex = 2;
            this.VisibleCheckBox.Text = "Hidden Field";
            // 
            // TextBox
            // 
            this.TextBox.Location = new System.Drawing.Point(8, 16);
            this.TextBox.Name = "TextBox";
            this.TextBox.Size = new System.Drawing.Size(320, 20);
            this.TextBox.TabIndex = 0;
            // 
            // OkBut
            // 
            this.OkBut.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right))); 
            this.OkBut.AutoEllipsis = true;
            this.OkBut.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.OkBut.Location = new System.Drawing.Point(280, 96);
            this.OkBut.Name = "OkBut";
            this.OkBut.Size = new System.Drawing.Size(88, 24);
            this.OkBut.TabIndex = 3;
            this.OkBut.Text = "OK";
            this.OkBut.Click += new System.EventHandler(this.OkBut_Click);
            // 
            // CancelBut
            // 
            this.CancelBut.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right))); 
            this.CancelBut.AutoEllipsis = true;
            this.CancelBut.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.CancelBut.Location = new System.Drawing.Point(376, 96);
            this.CancelBut.Name = "CancelBut";
            this.CancelBut.Size = new System.Drawing.Size(88, 24);
            this.CancelBut.TabIndex = 4;
            this.CancelBut.Text = "Cancel";
            this.CancelBut.Click += new System.EventHandler(this.CancelBut_Click);
            // 
            // DefaultBut
            // 
            this.DefaultBut.AutoEllipsis = true;
            this.DefaultBut.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.DefaultBut.Location = new System.Drawing.Point(336, 14);
            this.DefaultBut.Name = "DefaultBut";
            this.DefaultBut.Size = new System.Drawing.Size(128, 24);
            this.DefaultBut.TabIndex = 1;
            this.DefaultBut.Text = "Get Default Text";
            this.DefaultBut.Click += new System.EventHandler(this.DefaultBut_Click);
            // 
            // PopUpForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(474, 128);
            this.Controls.Add(this.DefaultBut);
            this.Controls.Add(this.CancelBut);
            this.Controls.Add(this.OkBut);
            this.Controls.Add(this.TextBox);
            this.Controls.Add(this.VisibleCheckBox);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "PopUpForm";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Edit";
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        private void CancelBut_Click(object sender, EventArgs e) {
            this.Close();
        }

        /// <summary>
        /// Only fills the box; nothing changes on the control until OK.
        /// </summary>
        private void DefaultBut_Click(object sender, EventArgs e) {
            TextBox.Text = EditControl.DefaultText;
        }

        /// <summary>
        /// Text is written before the hidden flag; closing any other way leaves both unchanged.
        /// </summary>
        private void OkBut_Click(object sender, EventArgs e) {
            EditControl.CurrentText = TextBox.Text;
            EditControl.Hidden = VisibleCheckBox.Checked;
            this.Close();
        }

        /// <summary>
        /// Errors while building or showing the dialog go to an error form rather than to the
        /// caller.
        /// </summary>
        public static void Show(BxControl Bx) {
            try {
                PopUpForm F = new PopUpForm(Bx);
                F.ShowDialog();
                F.Dispose();
            }
            catch (Exception err) {
                RalvaRa.ErrorForm.Show(err);
            }
        }
    }
}
