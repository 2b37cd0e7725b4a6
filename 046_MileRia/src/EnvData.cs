/*
 * A WinForms user control for editing one calibration repeat's date, two technicians, time spent
 * and certificate number, plus a centric point for eccentricity repeats.
 * UpdateUIWithCalnRepeatData fills the controls from a CalnRepeatResult.
 * FillCalnResultWithDataFromUI and FillCalnEventWithDataFromUI write the edited values back.
 * setSettings decides which fields are visible or enabled and stores the UTC-offset flag that the
 * date display later uses. The technician combo boxes list the users given through UserArray, and
 * the SelectedUser setter also pushes technician names and IDs into every repeat held by the
 * handler's repeat bar.
 */
using System;

using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Resources;

using ValleRo;
using RenleRo = ValleRo.RenleRo;
using ValtaRa;
using Constants = ValtaRa.Constants;
using TalbedexLang;



namespace MileRia
{
	public class EnvData : System.Windows.Forms.UserControl
	{
		private AlmeTor.TextBox txtDate;
		private JalriZo.Label lblDate;
		private JalriZo.Label lblTechnican;
		private System.Windows.Forms.ComboBox cboTechnicans;
		private System.ComponentModel.Container components = null;		
		private System.Windows.Forms.ComboBox cboTechnicans2;
        private AlmeTor.TextBox txtCertNr;
        private JalriZo.Label lblCertNr;
        private AlmeTor.TextBox txtWorkingHours;
        private JalriZo.Label lblWorkingHours;
        private AlmeTor.TextBox txtCentricPoint;
        private JalriZo.Label lblCentricPoint;
        private CalnRepeatResult _repeatResult;
        /// <summary>
        /// Copied in setSettings and read when UpdateUIWithCalnRepeatData formats the date, so it
        /// only takes effect for updates made after setSettings.
        /// </summary>
        private bool _showUtcOffset;
        /// <summary>
        /// Gives the SelectedUser setter its path to the current event result's repeats.
        /// </summary>
        private Handler handler;
        
		
		public EnvData(Handler handler)
		{		
			InitializeComponent();
			// The date box starts at the current local time, formatted in the current culture.
			this.txtDate.Text = System.DateTime.Now.ToString();			
            this.handler = handler;
		}
		
