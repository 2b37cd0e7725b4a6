/*
 * Draws one chart axis (bottom, top, left or right) as a Windows Forms control and reports clicks
 * on its name label and its first and last tick values. The fields below hold the range, format,
 * orientation and name label, and the BxAxis instance built in the constructor reads them directly
 * to lay out and draw ticks whenever Paint fires. Property setters store a value and call Refresh,
 * which does nothing while SuspendLayout is in effect; ResumeLayout clears that flag and redraws
 * once. The mouse handlers rebuild hit rectangles from the last layout on every event, frame a
 * hovered target only when a handler is attached, and raise the matching event on a click.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Threading;

namespace BxChartControlLibrary
{
	public class BxAxisControl : System.Windows.Forms.Control
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		#region Fields

		/// <summary>
		/// Axis title; BxAxis reads its visibility, size and rotation to reserve space and to place
		/// it beside the tick labels.
		/// </summary>
		internal TextLabel   NameLabel;

		/// <summary>
		/// MinValue and MaxValue are spread evenly over the ticks; on a time axis BxAxis casts each
		/// value to long and reads it as DateTime ticks.
		/// </summary>
		internal double      MinValue;
		internal double      MaxValue;
		/// <summary>
		/// Passed to double.ToString or DateTime.ToString for each tick label, depending on
		/// TimeAxis.
		/// </summary>
		internal string      ValueFormatString;
		internal AxisType    Type;
		internal bool        TimeAxis;
		internal BxAxis      Axis;
		/// <summary>
		/// Gridline pen owned by this control and disposed in Dispose; BxAxis also borrows its
		/// Width for the axis tick pen.
		/// </summary>
		internal Pen         LinePen;
		private bool      DrawGrid;
		private bool      Automatic;
		/// <summary>
		/// Passed to every tick label when BxAxis rebuilds the labels.
		/// </summary>
		internal int         rotateValues;
		/// <summary>
		/// Area currently framed by MouseMove; an X of -1 means no frame is on screen.
		/// </summary>
		Rectangle MyRectangle;
		public AxisUserSettings AxisSettings;
		private bool		Suspended; //axis redraw will be suspended during changes
		private bool Axis_Visible;
		/// <summary>
		/// Extra pen width for the tick at value 0; the default of 0 turns that thicker tick off.
		/// </summary>
		private float ZeroLineWidthInc;

		[Description("Mouse event when user clicks axis header")]
		[Category("Mouse")]
		public event AxisMouseClick AxisHeaderClick; 
		[Description("Mouse event when user clicks axis minimum value")]
		[Category("Mouse")]
		public event AxisMouseClick AxisMinValueClick;
		[Description("Mouse event when user clicks axis maximum value")]
		[Category("Mouse")]
		public event AxisMouseClick AxisMaxValueClick;

		/// <summary>
		/// When false, MouseMove and MouseLeave return at once and no hover frame is drawn.
		/// </summary>
		internal bool MouseSelectionHighlight = true;

		#endregion



		public  BxAxisControl()
		{
			InitializeComponent();

			// Control raises Paint event when it needs to update.
			SetStyle(ControlStyles.UserPaint, true);
			// Ignore OnPaintBackground message.
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.DoubleBuffer,true);


			NameLabel = new TextLabel("Axis label");

			// The BxAxis constructor already builds tick labels from this control's fields, so it
			// sees the defaults before the values below are set; DrawAxis rebuilds the labels on
			// every paint, so later values take effect then.
			Axis = new BxAxis(this);

			LinePen = new Pen(Color.DarkGray,1.0f);
			LinePen.DashStyle = DashStyle.Dot;

			// Starts with no hover frame shown.
			MyRectangle = new Rectangle(-1,-1,0,0);
		
			// Each range end is stored both in the field BxAxis reads and in AxisSettings.
			MinValue = AxisSettings.Min = 0.0;
			MaxValue = AxisSettings.Max = 1.0;
			ValueFormatString = "f";
			Type = AxisType.Bottom;
			TimeAxis = false;
			DrawGrid = true;
			Automatic = true;
			rotateValues = 0;
			Suspended = false;
			Axis_Visible = true;

		}

		/// <summary>
		/// LinePen is disposed here because the control owns it.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components!=null)
				{
					components.Dispose();
				}
				if(LinePen != null)
					LinePen.Dispose();
			}
			base.Dispose( disposing );
		}

		#region Properties

		/// <summary>
		/// The setter only stores the flag and does not call Refresh.
		/// </summary>
		[Category("Gridlines")]
		[Description("Controls gridlines on the main chart")]
		public bool GridLinesVisible
		{
			set
			{
				if (DrawGrid != value)
				{
					DrawGrid = value;
				}
			}
			get { return DrawGrid; }
		}

		[Category("Axis style")]
		[Description("Scales axis Min and Max automatically")]
		//automatic scale does not work yet
		public bool AutomaticMinMax
		{
			set
			{
				if (Automatic != value)
				{
					Automatic = value;
				}
			}
			get { return Automatic; }
		}

		[Category("Axis style")]
		[Description("Rotates values")]
		public int RotateValues
		{
			set
			{
				if (rotateValues != value)
				{
					rotateValues = value;
					Refresh();
				}
			}
			get { return rotateValues; }
		}

		[Category("Gridlines")]
		[Description("Gridlines pen dash style")]
		public DashStyle GridPenDash
		{
			set
			{
				if (LinePen.DashStyle != value)
				{
					LinePen.DashStyle = value;
					Refresh();
				}
			}
			get { return LinePen.DashStyle; }
		}
		[Category("Gridlines")]
		[Description("Gridlines pen color")]
		public Color GridPenColor
		{
			set
			{
				if (LinePen.Color != value)
				{
					LinePen.Color = value;
					Refresh();
				}
			}
			get { return LinePen.Color; }
		}
		[Category("Gridlines")]
		[Description("Gridlines pen width")]
		public float GridPenWidth
		{
			set
			{
				if (LinePen.Width != value)
				{
					LinePen.Width = value;
					Refresh();
				}
			}
			get { return LinePen.Width; }
		}
		/// <summary>
		/// Swaps the pen reference; Dispose disposes whichever pen is held at that time.
		/// </summary>
		[Browsable(false)]
		public Pen GridPen
		{
			set
			{
				if(LinePen != value)
				{
					LinePen = value;
					Refresh();
				}
			}
			get { return LinePen; }
		}

		/// <summary>
		/// The getter returns the number of labels from the last layout, not the requested count:
		/// if 20 is set and overlap cuts the layout to 9, it reads 9. The setter clamps to 2..100,
		/// so setting 1 stores 2.
		/// </summary>
		[Category("Gridlines")]
		[Description("Grid lines count")]
		public int GridCount
		{
			set
			{
				if (Axis.GetSetTickCount != value)
				{
					Axis.GetSetTickCount = value;
					Refresh();
				}
			}
			get { return Axis.GetSetTickCount; } 
		}

		/// <summary>
		/// main (zero) grid line tickness
		/// </summary>
		[Category("Gridlines")]
		[Description("Zero grid line width increase")]
		
		public float ZeroLineWidthIncrease
		{
			get
			{
				return ZeroLineWidthInc;
			}
			set
			{
				if (ZeroLineWidthInc != value)
				{
					ZeroLineWidthInc = value;
					Refresh();
				}
			}
		}
		


		[Category("Axis style")]
		[Description("Axis values are either numbers or datetime values")]
		public bool TimeDateAxis
		{
			// Switching the mode resets ValueFormatString to that mode's default, overwriting any
			// custom FormatString.
			set
			{
				if (TimeAxis != value)
				{
					TimeAxis = value;
					if (value)
						ValueFormatString = "hh:mm:ss\r\ndd.MM.yyyy";
					else
						ValueFormatString = "f";
					
					Refresh();
				}
			}
			get
			{
				return TimeAxis;
			}
		}

		[Category("Axis style")]
		[Description("Axis values format string")]
		public string FormatString
		{
			set
			{
				if (ValueFormatString != value)
				{
					ValueFormatString = value;
					Refresh();
				}
			}
			get
			{
				return ValueFormatString;
			}
		}

		[Category("Axis style")]
		[Description("Axis minimum value")]
		public double MinimumValue
		{
			set
			{
				if (MinValue != value)
				{
					MinValue = value;
					Refresh();
				}
			}
			get { return MinValue; }
		}
		
		[Category("Axis style")]
		[Description("Axis maximum value")]
		public double MaximumValue
		{
			set
			{
				if (MaxValue != value)
				{
					MaxValue = value;
					Refresh();
				}
			}
			get { return MaxValue; }
		}

		[Category("Axis name label")]
		[Description("Axis name label text")]
		public string Label
		{
			set
			{
				if (NameLabel.LabelText != value)
				{
					NameLabel.LabelText = value;
					Refresh();
				}
			}
			get { return NameLabel.LabelText; }
		}
		
		[Category("Axis name label")]
		[Description("Axis name label color")]
		public Color LabelColor
		{
			set
			{
				if (NameLabel.LabelColor != value)
				{
					NameLabel.LabelColor = value;
					Refresh();
				}
			}
			get { return NameLabel.LabelColor; }
		}
		
		[Category("Axis name label")]
		[Description("Axis name label font")]
		public Font LabelFont
		{
			set
			{
				if (NameLabel.LabelFont != value)
				{
					NameLabel.LabelFont = value;
					Refresh();
				}
			}
			get { return NameLabel.LabelFont; }
		}

		[Category("Axis name label")]
		[Description("Axis name label visibility")]
		public bool LabelVisible
		{
			set
			{
				if (NameLabel.LabelVisible != value)
				{
					NameLabel.LabelVisible = value;
					Refresh();
				}
			}
			get { return NameLabel.LabelVisible; }
		}

		[Category("Axis name label")]
		[Description("Sets og gets name label rotation angle")]
		public int LabelRotation
		{
			set
			{
				if (NameLabel.Rotation != value)
				{
					NameLabel.Rotation = value;
					Refresh();
				}
			}
			get { return NameLabel.Rotation; }
		}

		[Category("Axis style")]
		[Description("Axis type")]
		public AxisType AxisType
		{
			// Switching between horizontal and vertical swaps width and height through SetBounds,
			// so a wide strip becomes a tall one; the name label turns to 0 or 270 degrees. Type
			// is updated after the bounds change, and the closing Refresh draws with the new type.
			set
			{
				if (Type != value)
				{
					if (value == AxisType.Bottom || value == AxisType.Top)
					{
						NameLabel.Rotation = 0;
						if (Type == AxisType.Left || Type == AxisType.Right)
							SetBounds(Location.X,Location.Y,Size.Height,Size.Width);
					}
					else
					{
						NameLabel.Rotation = 270;
						if (Type == AxisType.Bottom || Type == AxisType.Top)
							SetBounds(Location.X,Location.Y,Size.Height,Size.Width);
					}
					Type = value;
					Refresh();
				}
			}
			get { return Type; }
		}

		/// <summary>
		/// Mirrors into Visible; while false, BxAxis reports a minimum width and height of 0.
		/// </summary>
		internal bool AxisVisible
		{
			get{ return Axis_Visible; }
			set
			{
				if (Axis_Visible != value)
				{
					Axis_Visible = value;
					this.Visible = value;
				}
			}
		}


		#endregion
	

		#region Drawing
		/// <summary>
		/// No repaint happens while Suspended is set, so batched property changes cost one redraw.
		/// </summary>
		public override void Refresh()
		{
			if (!Suspended)
				base.Refresh();
		}

		/// <summary>
		/// Suspended is a bool, not a counter, so a single ResumeLayout ends the suspension however
		/// many SuspendLayout calls preceded it.
		/// </summary>
		public void SuspendLayout()
		{
			Suspended = true;
			base.SuspendLayout ();
		}
		public void ResumeLayout()
		{
			Suspended = false;
			base.ResumeLayout ();
			Refresh();
		}
		//returns minimum height axis can be resized
		public int GetAxisMinimumHeight()
		{
			//if graphics object is not created, create the handle first. Fokes up some times in initialization phase.
			if(IsHandleCreated == false)
			{
				CreateHandle();
			}
			// Measures with a temporary Graphics that is disposed once BxAxis returns the size.
			using (Graphics g = this.CreateGraphics())
			{
				return Axis.GetComponentMinimumHeight(g);
			}
		}

		public int GetAxisMinimumWidth()
		{
			//if graphics object is not created, create the handle first. Fokes up some times in initialization phase.
			if(IsHandleCreated == false)
			{
				CreateHandle();
			}
			using (Graphics g = this.CreateGraphics())
			{
				return Axis.GetComponentMinimumWidth(g);
			}
		}

		/// <summary>
		/// Sets both ends without comparing them to the old values, so it always refreshes, and
		/// only once.
		/// </summary>
		public void SetMinMaxValues(double min, double max)
		{
			MinValue = min;
			MaxValue = max;
			Refresh();
		}

		public int GetAxisTickPosition(int index)
		{
			// Throws IndexOutOfRangeException for an index outside the current label count.
			return Axis.ValuePosition(index);
		}

		/// <summary>
		/// Maps a value linearly between the first and last tick. Horizontal example: ticks at 20
		/// and 420, range 0..100, value 25 gives 400/100*25+20 = 120. Vertical example: ticks at
		/// 300 (minimum) and 10, range 0..10, value 5 gives 300-29*5 = 155. A zero-width range
		/// returns -1, and values outside the range map beyond the end ticks.
		/// </summary>
		public int CalcPositionOnAxis(double position)
		{
			double distance;
			double dPos1 = (double) GetAxisTickPosition(0);
			// GridCount returns the label count from the last layout, so this index is always the
			// last tick.
			double dPos2 = (double) GetAxisTickPosition(GridCount -1);
			if(Type == AxisType.Top || Type == AxisType.Bottom)
			{
				distance = dPos2 - dPos1;
				double valueLength = this.MaximumValue - this.MinimumValue;
				if(valueLength == 0)
					return -1;
				return (int)((distance/valueLength)*(position-this.MinimumValue)+dPos1);
			}
			distance = dPos1 - dPos2;
			double valueLength2 = this.MaximumValue - this.MinimumValue;
			if(valueLength2 == 0)
				return -1;
			return (int)(dPos1-(distance/valueLength2)*(position-this.MinimumValue));
			
		}

		/// <summary>
		/// Draws onto any caller-supplied Graphics and ignores Suspended, unlike the Paint handler.
		/// </summary>
		public void DrawAxisToGraphicsAdapter(Graphics graphics)
		{
			Axis.DrawAxis(graphics);
		}
		#endregion

		#region Component Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.Name = "BxAxisControl";
			this.Size = new System.Drawing.Size(482, 72);
			this.ForeColorChanged += new System.EventHandler(this.BxAxisControl_ForeColorChanged);
			this.Resize += new System.EventHandler(this.BxAxisControl_Resize);
			this.FontChanged += new System.EventHandler(this.BxAxisControl_FontChanged);
			this.Paint += new System.Windows.Forms.PaintEventHandler(this.BxAxisControl_Paint);
			this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.BxAxisControl_MouseMove);
			this.MouseLeave += new System.EventHandler(this.BxAxisControl_MouseLeave);
			this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.BxAxisControl_MouseDown);
			this.VisibleChanged += new System.EventHandler(this.BxAxisControl_VisibleChanged);

		}
		#endregion

		private void BxAxisControl_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			if (!Suspended)
				Axis.DrawAxis(e.Graphics);
		}

		/// <summary>
		/// Tick placement is derived from Size, so every resize triggers a new layout.
		/// </summary>
		private void BxAxisControl_Resize(object sender, System.EventArgs e)
		{
			Refresh();
		}

		private void BxAxisControl_FontChanged(object sender, System.EventArgs e)
		{
			Refresh();
		}

		private void BxAxisControl_ForeColorChanged(object sender, System.EventArgs e)
		{
			Refresh();
		}

		/// <summary>
		/// Hit rectangles come from the label positions of the last layout; a new Graphics is
		/// created only to measure.
		/// </summary>
		private void BxAxisControl_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if (!MouseSelectionHighlight)
				return;

			//redraw wireframe for mouseactive areas
			Rectangle headerRect, minValueRect, maxValueRect;
			using (Graphics g = this.CreateGraphics())
				headerRect = NameLabel.CalculatePosition(g);
			using (Graphics g = this.CreateGraphics())
				minValueRect = Axis.GetValuePosition(g,0);
			using (Graphics g = this.CreateGraphics())
				maxValueRect = Axis.GetValuePosition(g,Axis.GetSetTickCount-1);
			using (Pen axisPen = new Pen(Color.Black,1.0f))
			{
				axisPen.DashStyle = DashStyle.Dot;

				if ((e.X >= headerRect.X) && (e.X <= headerRect.X+headerRect.Width) && (e.Y >= headerRect.Y) && (e.Y <= headerRect.Y+headerRect.Height))
				{
					if (AxisHeaderClick == null)
						return;
					// A previous frame is erased by a full repaint only when both its X and Y
					// differ from the new target's.
					if (MyRectangle.X >= 0 && MyRectangle.X != headerRect.X && MyRectangle.Y != headerRect.Y)
						Refresh();
					MyRectangle.X		= headerRect.X;
					MyRectangle.Y 		= headerRect.Y;
					// One pixel is subtracted because DrawRectangle covers width+1 by height+1
					// pixels, which keeps the frame inside the label bounds.
					MyRectangle.Width 	= headerRect.Width-1;
					MyRectangle.Height 	= headerRect.Height-1;
					using (Graphics g = this.CreateGraphics())
						g.DrawRectangle(axisPen,MyRectangle);
				}
				else if ((e.X >= minValueRect.X) && (e.X <= minValueRect.X+minValueRect.Width) && (e.Y >= minValueRect.Y) && (e.Y <= minValueRect.Y+minValueRect.Height))
				{
					if (AxisMinValueClick == null)
						return;
					if (MyRectangle.X >= 0 && MyRectangle.X != minValueRect.X && MyRectangle.Y != minValueRect.Y)
						Refresh();
					MyRectangle.X		= minValueRect.X;
					MyRectangle.Y 		= minValueRect.Y;
					MyRectangle.Width 	= minValueRect.Width-1;
					MyRectangle.Height 	= minValueRect.Height-1;
					using (Graphics g = this.CreateGraphics())
						g.DrawRectangle(axisPen,MyRectangle);
				}
				else if ((e.X >= maxValueRect.X) && (e.X <= maxValueRect.X+maxValueRect.Width) && (e.Y >= maxValueRect.Y) && (e.Y <= maxValueRect.Y+maxValueRect.Height))
				{
					if (AxisMaxValueClick == null)
						return;
					if (MyRectangle.X >= 0 && MyRectangle.X != maxValueRect.X && MyRectangle.Y != maxValueRect.Y)
						Refresh();
					MyRectangle.X		= maxValueRect.X;
					MyRectangle.Y 		= maxValueRect.Y;
					MyRectangle.Width 	= maxValueRect.Width-1;
					MyRectangle.Height 	= maxValueRect.Height-1;
					using (Graphics g = this.CreateGraphics())
						g.DrawRectangle(axisPen, MyRectangle);
				}
				else if (MyRectangle.X >= 0)
				{
					MyRectangle.X		= -1;
					MyRectangle.Y 		= -1;
					MyRectangle.Width 	= 0;
					MyRectangle.Height 	= 0;
					Refresh();
				}
			}
		}

		private void BxAxisControl_MouseLeave(object sender, System.EventArgs e)
		{
			if (!MouseSelectionHighlight)
				return;
			
			// A repaint removes any hover frame left on screen.
			Refresh(); //get rid of active area wireframes

		}

		private void BxAxisControl_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			Rectangle headerRect, minValueRect, maxValueRect;
			using (Graphics g = this.CreateGraphics())
				headerRect = NameLabel.CalculatePosition(g);
			using (Graphics g = this.CreateGraphics())
				minValueRect = Axis.GetValuePosition(g,0);
			using (Graphics g = this.CreateGraphics())
				maxValueRect = Axis.GetValuePosition(g,Axis.GetSetTickCount-1);

			// The three checks are independent, so overlapping rectangles can raise more than one
			// event for a single click.
			if ((e.X >= headerRect.X) && (e.X <= headerRect.X+headerRect.Width) && (e.Y >= headerRect.Y) && (e.Y <= headerRect.Y+headerRect.Height) && AxisHeaderClick != null)
				AxisHeaderClick(this);
			if ((e.X >= minValueRect.X) && (e.X <= minValueRect.X+minValueRect.Width) && (e.Y >= minValueRect.Y) && (e.Y <= minValueRect.Y+minValueRect.Height)  && AxisMinValueClick != null)
				AxisMinValueClick(this);
			if ((e.X >= maxValueRect.X) && (e.X <= maxValueRect.X+maxValueRect.Width) && (e.Y >= maxValueRect.Y) && (e.Y <= maxValueRect.Y+maxValueRect.Height)  && AxisMaxValueClick != null)
				AxisMaxValueClick(this);
		}

		private void BxAxisControl_VisibleChanged(object sender, System.EventArgs e)
		{

		}

	}

	/// <summary>
	/// A user-painted, double-buffered control that adds no drawing of its own.
	/// </summary>
	internal class BxMyPanel : System.Windows.Forms.Control
	{
		public BxMyPanel()
		{
			// Control raises Paint event when it needs to update.
			SetStyle(ControlStyles.UserPaint, true);
			// Ignore OnPaintBackground message.
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.DoubleBuffer,true);
		}
	}
}
