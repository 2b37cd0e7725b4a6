/*
 * Combines a text box and a "..." button into one date-entry control. The button opens a small
 * popup form holding a MonthCalendar, placed right-aligned just under the button. Choosing a date
 * writes its short date form into the text box, hides the popup and raises this control's Click. A
 * key press in the calendar or the popup losing activation only hides it. The popup is built on
 * the first click, reused on later clicks and disposed with the control. Text, BorderStyle and
 * EditEnabled pass through to the inner text box, and its focus and validation events are raised
 * again as this control's own.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
namespace ExtControls {
	public class DateControl : System.Windows.Forms.Control {

    /// <summary>
    /// Null until the first button click builds it; after that it is only hidden, never closed, so
    /// Dispose must release it.
    /// </summary>
    private System.Windows.Forms.Form frmCal;
    /// <summary>
    /// Copied into the calendar each time the popup opens, so changes take effect on the next open.
    /// </summary>
    private DateTime _MaxDate;
    private DateTime _MinDate;

		#region " Windows Form Designer generated code "

		public DateControl() {

      // Default range is 1753-01-01 to 9998-12-31, set before the child controls exist.
      MaxDate = new DateTime(9998, 12, 31);
      MinDate = new DateTime(1753, 1, 1);

			//This call is required by the Windows.Forms Form Designer.
			InitializeComponent();

			//Add any initialization after the InitializeComponent() call
      Height = txtDate.Height;
		}

		//Control overrides dispose to clean up the component list.
		protected override void Dispose(bool disposing) {
      if (disposing) {
        if (!(components == null)) {
          components.Dispose();
        }
        // The popup form is never added to Controls or components, so nothing else disposes it.
        if (!(frmCal == null)) {
          frmCal.Dispose();
        }
      }
      base.Dispose(disposing);
		}

		//Required by the Windows.Forms Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows.Forms Form Designer
		//It can be modified using the Windows.Forms Form Designer.  
		//Do not modify it using the code editor.
    internal virtual System.Windows.Forms.Button butSelectDate {
      get { return _butSelectDate; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      set {
        // Unhooks the old button before hooking the new one, so swapping the button leaves exactly
        // one Click subscription.
        EventHandler handler1 = butSelectDate_Click;
        if (_butSelectDate != null) {
          _butSelectDate.Click -= handler1;
        }
        _butSelectDate = value;
        if (_butSelectDate != null) {
          _butSelectDate.Click += handler1;
        }
      }
    }
    private System.Windows.Forms.Button _butSelectDate;
    internal virtual System.Windows.Forms.TextBox txtDate {
      get { return _txtDate; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      set {
        // Each of these handlers forwards a text box event as this control's own event.
        EventHandler handler1 = txtDate_TextChanged;
        EventHandler handler2 = txtDate_LostFocus;
        EventHandler handler3 = txtDate_Validated;
        CancelEventHandler handler4 = txtDate_Validating;
        if (_txtDate != null) {
          _txtDate.TextChanged -= handler1;
          _txtDate.LostFocus -= handler2;
          _txtDate.Validated -= handler3;
          _txtDate.Validating -= handler4;
        }
        _txtDate = value;
        if (_txtDate != null) {
          _txtDate.TextChanged += handler1;
          _txtDate.LostFocus += handler2;
          _txtDate.Validated += handler3;
          _txtDate.Validating += handler4;
        }
      }
    }
    private System.Windows.Forms.TextBox _txtDate;
    //Required by the Windows.Forms Form Designer
    [DebuggerStepThrough()]
		private void InitializeComponent() {
      this.butSelectDate = new System.Windows.Forms.Button();
      this.txtDate = new System.Windows.Forms.TextBox();
      this.SuspendLayout();
      //
      //butSelectDate
      //
      this.butSelectDate.Anchor = ((AnchorStyles)(AnchorStyles.Top | AnchorStyles.Right));
      this.butSelectDate.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.butSelectDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
      this.butSelectDate.Location = new System.Drawing.Point(295, 0);
      this.butSelectDate.Name = "butSelectDate";
      this.butSelectDate.Size = new System.Drawing.Size(26, 20);
      this.butSelectDate.TabIndex = 1;
      this.butSelectDate.Text = "...";
      this.butSelectDate.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
      //
      //txtDate
      //
      this.txtDate.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right)));
      this.txtDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
      this.txtDate.Location = new System.Drawing.Point(0, 0);
      this.txtDate.Name = "txtDate";
      this.txtDate.Size = new System.Drawing.Size(292, 20);
      this.txtDate.TabIndex = 0;
      //
      //DateControl
      //
      this.Controls.Add(this.txtDate);
      this.Controls.Add(this.butSelectDate);
      this.Size = new System.Drawing.Size(322, 20);
      this.ResumeLayout(false);
      this.PerformLayout();
		}

		#endregion

    /// <summary>
    /// The getter returns the inner text box's text unchanged, so it may hold any string the user
    /// typed.
    /// </summary>
    public override string Text {
      get { return txtDate.Text; }
      set {
        if ((value != null) && value.Length > 0) {
          try {
            DateTime dt = DateTime.Parse(value);
            if (DateTime.Compare(dt, MaxDate) > 0) {
              throw new ArgumentException("Date later than Max Date" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(MaxDate));
            } else if (DateTime.Compare(dt, MinDate) < 0) {
              throw new ArgumentException("Date less than Min Date" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(MinDate));
            }
          } catch (Exception ParseException) {
          }
        }
        // Every value reaches this line, null and empty included, because the checks above end in
        // an empty catch.
        txtDate.Text = value;
      }
    }

    public DateTime MaxDate {
      get { return _MaxDate; }
      set { _MaxDate = value; }
    }
    public DateTime MinDate {
      get { return _MinDate; }
      set { _MinDate = value; }
    }

    public BorderStyle BorderStyle {
      get { return txtDate.BorderStyle; }
      set { txtDate.BorderStyle = value; }
    }

    public bool EditEnabled {
      get { return !txtDate.ReadOnly; }
      // The text box background is reset to the window colour so that making it read-only does not
      // also grey it.
      set {
        txtDate.ReadOnly = !value;
        txtDate.BackColor = SystemColors.Window;
      }
    }

    private void butSelectDate_Click(object sender, EventArgs e) {
      MonthCalendar tmpCal;
      // On the first click the form and calendar are built and wired up. Later clicks find the
      // calendar as Controls[0], which depends on it being the only control added.
      if (frmCal == null) {
        tmpCal = new MonthCalendar();
        frmCal = new Form();

        frmCal.FormBorderStyle = FormBorderStyle.FixedDialog;
        frmCal.ShowInTaskbar = false;
        frmCal.ControlBox = false;
        frmCal.BackColor = tmpCal.BackColor;
        frmCal.DockPadding.All = 0;
        frmCal.StartPosition = FormStartPosition.Manual;

        tmpCal.Dock = DockStyle.Fill;
        frmCal.Controls.Add(tmpCal);

        frmCal.Deactivate += new EventHandler(DeaktivateEventHandler);
        tmpCal.DateSelected += new DateRangeEventHandler(DateRangeEventHandler);
        tmpCal.KeyPress += new KeyPressEventHandler(KeyPressEventHandler);
      } else {
        tmpCal = (MonthCalendar)frmCal.Controls[0];
      }

      // Pads the calendar size by 16 horizontally and 2 vertically; a 200×150 calendar gives a
      // 216×152 client area.
      frmCal.ClientSize = new System.Drawing.Size(tmpCal.Size.Width + 16, tmpCal.Size.Height + 2);
      // Aligns the popup's right edge with the button's right edge and its top with the button's
      // bottom. With the control at screen (100,50) and the 26×20 button at (295,0), the right
      // edge is 421 and the top is 70.
      frmCal.Location = new System.Drawing.Point((PointToScreen(this.butSelectDate.Location).X + this.butSelectDate.Width) - frmCal.Size.Width, PointToScreen(this.butSelectDate.Location).Y + this.butSelectDate.Size.Height);

      tmpCal.MaxDate = MaxDate;
      tmpCal.MinDate = MinDate;
      // Empty text selects today. Text that ToDate cannot convert throws and also falls back to
      // today.
      try {
        if (Text.Length < 1) {
          tmpCal.SelectionStart = System.DateTime.Today;
        } else {
          tmpCal.SelectionStart = Microsoft.VisualBasic.CompilerServices.Conversions.ToDate(Text);
        }
      } catch (Exception ConvException) {
        tmpCal.SelectionStart = Microsoft.VisualBasic.DateAndTime.Today;
      }
      tmpCal.SelectionEnd = tmpCal.SelectionStart;
      frmCal.Show();
    }

    /// <summary>
    /// Hiding instead of closing keeps the form alive for reuse.
    /// </summary>
    private void ClosePopup() {
      frmCal.Visible = false;
    }

    public void DeaktivateEventHandler(object sender, EventArgs e) {
      ClosePopup();
    }

    public void DateRangeEventHandler(object sender, DateRangeEventArgs e) {
      // A read-only or disabled control still closes the popup, but its text stays unchanged and
      // no Click is raised.
      if (!txtDate.ReadOnly && txtDate.Enabled) {
        Text = e.Start.ToShortDateString();
      }
      ClosePopup();

      if (!txtDate.ReadOnly && txtDate.Enabled) {
        //if  datecontrol is editable then datecontrol_click event will be called after 
        //user's input. If datecontrol text is changed programaticly then datecontrol_click
        //event will be called.
        OnClick(e);
      }
    }

    /// <summary>
    /// Any key pressed in the calendar dismisses it without choosing a date.
    /// </summary>
    public void KeyPressEventHandler(object sender, KeyPressEventArgs e) {
      ClosePopup();
    }

    private void txtDate_TextChanged(object sender, EventArgs e) {
      // Passes the typed text through the Text setter, which writes the same string back to the
      // text box, then raises this control's TextChanged.
      Text = txtDate.Text;
      OnTextChanged(e);
    }

    private void txtDate_LostFocus(object sender, EventArgs e) {
      OnLostFocus(e);
    }

    private void txtDate_Validated(object sender, EventArgs e) {
      OnValidated(e);
    }

    private void txtDate_Validating(object sender, CancelEventArgs e) {
      OnValidating(e);
    }

    protected override void OnGotFocus(System.EventArgs e) {
      base.OnGotFocus(e);
      // Focus on the outer control moves straight to the text box, so typing goes there.
      txtDate.Select();
    }
  }

}