		/// <summary>
		/// The getter copies only the first combo's items into a new array. The setter fills both
		/// combos with the same users, so a user can be chosen in either.
		/// </summary>
		public RenleRo.User[] UserArray
		{
			get
			{
				RenleRo.User[] userArray = new RenleRo.User[this.cboTechnicans.Items.Count];
				this.cboTechnicans.Items.CopyTo(userArray, 0);
				return userArray;
			}
			set
			{
				this.cboTechnicans.Items.Clear();
				this.cboTechnicans.Items.AddRange(value);

                this.cboTechnicans2.Items.Clear();
                this.cboTechnicans2.Items.AddRange(value);
			}
		}


		
		/// <summary>
		/// The getter prefers the first combo's selection and uses the second only when the first
		/// has none. It returns null when neither has a selection.
		/// </summary>
		public RenleRo.User SelectedUser
		{
			get
			{
				if (this.cboTechnicans.SelectedItem != null)
				{
					return (RenleRo.User) this.cboTechnicans.SelectedItem;

				}
                else if (this.cboTechnicans2.SelectedItem != null)
                {
                    return (RenleRo.User)this.cboTechnicans2.SelectedItem;
                }
                else
				{
					return null;
				}
			}

			set
			{
                // Only the first combo is set here, but the loop below rewrites both technician
                // pairs on every repeat from whatever the two combos currently show.
                this.cboTechnicans.SelectedItem = value;

                if (this.handler.RepeatBar.EventResult != null && this.handler.RepeatBar.EventResult.Repeats != null)
                {
                    // Iterate through all repeats and update
                    for (int i = 0; i < this.handler.RepeatBar.EventResult.Repeats.Count; i++)
                    {
                        // Every repeat gets the visible text as its technician name. The ID is
                        // copied only when the selected user's ToString or UserID equals that
                        // text. For example, if a user is selected and its name is then typed over
                        // with other text, the name is stored with an empty ID.
                        this.handler.RepeatBar.EventResult.Repeats[i].Technician = this.cboTechnicans.Text;
                        if (this.cboTechnicans.SelectedItem != null)
                        {
                            if (this.cboTechnicans.SelectedItem.ToString().Equals(this.cboTechnicans.Text) || ((RenleRo.User)this.cboTechnicans.SelectedItem).UserID.Equals(this.cboTechnicans.Text))
                            {
                                this.handler.RepeatBar.EventResult.Repeats[i].TechnicianID = ((RenleRo.User)this.cboTechnicans.SelectedItem).UserID;
                            }
                            else
                            {
                                this.handler.RepeatBar.EventResult.Repeats[i].TechnicianID = "";
                            }
                        }
                        else
                        {
                            this.handler.RepeatBar.EventResult.Repeats[i].TechnicianID = "";
                        }

                        this.handler.RepeatBar.EventResult.Repeats[i].Technician2 = this.cboTechnicans2.Text;
                        if (this.cboTechnicans2.SelectedItem != null)
                        {
                            if (this.cboTechnicans2.SelectedItem.ToString().Equals(this.cboTechnicans2.Text) || ((RenleRo.User)this.cboTechnicans2.SelectedItem).UserID.Equals(this.cboTechnicans2.Text))
                            {
                                this.handler.RepeatBar.EventResult.Repeats[i].TechnicianID2 = ((RenleRo.User)this.cboTechnicans2.SelectedItem).UserID;
                            }
                            else
                            {
                                this.handler.RepeatBar.EventResult.Repeats[i].TechnicianID2 = "";
                            }
                        }
                        else
                        {
                            this.handler.RepeatBar.EventResult.Repeats[i].TechnicianID2 = "";
                        }
                    }
                }
			}
		}
		
		/// <summary>
		/// Reads the box in the current culture, the same format that the setter and the
		/// constructor write. Text that doesn't parse yields DateTime.Now instead of an error.
		/// </summary>
		public DateTime Date
		{
			get
			{
				if (txtDate.Text != null && txtDate.Text.Length >= 0)
				{
					DateTime res;
					if (DateTime.TryParse(txtDate.Text, out res))
					{
						return res;
					}
					else
					{
						return DateTime.Now;
					}
				}
				else
				{
					return DateTime.Now;
				}
			}
			set
			{
				this.txtDate.Text = value.ToString();
			}
		}
		
		
		internal void setSettings(EntrySettings settings)
		{
            // The certificate number row is hidden when CertificateNumberEnabled is true and shown
            // when it is false.
            this.txtCertNr.Visible = !settings.CertificateNumberEnabled;
            this.lblCertNr.Visible = !settings.CertificateNumberEnabled;

            this.txtWorkingHours.Visible = settings.WorkTimeUsedVisible;
            this.lblWorkingHours.Visible = settings.WorkTimeUsedVisible;

			this.txtDate.Enabled = settings.DateTimeEnabled;

            this._showUtcOffset = settings.ShowUtcOffset;

            // Both technician combos are locked while MobileSecurityPlus is set.
            cboTechnicans.Enabled = !settings.MobileSecurityPlus;
            cboTechnicans2.Enabled = !settings.MobileSecurityPlus;
		}
		
