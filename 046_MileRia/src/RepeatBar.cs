/*
 * Manages the calibration repeats of one EventResult for manual entry, and keeps the As Found/As
 * Left radio buttons in step with the handler's current repeat. BxAddRepeat and BxDeleteRepeat
 * change eventResult.Repeats together with the nodes of a TreeView, and
 * GetTreeNodeByCalnRepeatResult builds each node's text and image. handler.CurrentCalnResult is
 * the shared state. This bar sets it when repeats are added, deleted or picked in the spinner. The
 * handler's AfterCalnRepeatResultChangedEvent pushes it back into the radio buttons. Changing a
 * radio button writes the phase into that result and calls handler.ResultChanged.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using ValtaRa;
using JalriZo;
using TalbedexLang;	// C#: Available only in C# source code, due to that the assembly is compiled in C#
using AlmeTor;
using Constants = ValtaRa.Constants;
using RadioButton = System.Windows.Forms.RadioButton;
using ComboBox = System.Windows.Forms.ComboBox;

namespace MileRia
{
	public class RepeatBar : System.Windows.Forms.UserControl
	{
		internal JalriZo.Button butNewRepeat;
		internal NumericUpDown updwRepeat;
		internal RadioButton rbutAsLeft;
		internal RadioButton rbutAsFound;
		private JalriZo.Button butStoreRepeat;
		private ComboBox cboRepeats;
		private JalriZo.Label lblRepeat;
		private JalriZo.Label lblCalibration;
		private Handler handler;		
	
		private System.ComponentModel.Container components = null;		
		/// <summary>
		/// While true, updwRepeat_ValueChanged returns at once, so a change to the spinner's value
		/// does not switch the current repeat.
		/// </summary>
		bool uiEventsDisabled = false;

		private CalnProcedure calnProcedure = null; 
		private EventResult eventResult = null;

		public RepeatBar(Handler Handler)
		{
			this.handler = Handler;

			// This call is required by the Windows.Forms Designer.			
			InitializeComponent();

			// Hook up events
			handler.AfterCalnRepeatResultChangedEvent += new EventHandler(Handler_AfterCalnRepeatResultChangedEvent);

			// For eventResults and calnProcedures
			if (handler.RepeatBar != null)
			{				
				// Takes the procedure from the bar the handler already holds, so a new bar keeps
				// it. This must run before the EventResult below is built from calnProcedure. With
				// no earlier bar, calnProcedure stays null.
				CalProcedure	= handler.RepeatBar.CalProcedure;
			}
			eventResult = new EventResult(calnProcedure);
		}

		#region "Properties"
		internal CalnProcedure CalProcedure
		{
			get { return calnProcedure; }
			set { calnProcedure = value; }
		}
		internal EventResult EventResult
		{
			get { return eventResult; }
			set { eventResult = value; }
		}
		#endregion

		// Translates a CalnRepeatResult into a TreeNode
		internal TreeNode GetTreeNodeByCalnRepeatResult(CalnRepeatResult crr)
		{
			int iImg;
			TreeNode tn;

			// Get tree node and img index
			tn = null;
			// Picks the tree image: 0 for a repeat with no points, 2 if it passed, 1 if it failed.
			if (crr.ResultPoints.Count == 0)
			{
				iImg = 0;
			}
			else if (crr.Passed)
			{
				iImg = 2;
			}
			else
			{
				iImg = 1;
			}

			// Text
			if (crr.CalnPhase == Constants.CalnPhases.AsFound)
			{
				tn = new TreeNode(LangMan.GetuniversalText("ManEntryAsFound", "As Found"));
			}
			else if (crr.CalnPhase == Constants.CalnPhases.AsLeft)
			{
				tn = new TreeNode(LangMan.GetuniversalText("ManEntryAsLeft", "As Left"));
			}

			// Test names are added only for scale procedures, so other procedure types show just
			// the phase.
			if (calnProcedure is CalnProcedureScale )
			{
				// Eccentricity Test
				if (crr.RepeatType == Constants.RepeatTypes.Eccentricity)
				{
					tn.Text = tn.Text + LangMan.GetuniversalText("RepeatEccentricityTest", " Eccentricity Test");
				}
					// Weighing Test
				else if (crr.RepeatType == Constants.RepeatTypes.Linearity)
				{
					tn.Text = tn.Text + LangMan.GetuniversalText("RepeatWeighingTest", " Weighing Test");
				}
					// Repeatability
				else if (crr.RepeatType == Constants.RepeatTypes.Repeatability)
				{
					tn.Text = tn.Text + LangMan.GetuniversalText("RepeatRepeatabilityTest", " Repeatability Test");
				}
					// Minimum weight
				else if (crr.RepeatType == Constants.RepeatTypes.MinimumWeight)
				{
					tn.Text = tn.Text + LangMan.GetuniversalText("RepeatMinimumWeightTest", " Minimum Weight Test");
				}
			}
				// Passed
			if (crr.ResultPoints.Count > 0)
			{
				if (crr.ResultPoints.IncompleteCalibration(true, crr.RepeatType))
				{
					// Each optional suffix is added only when its translation is not empty, so no
					// stray ", " appears. Example text: "As Found Weighing Test, Incomplete -
					// PASSED, ADJUST".
					if (LangMan.GetuniversalText("Repeat_incomplete", "Incomplete").Length > 0)
					{
						tn.Text = tn.Text + ", " + LangMan.GetuniversalText("Repeat_incomplete", "Incomplete");
					}
				}

				if (crr.Passed)
				{
					tn.Text = tn.Text + LangMan.GetuniversalText("ManualEntryPassed", " - PASSED");

					if (crr.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedAdjust)
					{
						if (LangMan.GetuniversalText("adjust_text", "ADJUST").Length > 0)
						{
							tn.Text = tn.Text + ", " + LangMan.GetuniversalText("adjust_text", "ADJUST");
						}
					}
					else if (crr.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedDoNotAdjust)
					{
						if (LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST").Length > 0)
						{
							tn.Text = tn.Text + ", " + LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST");
						}
					}
				}
				else
				{
					tn.Text = tn.Text + LangMan.GetuniversalText("ManualEntryFailed", " - FAILED");
				}
			}
			
			// Tag, images
			tn.Tag = crr;
			// Setting Tag to crr lets node selection find the repeat again. BxDeleteRepeat uses
			// this through SelectedNode.Tag.
			tn.ImageIndex = iImg;
			tn.SelectedImageIndex = iImg;
			return tn;
		}
		internal void BxAddRepeat(bool asLeft, Constants.RepeatTypes repeatType, TreeView tree, bool bInputAndOutput, EntrySettings entrySettings)
		{
			CalnRepeatResult crNew;

			if (eventResult == null)
			{
				eventResult = new EventResult(calnProcedure);
			}

			// With chronological validation off, a repeat can always be added. With it on,
			// BxPossibleToAddNewRepeat must also allow the chosen phase.
			if (!entrySettings.ChronologicalValidation || (entrySettings.ChronologicalValidation && BxPossibleToAddNewRepeat(asLeft)))
			{
				// Add repeat and corresponding tree node
				crNew = eventResult.CreateRepeatResult(true, repeatType, bInputAndOutput);
				// The node is built after the phase and type are set below, so its text and image
				// come from the chosen values.

				// Add, set start values
				if (asLeft)
				{
					crNew.CalnPhase = Constants.CalnPhases.AsLeft;
				}
				else
				{
					crNew.CalnPhase = Constants.CalnPhases.AsFound;
				}
				crNew.SaveSource = Constants.SaveSources.ManualEntry;
				crNew.RepeatType = repeatType;
				tree.Nodes.Add(GetTreeNodeByCalnRepeatResult(crNew));			

				// Current time, time zone
				crNew.CalnTime		 = DateTime.Now;
				// The time is set after the node is built, because the node text does not use it.
				crNew.CalnTimeZone	 = TimeZone.CurrentTimeZone;
				 
				// The technician is filled in only when a user is selected in the manual entry
				// form.
				if(handler.frmManEntry.SelectedUser != null)
				{
					crNew.Technician	 = handler.frmManEntry.SelectedUser.ToString();
					crNew.TechnicianID	 = handler.frmManEntry.SelectedUser.UserID;
				}

				// Switch to the new one
				handler.CurrentCalnResult = crNew;

                // Focus this calibrtion result
                handler.frmManEntry.FocusOnLastRepeatInTreeResults();
            }
			
			// The calibration is done in chronological order and it's not possible to add this repeat due to that fact
			else
			{
				string textToCaption = LangMan.GetuniversalText("manenter_saving_asFound_after_asLeft_denied", "You are not allowed to save AsLeft repeats before AsFound repeats, please enter the calibration repeats in chronological order");
				string captionHeading = LangMan.GetuniversalText("error_heading", "Error");
				MessageBox.Show(this, textToCaption, captionHeading, MessageBoxButtons.OK, MessageBoxIcon.Stop);
			}
		}

		/// <summary>
		/// An As Left repeat is always allowed. An As Found repeat is allowed only while no As Left
		/// repeat exists. Example: after one As Left, adding an As Found returns false, and
		/// BxAddRepeat shows the error.
		/// </summary>
		internal bool BxPossibleToAddNewRepeat(bool asLeft)
		{
			// Only possible to add new AsFound repeat before any AsLeft repeat
			if (asLeft == true)
			{
				return true;
			}
            if (eventResult.AsLeftResultCount <= 0)
            {
                return true;
            }

            return false;
		}

		internal void BxDeleteRepeat(int index, TreeView tree)
		{
			// An index out of range does nothing. The repeat and the tree node are removed at the
			// same index, so the tree nodes must be kept in repeat order.
			if (index < 0 || index >= eventResult.Repeats.Count)
			{
				return;
			}
			eventResult.Repeats.RemoveAt(index);
			tree.Nodes.RemoveAt(index);
			
			// Select a certain repeat result if there still are repeat results
			if (tree != null && tree.SelectedNode != null && tree.SelectedNode.Tag is CalnRepeatResult)
			{
				// The selected node's repeat becomes current. If no node tagged with a repeat is
				// selected, the current repeat becomes null. ResultChanged is then raised either
				// way.
				handler.CurrentCalnResult = (CalnRepeatResult) tree.SelectedNode.Tag;
			}
			else
			{
				handler.CurrentCalnResult = null;
			}
			handler.ResultChanged(handler.frmManEntry);
		}

		protected virtual void Handler_AfterCalnRepeatResultChangedEvent(object sender, EventArgs e)
		{
			if (handler.CurrentCalnResult == null)
			{
				return;
			}			

			// This mirrors the current repeat's phase into the radio buttons. If the As Found
			// button changes state, rbutAsFound_CheckedChanged runs. It writes the same phase back
			// and raises ResultChanged again.
			if (handler.CurrentCalnResult.CalnPhase.Equals(Constants.CalnPhases.AsFound))
			{
				rbutAsFound.Checked = true;
				rbutAsLeft.Checked = false;
			}
			else
			{
				rbutAsFound.Checked = false;
				rbutAsLeft.Checked = true;
			}

		}

		protected override void OnPaintBackground(PaintEventArgs pevent)
		{
			base.OnPaintBackground (pevent);

			// Separator lines at the top and bottom edge, across the whole width.
			SeparatorDrawLine(pevent.Graphics, ClientSize.Width, 0);
			// Size.Height - 1 is the last visible row. At the designed height of 28, the lines are
			// drawn at y = 0 and y = 27.
			SeparatorDrawLine(pevent.Graphics, ClientSize.Width, Size.Height - 1);
		}

		private void SeparatorDrawLine(Graphics graphics, int width, int yCord)
		{
			Pen pen = new Pen(Color.FromKnownColor(KnownColor.ControlDark));
			graphics.DrawLine(pen, 0, yCord, width, yCord);
			// A new pen is made and disposed for each line.
			pen.Dispose();
		}

		private void butNewRepeat_Click(object sender, System.EventArgs e)
		{
		}

		internal void CreateNewRepeat(TreeView tree, bool bInputAndOutput, EntrySettings entrySettings)
		{
			
			frmStoreRepeat frmNewRepeat = new frmStoreRepeat();
			if (frmNewRepeat.ShowDialog(this) == DialogResult.OK)
			{
				// Repeats made through this dialog are always of type Linearity.
				BxAddRepeat(frmNewRepeat.AsLeftSelected, Constants.RepeatTypes.Linearity, tree, bInputAndOutput, entrySettings);
                // This mirrors the dialog's choice in the radio buttons. The paired buttons switch
                // each other, so rbutAsFound_CheckedChanged writes the phase to the current
                // repeat.
                rbutAsLeft.Checked = frmNewRepeat.AsLeftSelected;
			}
		}

		private void updwRepeat_ValueChanged(object sender, System.EventArgs e)
		{
			int lUpDown;

			if (uiEventsDisabled)
			{
				return;
			}

			// Check number of repeats
			lUpDown = (int) updwRepeat.Value;
			// A value above the repeat count is clamped to the count. Setting Value raises this
			// handler again, and that call selects the repeat. Example: with 3 repeats, 5 becomes
			// 3, then Repeats[2] becomes current.
			if (lUpDown > eventResult.Repeats.Count)
			{
				updwRepeat.Value = eventResult.Repeats.Count;
				return;
			}

			// Switch to the selected one
			handler.CurrentCalnResult = eventResult.Repeats[lUpDown - 1];
		}

		/// <summary>
		/// Only As Found is wired to this handler; the paired As Left button raises its change
		/// through it. Does nothing when CurrentCalnResult is null.
		/// </summary>
		private void rbutAsFound_CheckedChanged(object sender, EventArgs e)
		{			
			if (handler.CurrentCalnResult == null)
			{
				return;
			}
			if (rbutAsFound.Checked)
			{
				handler.CurrentCalnResult.CalnPhase = Constants.CalnPhases.AsFound;				
			}
			else
			{
				handler.CurrentCalnResult.CalnPhase = Constants.CalnPhases.AsLeft;
			}
			// The phase change is reported to the handler, the same way a deletion is.
			handler.ResultChanged(handler.frmManEntry);
		}

		#region "Dispose and Component Designer generated code"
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

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			butNewRepeat = new JalriZo.Button();
			updwRepeat = new System.Windows.Forms.NumericUpDown();
			rbutAsLeft = new System.Windows.Forms.RadioButton();
			rbutAsFound = new System.Windows.Forms.RadioButton();
			cboRepeats = new System.Windows.Forms.ComboBox();
			butStoreRepeat = new JalriZo.Button();
			lblRepeat = new JalriZo.Label();
			lblCalibration = new JalriZo.Label();
			((System.ComponentModel.ISupportInitialize)(updwRepeat)).BeginInit();
			SuspendLayout();
			// 
			// butNewRepeat
			// 
			butNewRepeat.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right));
			butNewRepeat.AutoEllipsis = true;
			butNewRepeat.BackColor = System.Drawing.SystemColors.Control;
			butNewRepeat.BxLabelField = null;
			butNewRepeat.BxParallelField = null;
			butNewRepeat.BxParallelParentField = null;
			butNewRepeat.BxPreviousField = null;
			butNewRepeat.BxTextSel = JalriZo.GeneralTexts.None;
			butNewRepeat.FlatStyle = System.Windows.Forms.FlatStyle.System;
			butNewRepeat.Location = new System.Drawing.Point(362, 4);
			butNewRepeat.Name = "butNewRepeat";
			butNewRepeat.Size = new System.Drawing.Size(172, 20);
			butNewRepeat.TabIndex = 12;
			butNewRepeat.Text = "&New Calibration Repeat";
			butNewRepeat.UseVisualStyleBackColor = false;
			butNewRepeat.Visible = false;
			butNewRepeat.Click += butNewRepeat_Click;
			// 
			// updwRepeat
			// 
			updwRepeat.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right));
			updwRepeat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			updwRepeat.Location = new System.Drawing.Point(624, 4);
			updwRepeat.Minimum = new decimal(new int[] {1,
            0,
            0,
            0});
			updwRepeat.Name = "updwRepeat";
			updwRepeat.Size = new System.Drawing.Size(42, 20);
			updwRepeat.TabIndex = 11;
			updwRepeat.Value = new decimal(new int[] {1,
            0,
            0,
            0});
			updwRepeat.Visible = false;
			updwRepeat.ValueChanged += updwRepeat_ValueChanged;
			// 
			// rbutAsLeft
			// 
			rbutAsLeft.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			rbutAsLeft.Location = new System.Drawing.Point(178, 4);
			rbutAsLeft.Name = "rbutAsLeft";
			rbutAsLeft.Size = new System.Drawing.Size(92, 20);
			rbutAsLeft.TabIndex = 10;
			rbutAsLeft.Text = "As Left";
			// 
			// rbutAsFound
			// 
			rbutAsFound.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			rbutAsFound.Location = new System.Drawing.Point(86, 4);
			rbutAsFound.Name = "rbutAsFound";
			rbutAsFound.Size = new System.Drawing.Size(90, 20);
			rbutAsFound.TabIndex = 9;
			rbutAsFound.Text = "As Found";
			rbutAsFound.CheckedChanged += rbutAsFound_CheckedChanged;
			// 
			// cboRepeats
			// 
			cboRepeats.Location = new System.Drawing.Point(212, 2);
			cboRepeats.Name = "cboRepeats";
			cboRepeats.Size = new System.Drawing.Size(16, 21);
			cboRepeats.TabIndex = 13;
			cboRepeats.Text = "comboBox1";
			cboRepeats.Visible = false;
			// 
			// butStoreRepeat
			// 
			butStoreRepeat.AutoEllipsis = true;
			butStoreRepeat.BxLabelField = null;
			butStoreRepeat.BxParallelField = null;
			butStoreRepeat.BxParallelParentField = null;
			butStoreRepeat.BxPreviousField = null;
			butStoreRepeat.BxTextSel = JalriZo.GeneralTexts.None;
			butStoreRepeat.Location = new System.Drawing.Point(186, 4);
			butStoreRepeat.Name = "butStoreRepeat";
			butStoreRepeat.Size = new System.Drawing.Size(16, 20);
			butStoreRepeat.TabIndex = 14;
			butStoreRepeat.Text = "&Store repeat";
			butStoreRepeat.Visible = false;
			butStoreRepeat.Click += butStoreRepeat_Click;
			// 
			// lblRepeat
			// 
			lblRepeat.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right));
			lblRepeat.AutoEllipsis = true;
			lblRepeat.BxParallelParentField = null;
			lblRepeat.BxPreviousField = null;
			lblRepeat.Location = new System.Drawing.Point(546, 6);
			lblRepeat.Name = "lblRepeat";
			lblRepeat.Size = new System.Drawing.Size(74, 18);
			lblRepeat.TabIndex = 15;
			lblRepeat.Text = "Repeat";
			lblRepeat.Visible = false;
			// 
			// lblCalibration
			// 
			lblCalibration.AutoEllipsis = true;
			lblCalibration.BxParallelParentField = null;
			lblCalibration.BxPreviousField = null;
			lblCalibration.Location = new System.Drawing.Point(8, 6);
			lblCalibration.Name = "lblCalibration";
			lblCalibration.Size = new System.Drawing.Size(74, 16);
			lblCalibration.TabIndex = 16;
			lblCalibration.Text = "Calibration";
			// 
			// RepeatBar
			// 
			Controls.Add(lblCalibration);
			Controls.Add(lblRepeat);
			Controls.Add(butStoreRepeat);
			Controls.Add(cboRepeats);
			Controls.Add(butNewRepeat);
			Controls.Add(updwRepeat);
			Controls.Add(rbutAsLeft);
			Controls.Add(rbutAsFound);
			Name = "RepeatBar";
			Size = new System.Drawing.Size(678, 28);
			((System.ComponentModel.ISupportInitialize)(updwRepeat)).EndInit();
			ResumeLayout(false);

		}
		#endregion

		private void butStoreRepeat_Click(object sender, System.EventArgs e)
		{
			frmStoreRepeat frmDlg = new frmStoreRepeat();
			// Opens the store dialog modally, without an owner window.
			frmDlg.ShowDialog();
		}
	}
}
