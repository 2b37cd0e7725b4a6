/*
 * Modal editor for a list of views. Each view is put into edit mode with this form as its handler
 * and listed, and a fresh instance of the selected view is shown in a panel. An application-wide
 * message filter intercepts mouse messages over that panel. Moving the mouse highlights the field
 * under the cursor; in edit state, a left click launches text entry and a right click opens a
 * popup. Edit, Cancel and Save map to LangMan's BeginEdit, CancelEdit and EndEdit, and Save also
 * applies hidden fields and sets Editor.Edited. Closing while editing asks whether to save.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using System.Collections;

using RalvaRa;
using TalbedexLang;
using JalriZo;
using RenmeNia;
using ValleRo;

namespace QuariVo
{
	/// <summary>
	/// Window/Form.
	/// </summary>
	internal class UIEditorForm : System.Windows.Forms.Form, IUIEditHandler, IMessageFilter
	{
		#region Internal fields
		internal System.Windows.Forms.ToolBarButton toolBarNew;
		internal System.Windows.Forms.ToolBarButton toolBarDelete;
		internal System.Windows.Forms.ToolBarButton toolBarPrint;
		internal System.Windows.Forms.ToolBarButton separator1;
		internal System.Windows.Forms.ToolBarButton toolBarEdit;
		internal System.Windows.Forms.ToolBarButton toolBarCancel;
		internal System.Windows.Forms.ToolBarButton toolBarSave;
		internal System.Windows.Forms.ToolBarButton separator2;
		internal System.Windows.Forms.ToolBarButton toolBarHide;
		internal System.Windows.Forms.ToolBarButton toolBarEmpty;
		internal System.Windows.Forms.ToolBarButton separator3;
		internal System.Windows.Forms.ToolBarButton toolBarClose;
		internal System.Windows.Forms.ToolBarButton separator4;
		internal System.Windows.Forms.StatusBar StatusBar1;
		internal System.Windows.Forms.ListBox lstUIs;
		internal System.Windows.Forms.Panel panContainer;
		internal System.Windows.Forms.ToolBar ToolBar;
		#endregion
		#region Private fields
		private System.ComponentModel.IContainer components = null;
		private System.Windows.Forms.Panel InfoPanel;
		private System.Windows.Forms.Panel GroupPanel;
		private System.Windows.Forms.Splitter splitter1;
		private System.Windows.Forms.GroupBox InfoGroupBox;
		private System.Windows.Forms.Label InfoLabel;
		private BxControlList BxList;
		internal System.Windows.Forms.ImageList ilsToolBar;
		private System.Windows.Forms.ToolBarButton toolBarHelp;
		private System.Windows.Forms.HelpProvider helpProvider1;
		private Highlight HLControl;
		#endregion

		const int WM_MOUSEMOVE = 0x0200;
		const int WM_LBUTTONDOWN = 0x0201;
		const int WM_RBUTTONDOWN = 0x0204;
		const int WM_RBUTTONDBLCLK = 0x0206;
		const int WM_KEYDOWN = 0x0100;
		#region Init
		/// <summary>
		/// The order matters. The list is filled and the buttons set to idle before SelectedIndex =
		/// 0, because that assignment raises SelectedIndexChanged, which builds the first panel in
		/// the idle state. An empty list makes that assignment throw.
		/// </summary>
		public UIEditorForm(ArrayList list)
		{
			InitializeComponent();
			helpProvider1.HelpNamespace = Helpers.GenerateHelpFilePath(Application.StartupPath);

			BxList = new BxControlList();
			FillList(list);
			SetButtonState(EditStates.IDLE);
			lstUIs.SelectedIndex = 0;

			HLControl = new Highlight();

			//Localise the Toolbar
			toolBarNew.Text = LangMan.GetFormText("frm_user_ui_editor", "new", "New");
			toolBarDelete.Text = LangMan.GetFormText("frm_user_ui_editor", "delete", "Delete");
			toolBarPrint.Text = LangMan.GetFormText("frm_user_ui_editor", "print", "Print");
			toolBarEdit.Text = LangMan.GetFormText("frm_user_ui_editor", "edit", "Edit");
			toolBarCancel.Text = LangMan.GetFormText("frm_user_ui_editor", "cancel", "Cancel");
			toolBarSave.Text = LangMan.GetFormText("frm_user_ui_editor", "save", "Save");
			toolBarHide.Text = LangMan.GetFormText("frm_user_ui_editor", "hide_field", "Hide Field");
			toolBarClose.Text = LangMan.GetFormText("frm_user_ui_editor", "close", "Close");
			toolBarHelp.Text = LangMan.GetFormText("frm_user_ui_editor", "help", "Help");

			this.Text = LangMan.GetFormText("frm_user_ui_editor", "customise_user_inteface", "Customize User Interface");

			// The filter sees messages for the whole application until Dispose removes it.
			Application.AddMessageFilter(this);

		}

		private void FillList(ArrayList list)
		{
			// Each item must be a DtViewBase, or the foreach cast throws. Registering this form
			// lets each view call back into BxOnSelect.
			foreach(RenmeNia.DtViewBase source in list)
			{
				source.BxEnterUIEditMode(this);	//Enter edit mode
				lstUIs.Items.Add(source);
			}
		}

		/// <summary>
		/// The rest of the class reads toolBarSave.Enabled as "in edit state" and
		/// toolBarEdit.Enabled as "idle", so these flags are the only record of the state.
		/// </summary>
		private void SetButtonState(EditStates state)
		{
			if (state == EditStates.EDIT)
			{
				toolBarEdit.Enabled = false;
				toolBarCancel.Enabled = true;
				toolBarSave.Enabled = true;
				return;
			}
			toolBarEdit.Enabled = true;
			toolBarCancel.Enabled = false;
			toolBarSave.Enabled = false;
		}

		// This method implements the IUIEditHandler interface.  It gets called when
		// a control is selected.
		public void BxOnSelect(Control selectedControl)
		{
			if (selectedControl != null)
			{
				// Hide is enabled only for a user-hidable field while editing. A null selection
				// leaves the button as it was.
				toolBarHide.Enabled = (selectedControl is IFieldClass && ((IFieldClass) selectedControl).BxUserHidable && this.toolBarSave.Enabled);
			}
		}

		protected override void Dispose( bool disposing )
		{
			if (disposing)
			{
				// Removing the filter here stops the application from routing messages to a
				// disposed form.
				Application.RemoveMessageFilter(this);
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#endregion

		#region Windows Form Designer generated code
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UIEditorForm));
			this.ToolBar = new System.Windows.Forms.ToolBar();
			this.toolBarNew = new System.Windows.Forms.ToolBarButton();
			this.toolBarDelete = new System.Windows.Forms.ToolBarButton();
			this.toolBarPrint = new System.Windows.Forms.ToolBarButton();
			this.separator1 = new System.Windows.Forms.ToolBarButton();
			this.toolBarEdit = new System.Windows.Forms.ToolBarButton();
			this.toolBarCancel = new System.Windows.Forms.ToolBarButton();
			this.toolBarSave = new System.Windows.Forms.ToolBarButton();
			this.separator2 = new System.Windows.Forms.ToolBarButton();
			this.toolBarHide = new System.Windows.Forms.ToolBarButton();
			this.toolBarEmpty = new System.Windows.Forms.ToolBarButton();
			this.separator3 = new System.Windows.Forms.ToolBarButton();
			this.toolBarClose = new System.Windows.Forms.ToolBarButton();
			this.separator4 = new System.Windows.Forms.ToolBarButton();
			this.toolBarHelp = new System.Windows.Forms.ToolBarButton();
			this.ilsToolBar = new System.Windows.Forms.ImageList(this.components);
			this.StatusBar1 = new System.Windows.Forms.StatusBar();
			this.lstUIs = new System.Windows.Forms.ListBox();
			this.panContainer = new System.Windows.Forms.Panel();
			this.InfoPanel = new System.Windows.Forms.Panel();
			this.InfoGroupBox = new System.Windows.Forms.GroupBox();
			this.InfoLabel = new System.Windows.Forms.Label();
			this.GroupPanel = new System.Windows.Forms.Panel();
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.helpProvider1 = new System.Windows.Forms.HelpProvider();
			this.InfoPanel.SuspendLayout();
			this.InfoGroupBox.SuspendLayout();
			this.GroupPanel.SuspendLayout();
			this.SuspendLayout();
			// 
			// ToolBar
			// 
			this.ToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.ToolBar.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																					   this.toolBarNew,
																					   this.toolBarDelete,
																					   this.toolBarPrint,
																					   this.separator1,
																					   this.toolBarEdit,
																					   this.toolBarCancel,
																					   this.toolBarSave,
																					   this.separator2,
																					   this.toolBarHide,
																					   this.toolBarEmpty,
																					   this.separator3,
																					   this.toolBarClose,
																					   this.separator4,
																					   this.toolBarHelp});
			this.ToolBar.DropDownArrows = true;
			this.ToolBar.ImageList = this.ilsToolBar;
			this.ToolBar.Location = new System.Drawing.Point(0, 0);
			this.ToolBar.Name = "ToolBar";
			this.ToolBar.ShowToolTips = true;
			this.ToolBar.Size = new System.Drawing.Size(894, 28);
			this.ToolBar.TabIndex = 97;
			this.ToolBar.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
			this.ToolBar.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.ToolBar_ButtonClick);
			// 
			// toolBarNew
			// 
			this.toolBarNew.Enabled = false;
			this.toolBarNew.ImageIndex = 0;
			this.toolBarNew.Name = "toolBarNew";
			this.toolBarNew.Text = "New";
			// 
			// toolBarDelete
			// 
			this.toolBarDelete.Enabled = false;
			this.toolBarDelete.ImageIndex = 1;
			this.toolBarDelete.Name = "toolBarDelete";
			this.toolBarDelete.Text = "Delete";
			// 
			// toolBarPrint
			// 
			this.toolBarPrint.Enabled = false;
			this.toolBarPrint.ImageIndex = 2;
			this.toolBarPrint.Name = "toolBarPrint";
			this.toolBarPrint.Text = "Print";
			this.toolBarPrint.Visible = false;
			// 
			// separator1
			// 
			this.separator1.Enabled = false;
			this.separator1.Name = "separator1";
			this.separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// toolBarEdit
			// 
			this.toolBarEdit.ImageIndex = 3;
			this.toolBarEdit.Name = "toolBarEdit";
			this.toolBarEdit.Text = "Edit";
			// 
			// toolBarCancel
			// 
			this.toolBarCancel.ImageIndex = 4;
			this.toolBarCancel.Name = "toolBarCancel";
			this.toolBarCancel.Text = "Cancel";
			// 
			// toolBarSave
			// 
			this.toolBarSave.ImageIndex = 5;
			this.toolBarSave.Name = "toolBarSave";
			this.toolBarSave.Text = "Save";
			// 
			// separator2
			// 
			this.separator2.Name = "separator2";
			this.separator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			this.separator2.Visible = false;
			// 
			// toolBarHide
			// 
			this.toolBarHide.Enabled = false;
			this.toolBarHide.Name = "toolBarHide";
			this.toolBarHide.Text = "Hide Field";
			this.toolBarHide.Visible = false;
			// 
			// toolBarEmpty
			// 
			this.toolBarEmpty.Enabled = false;
			this.toolBarEmpty.Name = "toolBarEmpty";
			// 
			// separator3
			// 
			this.separator3.Name = "separator3";
			this.separator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// toolBarClose
			// 
			this.toolBarClose.ImageIndex = 6;
			this.toolBarClose.Name = "toolBarClose";
			this.toolBarClose.Text = "Close";
			// 
			// separator4
			// 
			this.separator4.Name = "separator4";
			this.separator4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// toolBarHelp
			// 
			this.toolBarHelp.ImageIndex = 8;
			this.toolBarHelp.Name = "toolBarHelp";
			this.toolBarHelp.Text = "Help";
			// 
			// ilsToolBar
			// 
			this.ilsToolBar.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilsToolBar.ImageStream")));
			this.ilsToolBar.TransparentColor = System.Drawing.Color.Transparent;
			this.ilsToolBar.Images.SetKeyName(0, "");
			this.ilsToolBar.Images.SetKeyName(1, "");
			this.ilsToolBar.Images.SetKeyName(2, "");
			this.ilsToolBar.Images.SetKeyName(3, "");
			this.ilsToolBar.Images.SetKeyName(4, "");
			this.ilsToolBar.Images.SetKeyName(5, "");
			this.ilsToolBar.Images.SetKeyName(6, "");
			this.ilsToolBar.Images.SetKeyName(7, "");
			this.ilsToolBar.Images.SetKeyName(8, "");
			// 
			// StatusBar1
			// 
			this.StatusBar1.Location = new System.Drawing.Point(0, 553);
			this.StatusBar1.Name = "StatusBar1";
			this.StatusBar1.Size = new System.Drawing.Size(894, 16);
			this.StatusBar1.TabIndex = 98;
			// 
			// lstUIs
			// 
			this.lstUIs.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lstUIs.Location = new System.Drawing.Point(0, 0);
			this.lstUIs.Name = "lstUIs";
			this.lstUIs.Size = new System.Drawing.Size(152, 407);
			this.lstUIs.TabIndex = 99;
			this.lstUIs.SelectedIndexChanged += new System.EventHandler(this.lstUIs_SelectedIndexChanged);
			// 
			// panContainer
			// 
			this.panContainer.AutoScroll = true;
			this.panContainer.BackColor = System.Drawing.SystemColors.Window;
			this.panContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panContainer.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panContainer.Location = new System.Drawing.Point(154, 28);
			this.panContainer.Name = "panContainer";
			this.panContainer.Size = new System.Drawing.Size(740, 525);
			this.panContainer.TabIndex = 100;
			// 
			// InfoPanel
			// 
			this.InfoPanel.Controls.Add(this.InfoGroupBox);
			this.InfoPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.InfoPanel.Location = new System.Drawing.Point(0, 413);
			this.InfoPanel.Name = "InfoPanel";
			this.InfoPanel.Size = new System.Drawing.Size(152, 112);
			this.InfoPanel.TabIndex = 101;
			// 
			// InfoGroupBox
			// 
			this.InfoGroupBox.Controls.Add(this.InfoLabel);
			this.InfoGroupBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.InfoGroupBox.Location = new System.Drawing.Point(0, 0);
			this.InfoGroupBox.Name = "InfoGroupBox";
			this.InfoGroupBox.Size = new System.Drawing.Size(152, 112);
			this.InfoGroupBox.TabIndex = 0;
			this.InfoGroupBox.TabStop = false;
			// 
			// InfoLabel
			// 
			this.InfoLabel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.InfoLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.InfoLabel.Location = new System.Drawing.Point(3, 16);
			this.InfoLabel.Name = "InfoLabel";
			this.InfoLabel.Size = new System.Drawing.Size(146, 93);
			this.InfoLabel.TabIndex = 0;
			// 
			// GroupPanel
			// 
			this.GroupPanel.Controls.Add(this.lstUIs);
			this.GroupPanel.Controls.Add(this.InfoPanel);
			this.GroupPanel.Dock = System.Windows.Forms.DockStyle.Left;
			this.GroupPanel.Location = new System.Drawing.Point(0, 28);
			this.GroupPanel.Name = "GroupPanel";
			this.GroupPanel.Size = new System.Drawing.Size(152, 525);
			this.GroupPanel.TabIndex = 102;
			// 
			// splitter1
			// 
			this.splitter1.Location = new System.Drawing.Point(152, 28);
			this.splitter1.Name = "splitter1";
			this.splitter1.Size = new System.Drawing.Size(2, 525);
			this.splitter1.TabIndex = 103;
			this.splitter1.TabStop = false;
			// 
			// UIEditorForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(894, 569);
			this.Controls.Add(this.panContainer);
			this.Controls.Add(this.splitter1);
			this.Controls.Add(this.GroupPanel);
			this.Controls.Add(this.StatusBar1);
			this.Controls.Add(this.ToolBar);
			this.helpProvider1.SetHelpKeyword(this, "WordDocuments\\customizingtheuserinterface.htm");
			this.helpProvider1.SetHelpNavigator(this, System.Windows.Forms.HelpNavigator.Topic);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MinimumSize = new System.Drawing.Size(472, 320);
			this.Name = "UIEditorForm";
			this.helpProvider1.SetShowHelp(this, true);
			this.ShowInTaskbar = false;
			this.Text = "Customize User Interface";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.UIEditorForm_Closing);
			this.InfoPanel.ResumeLayout(false);
			this.InfoGroupBox.ResumeLayout(false);
			this.GroupPanel.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// Builds the preview from a new instance of the selected item's type, made through its
		/// parameterless constructor, not from the listed instance. BxList is rebuilt from that
		/// instance's controls in the current state.
		/// </summary>
		private void lstUIs_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (lstUIs.SelectedItem == null) return;

			panContainer.SuspendLayout();
			panContainer.Controls.Clear();
			RenmeNia.DtViewBase panel = Activator.CreateInstance(lstUIs.SelectedItem.GetType()) as RenmeNia.DtViewBase;
			panContainer.Size = panel.BxGetSize();
			panel.Dock = DockStyle.Top;

			BxList.Clear();
			if (this.toolBarEdit.Enabled)
				BxList.Assign(panel.Controls, EditStates.IDLE);
			else
				BxList.Assign(panel.Controls, EditStates.EDIT);
			panContainer.Controls.Add(panel);
			// Cancel calls this with a null sender to rebuild the panel, which keeps the current
			// scroll position.
			if (sender != null) //user has hit a new tab, not the scroll bar on the panel
				panContainer.AutoScrollPosition = new Point(0,0);
			panContainer.Visible = false;
			panContainer.ResumeLayout();
			panContainer.Visible = true;
		}

		private void SetHiddenFields()
		{
			ArrayList editedforms = new ArrayList();
			// Copies every listed view into a plain ArrayList for BxList, not just the selected
			// one.
			editedforms.AddRange(lstUIs.Items);
			
			BxList.SetHiddenFields(editedforms);
		}

		private void ToolBar_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			if (e.Button == toolBarEdit)
			{
				LangMan.BeginEdit();
				SetButtonState(EditStates.EDIT);
			}
			else if (e.Button == toolBarCancel)
			{
				LangMan.CancelEdit();
				SetButtonState(EditStates.IDLE);
				// Rebuilds the shown panel so it drops the changes just cancelled.
				lstUIs_SelectedIndexChanged(null, null);
			}
			else if (e.Button == toolBarSave)
			{
				// HLControl is disabled across the save. Until it is re-enabled, mouse moves hide
				// the highlight, left clicks pass through and right clicks are swallowed.
				HLControl.Enabled = false;
				SetHiddenFields();
				LangMan.EndEdit();
				HLControl.Enabled = true;

				// Show() resets this flag, so the caller sees true only if a save happened in this
				// session.
				Editor.Edited = true;
				SetButtonState(EditStates.IDLE);
				new CytaTor.TalbedexDbCommand("").removeAllCachedResultsRow();
			}
			else if (e.Button == toolBarClose)
			{
				this.Close();
			}
			else if (e.Button == toolBarHelp)
			{
				Help.ShowHelp(new Control(),Helpers.GenerateHelpFilePath(Application.StartupPath), this.helpProvider1.GetHelpKeyword(this));
			}
		}

		public bool PreFilterMessage(ref System.Windows.Forms.Message m)
		{
			// Returning true swallows the message, and false lets it through. Example: cursor
			// (500,300), form at (100,50), panel at (154,28), toolbar 28 high give x = 500-100-154
			// = 246 and y = 300-50-28-28 = 194. That is inside a 740x525 panel, so the message is
			// handled here.
			if(m.Msg == WM_MOUSEMOVE || m.Msg == WM_LBUTTONDOWN || m.Msg == WM_RBUTTONDOWN) {
				Point curpos = Cursor.Position;

				int x = ((curpos.X - Location.X) - panContainer.Location.X);
				int y = ((curpos.Y - Location.Y) - panContainer.Location.Y) - ToolBar.Size.Height;

				// Check position is in the panel and if not do not intercept the mouse event
				if(x >= 4 && x < (panContainer.Size.Width - 2) && 
					y >= 2 && y < (panContainer.Size.Height - 2)) {
					if (m.Msg == WM_MOUSEMOVE)
						return this.PanelMouseMove(x, y, ref m);
					else if (m.Msg == WM_LBUTTONDOWN)
						return this.LeftMouseClick(x, y, ref m);
					else if (m.Msg == WM_RBUTTONDOWN)
						return this.RightMouseClick(x, y, ref m);
				}
			}
			if (m.Msg == WM_KEYDOWN)
			{
				// Tab key-downs are swallowed everywhere in the application while this form's
				// filter is registered.
				if (m.WParam.ToInt32() == (int)Keys.Tab)
				{
					return true;
				}
			}
			return false;
		}

		private bool PanelMouseMove(int x, int y, ref System.Windows.Forms.Message m)
		{
			BxControl hlcontrol = null;
			// The loop does not break, so when controls overlap, the last match in BxList wins.
			for (int i = 0; i < BxList.Count; i ++)
			{
				if (BxList[i].InsideLocation (x, y) == true)
				{
					hlcontrol = BxList[i];
				}
			}

			if (hlcontrol != null && HLControl.Enabled)
			{
				this.InfoLabel.Text = hlcontrol.ToString ();
				HLControl.Set (hlcontrol, this.panContainer);
			} 
			else 
			{
				this.InfoLabel.Text = "";
				HLControl.Visible = false;
			}

			// Always returns false, so mouse moves still reach the controls underneath.
			return false;
		}
		
		private bool LeftMouseClick(int x, int y, ref System.Windows.Forms.Message m)
		{
			// Outside edit state, the click is swallowed and the Edit button blinks to prompt the
			// user.
			if (!this.toolBarSave.Enabled)
			{
				new Blink(this.toolBarEdit);
				return true;
			} //if
			
			if (HLControl.Enabled == false)
			{
				// With highlighting disabled, the click reaches the control normally.
				return false;
			}

			BxControl hlcontrol = null;
			for (int i = 0; i < BxList.Count; i ++)
			{
				if (BxList[i].InsideLocation (x, y) == true)
				{
					hlcontrol = BxList[i];
				} //if
			} //for

			// Only controls with a Translator take a left click. Otherwise the click passes
			// through.
			if (hlcontrol != null && hlcontrol.Translator != null)
			{
				HLControl.Enabled = false;
				hlcontrol.Translator.BxLaunchEnterNewText ();
				HLControl.Enabled = true;
				return true;
			} //if
			else 
				return false;
		}

		/// <summary>
		/// Right Mouse Click.
		/// </summary>
		private bool RightMouseClick(int x, int y, ref System.Windows.Forms.Message m)
		{
			// Unlike a left click, every right click over the panel is swallowed, whatever the
			// state or hit result.
			if (!this.toolBarSave.Enabled)
			{
				new Blink(this.toolBarEdit);
				return true;
			} //if

			if (HLControl.Enabled == false)
			{
				return true;
			}

			BxControl hlcontrol = null;
			for (int i = 0; i < BxList.Count; i ++)
			{
				if (BxList[i].InsideLocation (x, y) == true)
				{
					hlcontrol = BxList[i];
				} //if
			} //for

			if (hlcontrol != null)
			{
				HLControl.Enabled = false;
				PopUpForm.Show (hlcontrol);
				HLControl.Enabled = true;
			} //if
			return true;
		}

		private void UIEditorForm_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Prompts only in edit state. Yes runs the save steps and sets Editor.Edited, No
			// cancels the edit, and Cancel keeps the form open.
			if (this.toolBarSave.Enabled)
			{
				DialogResult result = MessageBox.Show(LangMan.GetFormText("frm_user_ui_editor", "save_before_quiting", "Save changes before quiting?"), LangMan.GetFormText("frm_user_ui_editor", "save_caption", "Save?"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
				if (result == DialogResult.Yes)
				{
					HLControl.Enabled = false;
					SetHiddenFields();
					LangMan.EndEdit();
					HLControl.Enabled = true;

					Editor.Edited = true;
				} 
				else if (result== DialogResult.No)
				{
					LangMan.CancelEdit();
				}
				else //Cancel
					e.Cancel = true;
			} //if
		}

	} //class UIEditorForm



} //namespace QuariVo