		/// <summary>
		/// A null repeat returns without any change. Technician fields are written before the date
		/// is checked, so they are already stored if the date check throws. Time spent and the
		/// centric point are written only after the date passes.
		/// </summary>
		internal void FillCalnResultWithDataFromUI(CalnRepeatResult repeatResult)
		{
			if (repeatResult == null)
			{
				return;
			}
			
			repeatResult.Technician = cboTechnicans.Text;
            repeatResult.Technician2 = cboTechnicans2.Text;
            if (this.cboTechnicans.SelectedItem != null)
            {
                if (this.cboTechnicans.SelectedItem.ToString().Equals(this.cboTechnicans.Text) || ((RenleRo.User)this.cboTechnicans.SelectedItem).UserID.Equals(this.cboTechnicans.Text))
                {
                    repeatResult.TechnicianID = ((RenleRo.User)this.cboTechnicans.SelectedItem).UserID;
                }
                else
                {
                    repeatResult.TechnicianID = "";
                }
            }
            else
            {
                repeatResult.TechnicianID = "";
            }

            if (this.cboTechnicans2.SelectedItem != null)
            {
                if (this.cboTechnicans2.SelectedItem.ToString().Equals(this.cboTechnicans2.Text) || ((RenleRo.User)this.cboTechnicans2.SelectedItem).UserID.Equals(this.cboTechnicans2.Text))
                {
                    repeatResult.TechnicianID2 = ((RenleRo.User)this.cboTechnicans2.SelectedItem).UserID;
                }
                else
                {
                    repeatResult.TechnicianID2 = "";
                }
            }
            else
            {
                repeatResult.TechnicianID2 = "";
            }


			if (txtDate.Text != null && txtDate.Text.Length >= 0)
			{
				try
				{
					// This parse only checks the date. On failure the box is reset to now and a
					// localized exception is raised to the caller.
					DateTime dt = DateTime.Parse(this.txtDate.Text);
				}
				catch
				{
					this.txtDate.Text = System.DateTime.Now.ToString();
					throw new Exception(LangMan.GetuniversalText("errorCalDate", "Illegal calibration date"));
				}

				// Only the date parts are compared, so a later time today is accepted. For
				// example, at 10:00 an entry of 23:00 the same day passes, while 00:00 the next
				// day throws and resets the box.
				if (DateTime.Parse(this.txtDate.Text).Date > System.DateTime.Now.Date)
				{
					this.txtDate.Text = System.DateTime.Now.ToString();
                    throw new Exception(LangMan.GetuniversalText("errorCalDateAhead", "Illegal calibration date. Calibration date cannot be ahead of current date!"));
				}
				repeatResult.CalnTime = DateTime.Parse(this.txtDate.Text);
                // The offset is taken from the local time zone for that particular moment, so a
                // date on the other side of a daylight-saving change gets that date's offset.
                repeatResult.CalnTimeUTCOffset = TimeZoneInfo.Local.GetUtcOffset(repeatResult.CalnTime);

				// Text with no time part parses to midnight, so it is stored as date-only. An
				// explicit 00:00:00 is treated the same way.
				if (DateTime.Parse(txtDate.Text).TimeOfDay.TotalSeconds == 0.0)
				{
					repeatResult.ShowDateOnly = true;
				}
				else
				{
					repeatResult.ShowDateOnly = false;
				}
			}				
			
			try
			{
                // An empty box leaves TaskTime as it was, and any exception from the conversion
                // stores NaN.
                if (txtWorkingHours.Text != null && txtWorkingHours.Text.Length > 0)
                {
                    repeatResult.TaskTime = new Value(txtWorkingHours.Text, Value.UseAwayFromZeroRounding).RawReading;
                }
                
			}
			catch
			{
				repeatResult.TaskTime = Double.NaN;
			}
            try
            {
                // All flags are cleared first, so at most one point ends up marked. The typed
                // number is a one-based position. For example, "3" with five points marks
                // ResultPoints[2], while 0 or 6 marks none. Exceptions here are swallowed, leaving
                // the flags as they stood at that point.
                if (repeatResult.RepeatType == Constants.RepeatTypes.Eccentricity && repeatResult.ResultPoints != null)
                {
                    foreach (ResultPointScale rps in repeatResult.ResultPoints)
                    {
                        rps.IsCentricPoint = false;
                    }

                    if (txtCentricPoint.Text != null && txtCentricPoint.Text.Length > 0)
                    {
                        if (!new Value(txtCentricPoint.Text, Value.UseAwayFromZeroRounding).IsIllegalValue)
                        {
                            int centricPointNumber = new Value(txtCentricPoint.Text, Value.UseAwayFromZeroRounding).ToInt32();
                        
                            if(centricPointNumber <= repeatResult.ResultPoints.Count && centricPointNumber > 0)
                            {
                                ((ResultPointScale)repeatResult.ResultPoints[centricPointNumber - 1]).IsCentricPoint = true;
                            }
                        }
                    }
                }
                                                
            }
            catch
            {
                
            }
		}
		
		/// <summary>
		/// Called with null, this stores null and leaves every control as it was.
		/// </summary>
		internal void UpdateUIWithCalnRepeatData(CalnRepeatResult repeatResult)
		{
			_repeatResult = repeatResult;
			if (repeatResult == null)
			{
				return;
			}

            if (repeatResult.RepeatType == Constants.RepeatTypes.Eccentricity)
            {
                this.lblCentricPoint.Visible = true;
                this.txtCentricPoint.Visible = true;
                if (repeatResult.ResultPoints != null)
                {
                    // Shows the PointNumber of the first flagged point. Each unflagged point met
                    // before it blanks the box. With no points at all, the box keeps its previous
                    // text.
                    foreach (ResultPointScale rps in repeatResult.ResultPoints)
                    {
                        if (rps.IsCentricPoint)
                        {
                            this.txtCentricPoint.Text = rps.PointNumber.ToString();
                            break;
                        }
                        else
                        {
                            this.txtCentricPoint.Text = "";
                        }
                    }
                }
            }
            else
            {
                this.lblCentricPoint.Visible = false;
                this.txtCentricPoint.Visible = false;
            }

			if (repeatResult.Technician != null)
			{
				this.cboTechnicans.Text = repeatResult.Technician;
			}
			// An empty or null name clears the selection, so FillCalnResultWithDataFromUI then
			// writes an empty technician ID.
			if (string.IsNullOrEmpty(repeatResult.Technician))
			{
				this.cboTechnicans.SelectedItem = null;
			}

            if (repeatResult.Technician2 != null)
            {
                this.cboTechnicans2.Text = repeatResult.Technician2;
            }
            if (string.IsNullOrEmpty(repeatResult.Technician2))
            {
                this.cboTechnicans2.SelectedItem = null;
            }



            // Formatting depends on the flag stored by setSettings and on the repeat's
            // ShowDateOnly value.
            txtDate.Text = DateTimeHandler.ShowDateTimeWithUTCOffset(repeatResult.CalnTime, null, this._showUtcOffset, repeatResult.ShowDateOnly);
			
			// Zero is shown as an empty box. Reading an empty box back leaves TaskTime unchanged,
			// so zero survives a round trip.
			if (repeatResult.TaskTime == 0.0)
			{
				this.txtWorkingHours.Text = "";
			}
			else
			{
				this.txtWorkingHours.Text = repeatResult.TaskTime.ToString();
			}
		}
		
		internal void FillCalnEventWithDataFromUI(EventResult eventresult)
		{
			// The text is copied even while the certificate row is hidden by setSettings.
			eventresult.CertNo = this.txtCertNr.Text;
		}
		

		
		/// <summary>
		/// Disposes the designer component container before the base control's own disposal.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
					components.Dispose();
			}
			base.Dispose( disposing );
		}
		
		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.txtDate = new AlmeTor.TextBox();
			this.lblDate = new JalriZo.Label();
			this.lblTechnican = new JalriZo.Label();
			this.cboTechnicans = new System.Windows.Forms.ComboBox();
			this.cboTechnicans2 = new System.Windows.Forms.ComboBox();
            this.txtCertNr = new AlmeTor.TextBox();
            this.lblCertNr = new JalriZo.Label();
            this.txtWorkingHours = new AlmeTor.TextBox();
            this.lblWorkingHours = new JalriZo.Label();
            this.txtCentricPoint = new AlmeTor.TextBox();
            this.lblCentricPoint = new JalriZo.Label();
            this.SuspendLayout();
            // 
            // txtDate
            // 
            this.txtDate.BackColor = System.Drawing.SystemColors.Window;
            this.txtDate.BxLabelField = null;
            this.txtDate.BxParallelField = null;
            this.txtDate.BxParallelParentField = null;
            this.txtDate.BxPreviousField = null;
            this.txtDate.Location = new System.Drawing.Point(180, 12);
            this.txtDate.Name = "txtDate";
            this.txtDate.Size = new System.Drawing.Size(186, 20);
            this.txtDate.TabIndex = 1;
            // 
            // lblDate
            // 
            this.lblDate.AutoEllipsis = true;
            this.lblDate.BxParallelParentField = null;
            this.lblDate.BxPreviousField = null;
            this.lblDate.Location = new System.Drawing.Point(10, 12);
            this.lblDate.Name = "lblDate";
            this.lblDate.Size = new System.Drawing.Size(170, 16);
            this.lblDate.TabIndex = 0;
            this.lblDate.Text = "Date";
            // 
            // lblTechnican
            // 
            this.lblTechnican.AutoEllipsis = true;
            this.lblTechnican.BxParallelParentField = null;
            this.lblTechnican.BxPreviousField = null;
            this.lblTechnican.Location = new System.Drawing.Point(10, 36);
            this.lblTechnican.Name = "lblTechnican";
            this.lblTechnican.Size = new System.Drawing.Size(170, 16);
            this.lblTechnican.TabIndex = 2;
            this.lblTechnican.Text = "Calibrated by";
            // 
            // cboTechnicans
            // 
            this.cboTechnicans.Location = new System.Drawing.Point(180, 36);
            this.cboTechnicans.Name = "cboTechnicans";
            this.cboTechnicans.Size = new System.Drawing.Size(186, 21);
            this.cboTechnicans.TabIndex = 3;
            // 
            // cboTechnicans2
            // 
            this.cboTechnicans2.Location = new System.Drawing.Point(180, 64);
            this.cboTechnicans2.Name = "cboTechnicans2";
            this.cboTechnicans2.Size = new System.Drawing.Size(186, 21);
            this.cboTechnicans2.TabIndex = 4;
            // 
            // txtCertNr
            // 
            this.txtCertNr.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtCertNr.BackColor = System.Drawing.SystemColors.Window;
            this.txtCertNr.BxLabelField = null;
            this.txtCertNr.BxParallelField = null;
            this.txtCertNr.BxParallelParentField = null;
            this.txtCertNr.BxPreviousField = null;
            this.txtCertNr.Location = new System.Drawing.Point(658, 64);
            this.txtCertNr.Name = "txtCertNr";
            this.txtCertNr.Size = new System.Drawing.Size(144, 20);
            this.txtCertNr.TabIndex = 10;
            // 
            // lblCertNr
            // 
            this.lblCertNr.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblCertNr.AutoEllipsis = true;
            this.lblCertNr.BxParallelParentField = null;
            this.lblCertNr.BxPreviousField = null;
            this.lblCertNr.Location = new System.Drawing.Point(482, 64);
            this.lblCertNr.Name = "lblCertNr";
            this.lblCertNr.Size = new System.Drawing.Size(170, 16);
            this.lblCertNr.TabIndex = 9;
            this.lblCertNr.Text = "Certificate Number";
            // 
            // txtWorkingHours
            // 
            this.txtWorkingHours.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtWorkingHours.BackColor = System.Drawing.SystemColors.Window;
            this.txtWorkingHours.BxLabelField = null;
            this.txtWorkingHours.BxParallelField = null;
            this.txtWorkingHours.BxParallelParentField = null;
            this.txtWorkingHours.BxPreviousField = null;
            this.txtWorkingHours.Location = new System.Drawing.Point(658, 12);
            this.txtWorkingHours.Name = "txtWorkingHours";
            this.txtWorkingHours.Size = new System.Drawing.Size(144, 20);
            this.txtWorkingHours.TabIndex = 6;
            this.txtWorkingHours.TextChanged += new System.EventHandler(this.txtWorkingHours_TextChanged);
            // 
            // lblWorkingHours
            // 
            this.lblWorkingHours.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblWorkingHours.AutoEllipsis = true;
            this.lblWorkingHours.BxParallelParentField = null;
            this.lblWorkingHours.BxPreviousField = null;
            this.lblWorkingHours.Location = new System.Drawing.Point(482, 12);
            this.lblWorkingHours.Name = "lblWorkingHours";
            this.lblWorkingHours.Size = new System.Drawing.Size(170, 16);
            this.lblWorkingHours.TabIndex = 5;
            this.lblWorkingHours.Text = "Time spent (h)";
            // 
            // txtCentricPoint
            // 
            this.txtCentricPoint.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtCentricPoint.BackColor = System.Drawing.SystemColors.Window;
            this.txtCentricPoint.BxLabelField = null;
            this.txtCentricPoint.BxParallelField = null;
            this.txtCentricPoint.BxParallelParentField = null;
            this.txtCentricPoint.BxPreviousField = null;
            this.txtCentricPoint.Location = new System.Drawing.Point(658, 36);
            this.txtCentricPoint.Name = "txtCentricPoint";
            this.txtCentricPoint.Size = new System.Drawing.Size(144, 20);
            this.txtCentricPoint.TabIndex = 8;
            this.txtCentricPoint.TextChanged += new System.EventHandler(this.txtCentricPoint_TextChanged);
            // 
            // lblCentricPoint
            // 
            this.lblCentricPoint.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblCentricPoint.AutoEllipsis = true;
            this.lblCentricPoint.BxParallelParentField = null;
            this.lblCentricPoint.BxPreviousField = null;
            this.lblCentricPoint.Location = new System.Drawing.Point(482, 36);
            this.lblCentricPoint.Name = "lblCentricPoint";
            this.lblCentricPoint.Size = new System.Drawing.Size(170, 16);
            this.lblCentricPoint.TabIndex = 7;
            this.lblCentricPoint.Text = "Centric Point";
            // 
            // EnvData
            // 
            this.Controls.Add(this.txtCentricPoint);
            this.Controls.Add(this.lblCentricPoint);
            this.Controls.Add(this.txtWorkingHours);
            this.Controls.Add(this.txtCertNr);
            this.Controls.Add(this.lblCertNr);
            this.Controls.Add(this.lblWorkingHours);
            this.Controls.Add(this.lblDate);
            this.Controls.Add(this.lblTechnican);
            this.Controls.Add(this.txtDate);
            this.Controls.Add(this.cboTechnicans);
            this.Controls.Add(this.cboTechnicans2);
            this.Name = "EnvData";
            this.Size = new System.Drawing.Size(812, 104);
            this.ResumeLayout(false);
            this.PerformLayout();
		}
		#endregion

        /// <summary>
        /// Illegal input is cleared as soon as it is typed. A FormatException is reported in a
        /// localized message box and also clears the box. Other exception types propagate to the
        /// caller.
        /// </summary>
        private void txtWorkingHours_TextChanged(object sender, EventArgs e)
        {
            try
            {
                if (new Value(this.txtWorkingHours.Text, Value.UseAwayFromZeroRounding).IsIllegalValue)
                {
                    this.txtWorkingHours.Text = "";
                }

            }
            catch (FormatException exception1)
            {
                System.Windows.Forms.MessageBox.Show(this, exception1.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                this.txtWorkingHours.Text = "";
            }
        }

        /// <summary>
        /// This check runs only on typing. The range against the number of points is checked later,
        /// in FillCalnResultWithDataFromUI.
        /// </summary>
        private void txtCentricPoint_TextChanged(object sender, EventArgs e)
        {
            try
            {
                
                if (new Value(this.txtCentricPoint.Text, Value.UseAwayFromZeroRounding).IsIllegalValue)
                {
                    this.txtCentricPoint.Text = "";
                }
            }
            catch (FormatException exception1)
            {
                System.Windows.Forms.MessageBox.Show(this, exception1.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                this.txtCentricPoint.Text = "";
            }
        }

       
	}
}
