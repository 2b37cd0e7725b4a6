/*
 * Builds a Windows Forms chart out of child controls. An axis panel holds four axis controls
 * around a chart panel, the chart panel hosts a moving-point marker and a highlight box, and a
 * legend control sits beside them. Most public properties forward to one of these children and
 * call Refresh only when the value really changes; visibility, grid, range and name-label changes
 * also go through the axis's AxisSettings, which is read, edited and assigned back. A shared
 * Suspended flag, set by SuspendLayout and cleared by either ResumeLayout, turns Refresh and the
 * paint and resize handlers into no-ops, so a batch of changes repaints once on resume. Painting
 * and mouse work are handed to the Chart and ChartMisc helpers, while clicks on the header and
 * axis labels open editor dialogs and raise text-changed events.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;

namespace BxChartControlLibrary
{
    /// <summary>
    /// chart control
    /// </summary>
    public class BxChartControl : Control
    {
        /// <summary>
        /// Text object for the chart header. The header properties read and write it, and the
        /// axis-panel mouse handlers hit-test its calculated rectangle to draw the dotted outline
        /// and to open the editor.
        /// </summary>
        internal TextLabel HeaderLabel;
        /// <summary>
        /// Drawing helper created in the constructor with this control. The paint handlers use it
        /// to draw series and size the axes, and it turns data coordinates into chart-panel pixels
        /// for the moving-point marker.
        /// </summary>
        internal ChartClass Chart;
        /// <summary>
        /// Layout and mouse helper, also created with this control. It lays the chart out on the
        /// outer paint, receives all chart-panel mouse input, including input forwarded from the
        /// overlays, and renders the metafile export.
        /// </summary>
        internal ChartMiscClass ChartMisc;
        /// <summary>
        /// Series collection owned by this control and disposed in Dispose. Series indexes coming
        /// from callers are checked against SeriesCount before the marker or the highlight uses
        /// them.
        /// </summary>
        internal BxSeriesCollection Series;
        /// <summary>
        /// Marker drawn over the chart panel at a data point. It holds its text and the index of
        /// the series it belongs to, and starts hidden.
        /// </summary>
        private PointControl MovingPointControl;
        /// <summary>
        /// Drawing surface inside the axis panel and the parent of the marker and highlight
        /// controls, so the locations of those two controls are in chart-panel coordinates.
        /// </summary>
        internal BxMyPanel ChartPanel;
        /// <summary>
        /// While true, Refresh and the paint and resize handlers return without doing any work.
        /// Only SuspendLayout sets it, and either ResumeLayout clears it.
        /// </summary>
        private bool Suspended;
        /// <summary>
        /// Translucent box that HighLightSeriesPoint places over one series point.
        /// </summary>
        private HighLightControl HighLightControl;
        /// <summary>
        /// Last data coordinates of the marker, kept so the chart-panel paint can place it again
        /// after the scale changes. This pair type is reused with x stored in Min and y in Max.
        /// </summary>
        private MinMaxValues MovingPointLocation;
        /// <summary>
        /// Highlighted series index in X and point index in Y, not a pixel location, so each paint
        /// can look the point up again and recompute where it sits.
        /// </summary>
        private Point HighLightPosition;
        /// <summary>
        /// Tooltip created inactive in the constructor. Leaving the chart panel clears its text.
        /// </summary>
        internal ToolTip ValueToolTip;
        /// <summary>
        /// The four axis controls are created in InitializeComponent and share the same three click
        /// handlers. AxisHeaderClick tells them apart by comparing references.
        /// </summary>
        internal BxAxisControl BottomAxisControl;
        internal BxAxisControl LeftAxisControl;
        internal BxAxisControl RightAxisControl;
        internal BxAxisControl TopAxisControl;
        /// <summary>
        /// Legend placed directly on this control next to the axis panel. The constructor passes
        /// this control to it through SetChart.
        /// </summary>
        internal BxLegendControl bxLegendControl;
        /// <summary>
        /// Container for the four axis controls and the chart panel. The header's hover outline is
        /// drawn straight onto its surface.
        /// </summary>
        internal BxMyPanel AxisPanel;

        /// <summary>
        /// Raised only when the header editor dialog returns OK and the header text differs from
        /// the text captured before the dialog opened.
        /// </summary>
        [System.ComponentModel.Description("Header text changed event"), System.ComponentModel.Category("Labels")]
        public event LabelTextChanged HeaderTextChanged;

        /// <summary>
        /// Each of the four axis text events is raised from AxisHeaderClick under the same rule:
        /// the dialog returns OK and the label text has changed.
        /// </summary>
        [System.ComponentModel.Description("Left axis text changed event"), System.ComponentModel.Category("Labels")]
        public event LabelTextChanged LeftAxisTextChanged;

        [System.ComponentModel.Description("Right axis text changed event"), System.ComponentModel.Category("Labels")]
        public event LabelTextChanged RightAxisTextChanged;

        [System.ComponentModel.Description("Top axis text changed event"), System.ComponentModel.Category("Labels")]
        public event LabelTextChanged TopAxisTextChanged;

        [System.ComponentModel.Description("Bottom axis text changed event"), System.ComponentModel.Category("Labels")]
        public event LabelTextChanged BottomAxisTextChanged;

        /// <summary>
        /// Raised through the internal GenerateMouseTopOfPointEvent, so other classes in this
        /// library can fire it with arguments they prepare.
        /// </summary>
        [System.ComponentModel.Description("Mouse event when pointer is top of series point"), System.ComponentModel.Category("Mouse")]
        public event MouseTopOfPoint MouseTopOfPoint;

        /// <summary>
        /// Raised through the internal GenerateMouseClickOfPoint, with arguments built by the
        /// caller.
        /// </summary>
        [System.ComponentModel.Description("Mouse event when user clicks series point"), System.ComponentModel.Category("Mouse")]
        public event MouseClickOfPoint MouseClickOfPoint;


        /// <summary>
        /// Every Generate method checks the delegate for null first, because invoking an event with
        /// no subscribers throws a NullReferenceException. This control is always passed as the
        /// sender.
        /// </summary>
        internal void GenerateMouseTopOfPointEvent(MouseTopOfPointEventArgs args)
        {
            if (MouseTopOfPoint != null)
                MouseTopOfPoint(this, args);
        }

        /// <summary>
        /// Same null check as above; with no handler attached, the call does nothing.
        /// </summary>
        internal void GenerateMouseClickOfPoint(MousePointClickEventArgs args)
        {
            if (MouseClickOfPoint != null)
                MouseClickOfPoint(this, args);
        }

        /// <summary>
        /// Passes the new header text as the argument. AxisPanel_MouseDown calls this after a
        /// successful edit that changed the text.
        /// </summary>
        internal void GenerateHeaderTextChangedEvent(string text)
        {
            if (HeaderTextChanged != null)
                HeaderTextChanged(this, text);
        }

        /// <summary>
        /// Called from AxisHeaderClick when the edited control is LeftAxisControl.
        /// </summary>
        internal void GenerateLeftAxisTextChangedEvent(string text)
        {
            if (LeftAxisTextChanged != null)
                LeftAxisTextChanged(this, text);
        }

        /// <summary>
        /// Called from AxisHeaderClick when the edited control is RightAxisControl.
        /// </summary>
        internal void GenerateRightAxisTextChangedEvent(string text)
        {
            if (RightAxisTextChanged != null)
                RightAxisTextChanged(this, text);
        }

        /// <summary>
        /// Called from AxisHeaderClick when the edited control is TopAxisControl.
        /// </summary>
        internal void GenerateTopAxisTextChangedEvent(string text)
        {
            if (TopAxisTextChanged != null)
                TopAxisTextChanged(this, text);
        }

        /// <summary>
        /// Called from AxisHeaderClick when the edited control is BottomAxisControl.
        /// </summary>
        internal void GenerateBottomAxisTextChangedEvent(string text)
        {
            if (BottomAxisTextChanged != null)
                BottomAxisTextChanged(this, text);
        }

        /// <summary>
        /// Starts true. When it is false, the header, axis-label and min/max click handlers and the
        /// double-click chart editor all return without opening a dialog, and the header hover
        /// outline is not drawn.
        /// </summary>
        private bool ShowEditors = true;


        /// <summary>
        /// InitializeComponent has to run first because it creates the panels, axes and overlays
        /// that every later statement touches. The helpers are built afterwards, and each one
        /// receives this control as its way back to the children.
        /// </summary>
        public BxChartControl()
        {
            InitializeComponent();

            // UserPaint, AllPaintingInWmPaint and DoubleBuffer together make the control paint
            // itself only in WM_PAINT and into an off-screen buffer, which keeps full-chart
            // redraws from flickering.
            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            this.SetStyle(ControlStyles.DoubleBuffer, true);

            // The collection and both helpers take this control, which is how they reach the axes,
            // panels and legend.
            Series = new BxSeriesCollection(this);
            Chart = new ChartClass(this);
            ChartMisc = new ChartMiscClass(this);
            // The header label is created here rather than in InitializeComponent and is never
            // added to a Controls collection. The axis-panel handlers find it by calculating its
            // rectangle.
            HeaderLabel = new TextLabel("HeaderLabel");
            this.bxLegendControl.SetChart(this);

            // Cleared explicitly because the SuspendLayout and ResumeLayout(false) calls inside
            // InitializeComponent bind to this class's own methods and toggle the flag.
            Suspended = false;

            // Both stored positions start at zero. The marker and the highlight stay hidden until
            // MovingPointVisible or HighLightSeriesPoint fills these in.
            MovingPointLocation = new MinMaxValues();
            this.HighLightPosition = new Point(0, 0);

            // Delays are in milliseconds: a tip appears after 1 second, shows again after 1 second
            // when the pointer moves to another target, and stays for 10 seconds. Active false
            // stops it from showing until it is switched on elsewhere.
            this.ValueToolTip = new ToolTip();
            this.ValueToolTip.AutoPopDelay = 10000;
            this.ValueToolTip.InitialDelay = 1000;
            this.ValueToolTip.ReshowDelay = 1000;
            this.ValueToolTip.ShowAlways = false;
            this.ValueToolTip.Active = false;

            // Each axis's settings are read, edited and assigned back as a whole; the assignment
            // through the AxisSettings setter is the step that hands the change to the axis
            // control. All four axes start visible, with gridlines and name labels shown.
            AxisUserSettings ai = LeftAxisControl.AxisSettings;
            ai.Visible = true;
            ai.GridsVisible = true;
            ai.LabelVisible = true;
            LeftAxisControl.AxisSettings = ai;

            AxisUserSettings ao = RightAxisControl.AxisSettings;
            ao.Visible = true;
            ao.GridsVisible = true;
            ao.LabelVisible = true;
            RightAxisControl.AxisSettings = ao;

            AxisUserSettings au = TopAxisControl.AxisSettings;
            au.Visible = true;
            au.GridsVisible = true;
            au.LabelVisible = true;
            TopAxisControl.AxisSettings = au;

            AxisUserSettings ab = BottomAxisControl.AxisSettings;
            ab.Visible = true;
            ab.GridsVisible = true;
            ab.LabelVisible = true;
            BottomAxisControl.AxisSettings = ab;
        }

       

        /// <summary>
        /// Releases the designer container and the series collection only when called through
        /// Dispose(), not from a finalizer, then lets the base class release the child controls and
        /// the window handle.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
                if (Series != null)
                    Series.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Skips the repaint completely while suspended. SuspendLayout depends on this override to
        /// batch changes, and every property setter in this class repaints through it.
        /// </summary>
        public override void Refresh()
        {
            if (!this.Suspended)
                base.Refresh();
        }

        /// <summary>
        /// Declared without override, so it hides Control.SuspendLayout: a caller holding a plain
        /// Control reference gets only the base behaviour, and Suspended stays false. The flag is
        /// set first, then each child's layout is suspended, then this control's own layout.
        /// </summary>
        public void SuspendLayout()
        {
            this.Suspended = true;

            // Each child's layout suspension is entered once here and left once by either
            // ResumeLayout overload, so calls must come in pairs for the children to lay out
            // again.
            this.LeftAxisControl.SuspendLayout();
            this.RightAxisControl.SuspendLayout();
            this.TopAxisControl.SuspendLayout();
            this.BottomAxisControl.SuspendLayout();
            this.ChartPanel.SuspendLayout();
            this.AxisPanel.SuspendLayout();
            this.bxLegendControl.SuspendLayout();

            base.SuspendLayout();
        }

        /// <summary>
        /// The flag is cleared before anything else so that the final Refresh is not swallowed by
        /// the override above. Children resume, then this control, then the whole chart repaints
        /// once.
        /// </summary>
        public void ResumeLayout()
        {
            this.Suspended = false;

            this.LeftAxisControl.ResumeLayout();
            this.RightAxisControl.ResumeLayout();
            this.TopAxisControl.ResumeLayout();
            this.BottomAxisControl.ResumeLayout();
            this.bxLegendControl.ResumeLayout();
            this.ChartPanel.ResumeLayout();
            this.AxisPanel.ResumeLayout();

            base.ResumeLayout();

            this.Refresh();
        }

        /// <summary>
        /// Same as the parameterless form, except that the argument is passed to the base
        /// ResumeLayout; the final Refresh runs whatever the argument is. The
        /// this.ResumeLayout(false) call in InitializeComponent binds to this overload.
        /// </summary>
        public void ResumeLayout(bool resume)
        {
            this.Suspended = false;

            this.LeftAxisControl.ResumeLayout();
            this.RightAxisControl.ResumeLayout();
            this.TopAxisControl.ResumeLayout();
            this.BottomAxisControl.ResumeLayout();
            this.bxLegendControl.ResumeLayout();
            this.ChartPanel.ResumeLayout();
            this.AxisPanel.ResumeLayout();

            base.ResumeLayout(resume);

            this.Refresh();
        }

        /// <summary>
        /// Shows the marker for one series at data coordinates (x, y). An index below zero, or at
        /// or above SeriesCount, hides the marker and returns; with 3 series, for example, index 3
        /// hides it.
        /// </summary>
        public void MovingPointVisible(int series_index, double x, double y)
        {
            if (series_index < 0 || series_index >= this.Series.SeriesCount)
            {
                MovingPointControl.Visible = false;
                return;
            }

            // Stored before positioning so ChartPanel_Paint can work out the pixel position again
            // from the same data point after a resize or a rescale.
            this.MovingPointLocation.Min = x;
            this.MovingPointLocation.Max = y;

            // Converts the data pair into a chart-panel pixel position for the given series.
            Point p = Chart.CalcXYPosition(this.Series[series_index], x, y);


            this.MovingPointControl.Visible = true;
            // The series index is recorded on the marker so that MovingPointPosition and the paint
            // handler can reuse it without being given an index again.
            this.MovingPointControl.SeriesIndex = series_index;

            // Two-line text, Y first and X second, each part formatted by the series' own vertical
            // and horizontal formatting methods.
            string s =
                "Y: " + Series[series_index].GetVerticalFormattedText(y) +
                "\nX: " + Series[series_index].GetHorizontalFormattedText(x);

            MovingPointControl.Position(p.X, p.Y, s);
        }

        /// <summary>
        /// Only hides the marker. Its stored data location and series index stay in place for a
        /// later call.
        /// </summary>
        public void MovingPointDisable()
        {
            MovingPointControl.Visible = false;
        }

        /// <summary>
        /// Moves a marker that is already shown to new data coordinates, using the series index
        /// from the last MovingPointVisible call. It does no range check of its own, so
        /// MovingPointVisible with a valid index must have run before it.
        /// </summary>
        public void MovingPointPosition(double x, double y)
        {
            this.MovingPointLocation.Min = x;
            this.MovingPointLocation.Max = y;

            Point p = Chart.CalcXYPosition(this.Series[MovingPointControl.SeriesIndex], x, y);

            string s =
                "Y: " + Series[MovingPointControl.SeriesIndex].GetVerticalFormattedText(y) +
                "\nX: " + Series[MovingPointControl.SeriesIndex].GetHorizontalFormattedText(x);

            // The marker receives both the pixel point and the newly built text. The paint handler
            // later reuses that stored PointText rather than formatting it again.
            MovingPointControl.Position(p.X, p.Y, s);
        }            

        #region Header Properties

        /// <summary>
        /// Every header setter compares first and calls Refresh only on a real change, so assigning
        /// the same value again causes no repaint.
        /// </summary>
        [System.ComponentModel.Category("Header"), System.ComponentModel.Description("Header text")]
        public string HeaderText
        {
            get
            {
                return this.HeaderLabel.LabelText;
            }
            set
            {
                // Strings compare by value in C#, so setting identical text is a no-op.
                if (this.HeaderLabel.LabelText != value)
                {
                    this.HeaderLabel.LabelText = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Header"), System.ComponentModel.Description("Header visibility")]
        public bool HeaderVisible
        {
            get
            {
                return this.HeaderLabel.LabelVisible;
            }
            set
            {
                if (this.HeaderLabel.LabelVisible != value)
                {
                    this.HeaderLabel.LabelVisible = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Header"), System.ComponentModel.Description("Header color")]
        public Color HeaderColor
        {
            get
            {
                return this.HeaderLabel.LabelColor;
            }
            set
            {
                // Color defines == by value, so the same colour assigned again does not repaint.
                if (this.HeaderLabel.LabelColor != value)
                {
                    this.HeaderLabel.LabelColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Header"), System.ComponentModel.Description("Header font")]
        public Font HeaderFont
        {
            get
            {
                return this.HeaderLabel.LabelFont;
            }
            set
            {
                // Font does not overload !=, so this compares references: a new Font object with
                // the same face and size still counts as a change and causes a repaint.
                if (this.HeaderLabel.LabelFont != value)
                {
                    this.HeaderLabel.LabelFont = value;
                    this.Refresh();
                }
            }
        }
        #endregion

        #region Left Axis Properties

        /// <summary>
        /// The left-axis properties forward to LeftAxisControl. The ones tied to visibility,
        /// gridlines, range and name-label visibility also keep its AxisSettings in step.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis Label rotation")]
        public int LeftAxisLabelRotation
        {
            get
            {
                return this.LeftAxisControl.LabelRotation;
            }
            set
            {
                if (this.LeftAxisControl.LabelRotation != value)
                {
                    this.LeftAxisControl.LabelRotation = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The getter reports the axis control's own Visible property, while the setter compares
        /// against and writes AxisSettings.Visible and lets the axis control act on the assigned
        /// settings.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis visibility")]
        public bool LeftAxisVisible
        {
            get
            {
                return this.LeftAxisControl.Visible;
            }
            set
            {
                // This is a local copy of the settings; nothing reaches the axis until the copy is
                // assigned back two lines below.
                AxisUserSettings ai = this.LeftAxisControl.AxisSettings;

                if (ai.Visible != value)
                {
                    ai.Visible = value;
                    LeftAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis foreground color")]
        public Color LeftForeColor
        {
            get
            {
                return this.LeftAxisControl.ForeColor;
            }
            set
            {
                if (this.LeftAxisControl.ForeColor != value)
                {
                    this.LeftAxisControl.ForeColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis font")]
        public Font LeftFont
        {
            get
            {
                return this.LeftAxisControl.Font;
            }
            set
            {
                if (this.LeftAxisControl.Font != value)
                {
                    this.LeftAxisControl.Font = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis back color")]
        public Color LeftBackColor
        {
            get
            {
                return this.LeftAxisControl.BackColor;
            }
            set
            {
                if (this.LeftAxisControl.BackColor != value)
                {
                    this.LeftAxisControl.BackColor = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The setter writes both the control's GridLinesVisible and the settings copy, then
        /// assigns the copy back. The change test uses the settings' GridsVisible, while the getter
        /// reads GridLinesVisible.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Controls gridlines on the main chart")]
        public bool LeftGridLinesVisible
        {
            get
            {
                return this.LeftAxisControl.GridLinesVisible;
            }
            set
            {
                AxisUserSettings ai = this.LeftAxisControl.AxisSettings;

                if (ai.GridsVisible != value)
                {
                    ai.GridsVisible = value;
                    LeftAxisControl.GridLinesVisible = value;
                    LeftAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Only the control's flag is forwarded. AxisSettings is left untouched here, unlike the
        /// explicit minimum and maximum setters below.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Scales axis Min and Max automatically")]
        public bool LeftAutomaticMinMax
        {
            get
            {
                return this.LeftAxisControl.AutomaticMinMax;
            }
            set
            {
                if (this.LeftAxisControl.AutomaticMinMax != value)
                {
                    this.LeftAxisControl.AutomaticMinMax = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// DashStyle is an enum, so the comparison is by value.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Gridlines pen dash style")]
        public DashStyle LeftGridPenDash
        {
            get
            {
                return this.LeftAxisControl.GridPenDash;
            }
            set
            {
                if (this.LeftAxisControl.GridPenDash != value)
                {
                    this.LeftAxisControl.GridPenDash = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Gridlines pen color")]
        public Color LeftGridPenColor
        {
            get
            {
                return this.LeftAxisControl.GridPenColor;
            }
            set
            {
                if (this.LeftAxisControl.GridPenColor != value)
                {
                    this.LeftAxisControl.GridPenColor = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The width is a float compared exactly. A value that differs only by rounding still
        /// counts as a change and repaints.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Gridlines pen width")]
        public float LeftGridPenWidth
        {
            get
            {
                return this.LeftAxisControl.GridPenWidth;
            }
            set
            {
                if (this.LeftAxisControl.GridPenWidth != value)
                {
                    this.LeftAxisControl.GridPenWidth = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Zero gridline pen width increase")]
        public float LeftZeroLineWidthIncrease
        {
            get
            {
                return this.LeftAxisControl.ZeroLineWidthIncrease;
            }
            set
            {
                if (this.LeftAxisControl.ZeroLineWidthIncrease != value)
                {
                    this.LeftAxisControl.ZeroLineWidthIncrease = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Browsable(false) hides this from the designer's property grid. The comparison is by Pen
        /// reference, so assigning the same Pen object again does nothing.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Pen LeftGridPen
        {
            get
            {
                return this.LeftAxisControl.GridPen;
            }
            set
            {
                if (this.LeftAxisControl.GridPen != value)
                {
                    this.LeftAxisControl.GridPen = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The count goes to the axis control without any range check in this class.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Grid lines count")]
        public int LeftGridCount
        {
            get
            {
                return LeftAxisControl.GridCount;
            }
            set
            {
                if (LeftAxisControl.GridCount != value)
                {
                    LeftAxisControl.GridCount = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Typed int and passed through to RotateValues unchanged. InitializeComponent sets it to 0
        /// on every axis.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Rotate grid labels by 90degrees")]
        public int LeftRotateGridLabels
        {
            get
            {
                return LeftAxisControl.RotateValues;
            }
            set
            {
                if (LeftAxisControl.RotateValues != value)
                {
                    LeftAxisControl.RotateValues = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis values are either numbers or datetime values")]
        public bool LeftTimeDateAxis
        {
            get
            {
                return LeftAxisControl.TimeDateAxis;
            }
            set
            {
                if (LeftAxisControl.TimeDateAxis != value)
                {
                    LeftAxisControl.TimeDateAxis = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The format string is compared by value and handed to the axis control unchanged, null
        /// included.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis values format string")]
        public string LeftFormatString
        {
            get
            {
                return LeftAxisControl.FormatString;
            }
            set
            {
                if (LeftAxisControl.FormatString != value)
                {
                    LeftAxisControl.FormatString = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The minimum is written twice: into MinimumValue on the axis control and into the
        /// settings copy, which is then assigned back. The change test reads the settings' Min,
        /// while the getter returns MinimumValue, so this setter is what keeps the two equal.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis minimum value")]
        public double LeftMinimumValue
        {
            get
            {
                return LeftAxisControl.MinimumValue;
            }
            set
            {
                AxisUserSettings ai = this.LeftAxisControl.AxisSettings;

                if (ai.Min != value)
                {
                    ai.Min = value;
                    LeftAxisControl.MinimumValue = value;
                    LeftAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Mirrors the minimum setter. Setting the minimum and then the maximum through these two
        /// properties repaints twice; LeftMinMaxValues does it with a single repaint.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis maximum value")]
        public double LeftMaximumValue
        {
            get
            {
                return LeftAxisControl.MaximumValue;
            }
            set
            {
                AxisUserSettings ai = this.LeftAxisControl.AxisSettings;

                if (ai.Max != value)
                {
                    ai.Max = value;
                    this.LeftAxisControl.MaximumValue = value;
                    LeftAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Sets both bounds in one step with one Refresh. If either bound differs from the stored
        /// settings, both are rewritten: with 0..100 stored, (0, 50) updates and repaints, while
        /// (0, 100) does nothing. Nothing here requires min to be below max.
        /// </summary>
        public void LeftMinMaxValues(double min, double max)
        {
            AxisUserSettings ai = this.LeftAxisControl.AxisSettings;

            if (ai.Max != max || ai.Min != min)
            {
                ai.Max = max;
                ai.Min = min;

                // Both bounds go to the axis control through a single call instead of through
                // MinimumValue and MaximumValue separately.
                this.LeftAxisControl.SetMinMaxValues(min, max);
                LeftAxisControl.AxisSettings = ai;
                this.Refresh();
            }
        }

        /// <summary>
        /// Setting this property raises no text-changed event. LeftAxisTextChanged is raised only
        /// after an edit through the dialog in AxisHeaderClick.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis name label text")]
        public string LeftAxisLabel
        {
            get
            {
                return LeftAxisControl.Label;
            }
            set
            {
                if (LeftAxisControl.Label != value)
                {
                    LeftAxisControl.Label = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis name label color")]
        public Color LeftLabelColor
        {
            get
            {
                return LeftAxisControl.LabelColor;
            }
            set
            {
                if (LeftAxisControl.LabelColor != value)
                {
                    LeftAxisControl.LabelColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis name label font")]
        public Font LeftLabelFont
        {
            get
            {
                return LeftAxisControl.LabelFont;
            }
            set
            {
                if (LeftAxisControl.LabelFont != value)
                {
                    LeftAxisControl.LabelFont = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The getter and the setter both use AxisSettings.LabelVisible, and the setter also sets
        /// the control's LabelVisible directly before assigning the settings back.
        /// </summary>
        [System.ComponentModel.Category("Left Axis"), System.ComponentModel.Description("Axis name label visibility")]
        public bool LeftLabelVisible
        {
            get
            {
                return LeftAxisControl.AxisSettings.LabelVisible;
            }
            set
            {
                AxisUserSettings ai = this.LeftAxisControl.AxisSettings;

                if (ai.LabelVisible != value)
                {
                    ai.LabelVisible = value;
                    this.LeftAxisControl.LabelVisible = value;
                    LeftAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        #endregion

        #region Right Axis Properties

        /// <summary>
        /// The right-axis block repeats the left one member for member against RightAxisControl:
        /// compare before writing, Refresh only on change, and read-edit-assign for the
        /// settings-backed values.
        /// </summary>
        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis Label rotation")]
        public int RightAxisLabelRotation
        {
            get
            {
                return this.RightAxisControl.LabelRotation;
            }
            set
            {
                if (this.RightAxisControl.LabelRotation != value)
                {
                    this.RightAxisControl.LabelRotation = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// As on the left, the getter reads the control's Visible property while the setter changes
        /// only AxisSettings.Visible.
        /// </summary>
        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis visibility")]
        public bool RightAxisVisible
        {
            get
            {
                return this.RightAxisControl.Visible;
            }
            set
            {
                AxisUserSettings ai = this.RightAxisControl.AxisSettings;

                if (ai.Visible != value)
                {
                    ai.Visible = value;
                    RightAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis foreground color")]
        public Color RightForeColor
        {
            get
            {
                return this.RightAxisControl.ForeColor;
            }
            set
            {
                if (this.RightAxisControl.ForeColor != value)
                {
                    this.RightAxisControl.ForeColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis font")]
        public Font RightFont
        {
            get
            {
                return this.RightAxisControl.Font;
            }
            set
            {
                // A Font reference comparison again, so an equal but separate Font still repaints.
                if (this.RightAxisControl.Font != value)
                {
                    this.RightAxisControl.Font = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis back color")]
        public Color RightBackColor
        {
            get
            {
                return this.RightAxisControl.BackColor;
            }
            set
            {
                if (this.RightAxisControl.BackColor != value)
                {
                    this.RightAxisControl.BackColor = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Keeps GridLinesVisible and the settings' GridsVisible in step. The change test reads the
        /// settings copy.
        /// </summary>
        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Controls gridlines on the main chart")]
        public bool RightGridLinesVisible
        {
            get
            {
                return this.RightAxisControl.GridLinesVisible;
            }
            set
            {
                AxisUserSettings ai = this.RightAxisControl.AxisSettings;

                if (ai.GridsVisible != value)
                {
                    ai.GridsVisible = value;
                    RightAxisControl.GridLinesVisible = value;
                    RightAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Scales axis Min and Max automatically")]
        public bool RightAutomaticMinMax
        {
            get
            {
                return this.RightAxisControl.AutomaticMinMax;
            }
            set
            {
                if (this.RightAxisControl.AutomaticMinMax != value)
                {
                    this.RightAxisControl.AutomaticMinMax = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Gridlines pen dash style")]
        public DashStyle RightGridPenDash
        {
            get
            {
                return this.RightAxisControl.GridPenDash;
            }
            set
            {
                if (this.RightAxisControl.GridPenDash != value)
                {
                    this.RightAxisControl.GridPenDash = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Gridlines pen color")]
        public Color RightGridPenColor
        {
            get
            {
                return this.RightAxisControl.GridPenColor;
            }
            set
            {
                if (this.RightAxisControl.GridPenColor != value)
                {
                    this.RightAxisControl.GridPenColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Gridlines pen width")]
        public float RightGridPenWidth
        {
            get
            {
                return this.RightAxisControl.GridPenWidth;
            }
            set
            {
                if (this.RightAxisControl.GridPenWidth != value)
                {
                    this.RightAxisControl.GridPenWidth = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Zero gridline pen width increase")]
        public float RightZeroLineWidthIncrease
        {
            get
            {
                return this.RightAxisControl.ZeroLineWidthIncrease;
            }
            set
            {
                if (this.RightAxisControl.ZeroLineWidthIncrease != value)
                {
                    this.RightAxisControl.ZeroLineWidthIncrease = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Browsable(false)]
        public Pen RightGridPen
        {
            get
            {
                return this.RightAxisControl.GridPen;
            }
            set
            {
                if (this.RightAxisControl.GridPen != value)
                {
                    this.RightAxisControl.GridPen = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Grid lines count")]
        public int RightGridCount
        {
            get
            {
                return RightAxisControl.GridCount;
            }
            set
            {
                if (RightAxisControl.GridCount != value)
                {
                    RightAxisControl.GridCount = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Rotate grid labels by 90degrees")]
        public int RightRotateGridLabels
        {
            get
            {
                return RightAxisControl.RotateValues;
            }
            set
            {
                if (RightAxisControl.RotateValues != value)
                {
                    RightAxisControl.RotateValues = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis values are either numbers or datetime values")]
        public bool RightTimeDateAxis
        {
            get
            {
                return RightAxisControl.TimeDateAxis;
            }
            set
            {
                if (RightAxisControl.TimeDateAxis != value)
                {
                    RightAxisControl.TimeDateAxis = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis values format string")]
        public string RightFormatString
        {
            get
            {
                return RightAxisControl.FormatString;
            }
            set
            {
                if (RightAxisControl.FormatString != value)
                {
                    RightAxisControl.FormatString = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Writes MinimumValue and the settings' Min together, so the getter and the change test
        /// see the same number afterwards.
        /// </summary>
        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis minimum value")]
        public double RightMinimumValue
        {
            get
            {
                return RightAxisControl.MinimumValue;
            }
            set
            {
                AxisUserSettings ai = RightAxisControl.AxisSettings;

                if (ai.Min != value)
                {
                    ai.Min = value;
                    RightAxisControl.MinimumValue = value;
                    RightAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis maximum value")]
        public double RightMaximumValue
        {
            get
            {
                return RightAxisControl.MaximumValue;
            }
            set
            {
                AxisUserSettings ai = RightAxisControl.AxisSettings;

                if (ai.Max != value)
                {
                    ai.Max = value;
                    RightAxisControl.MaximumValue = value;
                    RightAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Right-axis range in one step. With 10..20 stored, (10, 20) returns without a repaint,
        /// while (5, 20) rewrites both bounds and repaints once.
        /// </summary>
        public void RightMinMaxValues(double min, double max)
        {
            AxisUserSettings ai = this.RightAxisControl.AxisSettings;

            if (ai.Max != max || ai.Min != min)
            {
                ai.Max = max;
                ai.Min = min;

                this.RightAxisControl.SetMinMaxValues(min, max);
                RightAxisControl.AxisSettings = ai;
                this.Refresh();
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis name label text")]
        public string RightAxisLabel
        {
            get
            {
                return RightAxisControl.Label;
            }
            set
            {
                if (RightAxisControl.Label != value)
                {
                    RightAxisControl.Label = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis name label color")]
        public Color RightLabelColor
        {
            get
            {
                return RightAxisControl.LabelColor;
            }
            set
            {
                if (RightAxisControl.LabelColor != value)
                {
                    RightAxisControl.LabelColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis name label font")]
        public Font RightLabelFont
        {
            get
            {
                return RightAxisControl.LabelFont;
            }
            set
            {
                if (RightAxisControl.LabelFont != value)
                {
                    RightAxisControl.LabelFont = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Reads LabelVisible from the settings and writes both the settings and the control's
        /// LabelVisible.
        /// </summary>
        [System.ComponentModel.Category("Right Axis"), System.ComponentModel.Description("Axis name label visibility")]
        public bool RightLabelVisible
        {
            get
            {
                return RightAxisControl.AxisSettings.LabelVisible;
            }
            set
            {
                AxisUserSettings ai = this.RightAxisControl.AxisSettings;

                if (ai.LabelVisible != value)
                {
                    ai.LabelVisible = value;
                    RightAxisControl.LabelVisible = value;
                    RightAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        #endregion

        #region Top Axis Properties

        /// <summary>
        /// Top-axis members follow the same pattern against TopAxisControl. InitializeComponent
        /// gives this axis a label rotation of 0, while the left and right axes get 270.
        /// </summary>
        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis Label rotation")]
        public int TopAxisLabelRotation
        {
            get
            {
                return this.TopAxisControl.LabelRotation;
            }
            set
            {
                if (this.TopAxisControl.LabelRotation != value)
                {
                    this.TopAxisControl.LabelRotation = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The setter changes AxisSettings.Visible only; the getter reports the control's Visible
        /// property.
        /// </summary>
        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis visibility")]
        public bool TopAxisVisible
        {
            get
            {
                return this.TopAxisControl.Visible;
            }
            set
            {
                AxisUserSettings ai = this.TopAxisControl.AxisSettings;

                if (ai.Visible != value)
                {
                    ai.Visible = value;
                    TopAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis foreground color")]
        public Color TopForeColor
        {
            get
            {
                return this.TopAxisControl.ForeColor;
            }
            set
            {
                if (this.TopAxisControl.ForeColor != value)
                {
                    this.TopAxisControl.ForeColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis font")]
        public Font TopFont
        {
            get
            {
                return this.TopAxisControl.Font;
            }
            set
            {
                if (this.TopAxisControl.Font != value)
                {
                    this.TopAxisControl.Font = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis back color")]
        public Color TopBackColor
        {
            get
            {
                return this.TopAxisControl.BackColor;
            }
            set
            {
                if (this.TopAxisControl.BackColor != value)
                {
                    this.TopAxisControl.BackColor = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Gridline visibility is mirrored into both GridLinesVisible and the settings'
        /// GridsVisible before the single repaint.
        /// </summary>
        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Controls gridlines on the main chart")]
        public bool TopGridLinesVisible
        {
            get
            {
                return this.TopAxisControl.GridLinesVisible;
            }
            set
            {
                AxisUserSettings ai = this.TopAxisControl.AxisSettings;

                if (ai.GridsVisible != value)
                {
                    ai.GridsVisible = value;
                    TopAxisControl.GridLinesVisible = value;
                    TopAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Scales axis Min and Max automatically")]
        public bool TopAutomaticMinMax
        {
            get
            {
                return this.TopAxisControl.AutomaticMinMax;
            }
            set
            {
                if (this.TopAxisControl.AutomaticMinMax != value)
                {
                    this.TopAxisControl.AutomaticMinMax = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Gridlines pen dash style")]
        public DashStyle TopGridPenDash
        {
            get
            {
                return this.TopAxisControl.GridPenDash;
            }
            set
            {
                if (this.TopAxisControl.GridPenDash != value)
                {
                    this.TopAxisControl.GridPenDash = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Gridlines pen color")]
        public Color TopGridPenColor
        {
            get
            {
                return this.TopAxisControl.GridPenColor;
            }
            set
            {
                if (this.TopAxisControl.GridPenColor != value)
                {
                    this.TopAxisControl.GridPenColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Gridlines pen width")]
        public float TopGridPenWidth
        {
            get
            {
                return this.TopAxisControl.GridPenWidth;
            }
            set
            {
                if (this.TopAxisControl.GridPenWidth != value)
                {
                    this.TopAxisControl.GridPenWidth = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Zero gridline pen width increase")]
        public float TopZeroLineWidthIncrease
        {
            get
            {
                return this.TopAxisControl.ZeroLineWidthIncrease;
            }
            set
            {
                if (this.TopAxisControl.ZeroLineWidthIncrease != value)
                {
                    this.TopAxisControl.ZeroLineWidthIncrease = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Not shown in the property grid; the Pen is swapped by reference.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public Pen TopGridPen
        {
            get
            {
                return this.TopAxisControl.GridPen;
            }
            set
            {
                if (this.TopAxisControl.GridPen != value)
                {
                    this.TopAxisControl.GridPen = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Grid lines count")]
        public int TopGridCount
        {
            get
            {
                return TopAxisControl.GridCount;
            }
            set
            {
                if (TopAxisControl.GridCount != value)
                {
                    TopAxisControl.GridCount = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Rotate grid labels by 90degrees")]
        public int TopRotateGridLabels
        {
            get
            {
                return TopAxisControl.RotateValues;
            }
            set
            {
                if (TopAxisControl.RotateValues != value)
                {
                    TopAxisControl.RotateValues = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis values are either numbers or datetime values")]
        public bool TopTimeDateAxis
        {
            get
            {
                return TopAxisControl.TimeDateAxis;
            }
            set
            {
                if (TopAxisControl.TimeDateAxis != value)
                {
                    TopAxisControl.TimeDateAxis = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis values format string")]
        public string TopFormatString
        {
            get
            {
                return TopAxisControl.FormatString;
            }
            set
            {
                if (TopAxisControl.FormatString != value)
                {
                    TopAxisControl.FormatString = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Keeps MinimumValue and the settings' Min equal, like the other axes.
        /// </summary>
        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis minimum value")]
        public double TopMinimumValue
        {
            get
            {
                return TopAxisControl.MinimumValue;
            }
            set
            {
                AxisUserSettings ai = TopAxisControl.AxisSettings;

                if (ai.Min != value)
                {
                    ai.Min = value;
                    TopAxisControl.MinimumValue = value;
                    TopAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis maximum value")]
        public double TopMaximumValue
        {
            get
            {
                return TopAxisControl.MaximumValue;
            }
            set
            {
                AxisUserSettings ai = TopAxisControl.AxisSettings;

                if (ai.Max != value)
                {
                    ai.Max = value;
                    TopAxisControl.MaximumValue = value;
                    TopAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Sets both top-axis bounds together. Changing only one of them still rewrites both from
        /// the arguments.
        /// </summary>
        public void TopMinMaxValues(double min, double max)
        {
            AxisUserSettings ai = this.TopAxisControl.AxisSettings;

            if (ai.Max != max || ai.Min != min)
            {
                ai.Max = max;
                ai.Min = min;

                this.TopAxisControl.SetMinMaxValues(min, max);
                TopAxisControl.AxisSettings = ai;
                this.Refresh();
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis name label text")]
        public string TopAxisLabel
        {
            get
            {
                return TopAxisControl.Label;
            }
            set
            {
                if (TopAxisControl.Label != value)
                {
                    TopAxisControl.Label = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis name label color")]
        public Color TopLabelColor
        {
            get
            {
                return TopAxisControl.LabelColor;
            }
            set
            {
                if (TopAxisControl.LabelColor != value)
                {
                    TopAxisControl.LabelColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis name label font")]
        public Font TopLabelFont
        {
            get
            {
                return TopAxisControl.LabelFont;
            }
            set
            {
                if (TopAxisControl.LabelFont != value)
                {
                    TopAxisControl.LabelFont = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Settings-backed label visibility, written to the control and to the settings.
        /// </summary>
        [System.ComponentModel.Category("Top Axis"), System.ComponentModel.Description("Axis name label visibility")]
        public bool TopLabelVisible
        {
            get
            {
                return TopAxisControl.AxisSettings.LabelVisible;
            }
            set
            {
                AxisUserSettings ai = this.TopAxisControl.AxisSettings;

                if (ai.LabelVisible != value)
                {
                    ai.LabelVisible = value;
                    TopAxisControl.LabelVisible = value;
                    TopAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        #endregion

        #region Bottom Axis Properties

        /// <summary>
        /// Bottom-axis members repeat the same pattern against BottomAxisControl. Its label
        /// rotation starts at 0, like the top axis.
        /// </summary>
        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis Label rotation")]
        public int BottomAxisLabelRotation
        {
            get
            {
                return this.BottomAxisControl.LabelRotation;
            }
            set
            {
                if (this.BottomAxisControl.LabelRotation != value)
                {
                    this.BottomAxisControl.LabelRotation = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The settings-backed visibility flag; the getter reads the control's Visible property
        /// instead.
        /// </summary>
        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis visibility")]
        public bool BottomAxisVisible
        {
            get
            {
                return this.BottomAxisControl.Visible;
            }
            set
            {
                AxisUserSettings ai = this.BottomAxisControl.AxisSettings;

                if (ai.Visible != value)
                {
                    ai.Visible = value;
                    BottomAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis foreground color")]
        public Color BottomForeColor
        {
            get
            {
                return this.BottomAxisControl.ForeColor;
            }
            set
            {
                if (this.BottomAxisControl.ForeColor != value)
                {
                    this.BottomAxisControl.ForeColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis font")]
        public Font BottomFont
        {
            get
            {
                return this.BottomAxisControl.Font;
            }
            set
            {
                if (this.BottomAxisControl.Font != value)
                {
                    this.BottomAxisControl.Font = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis back color")]
        public Color BottomBackColor
        {
            get
            {
                return this.BottomAxisControl.BackColor;
            }
            set
            {
                if (this.BottomAxisControl.BackColor != value)
                {
                    this.BottomAxisControl.BackColor = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Both gridline flags are updated before the repaint, with the settings compared first.
        /// </summary>
        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Controls gridlines on the main chart")]
        public bool BottomGridLinesVisible
        {
            get
            {
                return this.BottomAxisControl.GridLinesVisible;
            }
            set
            {
                AxisUserSettings ai = this.BottomAxisControl.AxisSettings;

                if (ai.GridsVisible != value)
                {
                    ai.GridsVisible = value;
                    BottomAxisControl.GridLinesVisible = value;
                    BottomAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Scales axis Min and Max automatically")]
        public bool BottomAutomaticMinMax
        {
            get
            {
                return this.BottomAxisControl.AutomaticMinMax;
            }
            set
            {
                if (this.BottomAxisControl.AutomaticMinMax != value)
                {
                    this.BottomAxisControl.AutomaticMinMax = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Gridlines pen dash style")]
        public DashStyle BottomGridPenDash
        {
            get
            {
                return this.BottomAxisControl.GridPenDash;
            }
            set
            {
                if (this.BottomAxisControl.GridPenDash != value)
                {
                    this.BottomAxisControl.GridPenDash = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Gridlines pen color")]
        public Color BottomGridPenColor
        {
            get
            {
                return this.BottomAxisControl.GridPenColor;
            }
            set
            {
                if (this.BottomAxisControl.GridPenColor != value)
                {
                    this.BottomAxisControl.GridPenColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Gridlines pen width")]
        public float BottomGridPenWidth
        {
            get
            {
                return this.BottomAxisControl.GridPenWidth;
            }
            set
            {
                if (this.BottomAxisControl.GridPenWidth != value)
                {
                    this.BottomAxisControl.GridPenWidth = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Zero gridline pen width increase")]
        public float BottomZeroLineWidthIncrease
        {
            get
            {
                return this.BottomAxisControl.ZeroLineWidthIncrease;
            }
            set
            {
                if (this.BottomAxisControl.ZeroLineWidthIncrease != value)
                {
                    this.BottomAxisControl.ZeroLineWidthIncrease = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Browsable(false)]
        public Pen BottomGridPen
        {
            get
            {
                return this.BottomAxisControl.GridPen;
            }
            set
            {
                if (this.BottomAxisControl.GridPen != value)
                {
                    this.BottomAxisControl.GridPen = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Grid lines count")]
        public int BottomGridCount
        {
            get
            {
                return BottomAxisControl.GridCount;
            }
            set
            {
                if (BottomAxisControl.GridCount != value)
                {
                    BottomAxisControl.GridCount = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Rotate grid labels by 90degrees")]
        public int BottomRotateGridLabels
        {
            get
            {
                return BottomAxisControl.RotateValues;
            }
            set
            {
                if (BottomAxisControl.RotateValues != value)
                {
                    BottomAxisControl.RotateValues = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis values are either numbers or datetime values")]
        public bool BottomTimeDateAxis
        {
            get
            {
                return BottomAxisControl.TimeDateAxis;
            }
            set
            {
                if (BottomAxisControl.TimeDateAxis != value)
                {
                    BottomAxisControl.TimeDateAxis = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis values format string")]
        public string BottomFormatString
        {
            get
            {
                return BottomAxisControl.FormatString;
            }
            set
            {
                if (BottomAxisControl.FormatString != value)
                {
                    BottomAxisControl.FormatString = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Writes MinimumValue and the settings' Min together so the two stay equal.
        /// </summary>
        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis minimum value")]
        public double BottomMinimumValue
        {
            get
            {
                return BottomAxisControl.MinimumValue;
            }
            set
            {
                AxisUserSettings ai = BottomAxisControl.AxisSettings;

                if (ai.Min != value)
                {
                    ai.Min = value;
                    BottomAxisControl.MinimumValue = value;
                    BottomAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis maximum value")]
        public double BottomMaximumValue
        {
            get
            {
                return BottomAxisControl.MaximumValue;
            }
            set
            {
                AxisUserSettings ai = BottomAxisControl.AxisSettings;

                if (ai.Max != value)
                {
                    ai.Max = value;
                    BottomAxisControl.MaximumValue = value;
                    BottomAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// One repaint for both bottom-axis bounds. If neither bound has changed, nothing is
        /// written.
        /// </summary>
        public void BottomMinMaxValues(double min, double max)
        {
            AxisUserSettings ai = this.BottomAxisControl.AxisSettings;

            if (ai.Max != max || ai.Min != min)
            {
                ai.Max = max;
                ai.Min = min;

                this.BottomAxisControl.SetMinMaxValues(min, max);
                BottomAxisControl.AxisSettings = ai;
                this.Refresh();
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis name label text")]
        public string BottomAxisLabel
        {
            get
            {
                return BottomAxisControl.Label;
            }
            set
            {
                if (BottomAxisControl.Label != value)
                {
                    BottomAxisControl.Label = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis name label color")]
        public Color BottomLabelColor
        {
            get
            {
                return BottomAxisControl.LabelColor;
            }
            set
            {
                if (BottomAxisControl.LabelColor != value)
                {
                    BottomAxisControl.LabelColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis name label font")]
        public Font BottomLabelFont
        {
            get
            {
                return BottomAxisControl.LabelFont;
            }
            set
            {
                if (BottomAxisControl.LabelFont != value)
                {
                    BottomAxisControl.LabelFont = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Label visibility kept in both the control and its settings.
        /// </summary>
        [System.ComponentModel.Category("Bottom Axis"), System.ComponentModel.Description("Axis name label visibility")]
        public bool BottomLabelVisible
        {
            get
            {
                return BottomAxisControl.AxisSettings.LabelVisible;
            }
            set
            {
                AxisUserSettings ai = this.BottomAxisControl.AxisSettings;

                if (ai.LabelVisible != value)
                {
                    ai.LabelVisible = value;
                    BottomAxisControl.LabelVisible = value;
                    BottomAxisControl.AxisSettings = ai;
                    this.Refresh();
                }
            }
        }

        #endregion

        #region Legend Properties

        /// <summary>
        /// Legend properties forward to bxLegendControl and repaint only on change, except for
        /// LegendBackColor below.
        /// </summary>
        [System.ComponentModel.Category("Legend"), System.ComponentModel.Description("Legend visible")]
        public bool LegendVisible
        {
            get
            {
                return this.bxLegendControl.LegendVisible;
            }
            set
            {
                if (this.bxLegendControl.LegendVisible != value)
                {
                    this.bxLegendControl.LegendVisible = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// The legend type starts as Right, set in InitializeComponent.
        /// </summary>
        [System.ComponentModel.Category("Legend"), System.ComponentModel.Description("Legend style")]
        public Legend_Type LegendType
        {
            get
            {
                return this.bxLegendControl.LegendType;
            }
            set
            {
                if (this.bxLegendControl.LegendType != value)
                {
                    this.bxLegendControl.LegendType = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Legend"), System.ComponentModel.Description("Legend font")]
        public Font LegendFont
        {
            get
            {
                return this.bxLegendControl.Font;
            }
            set
            {
                if (this.bxLegendControl.Font != value)
                {
                    this.bxLegendControl.Font = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Legend"), System.ComponentModel.Description("Legend font color")]
        public Color LegendFontColor
        {
            get
            {
                return this.bxLegendControl.ForeColor;
            }
            set
            {
                if (this.bxLegendControl.ForeColor != value)
                {
                    this.bxLegendControl.ForeColor = value;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Unlike most setters here, no Refresh follows the change. The outer BackColorChanged
        /// handler also overwrites this colour with the control's BackColor whenever that changes.
        /// </summary>
        [System.ComponentModel.Category("Legend"), System.ComponentModel.Description("Legend background color")]
        public Color LegendBackColor
        {
            get
            {
                return this.bxLegendControl.BackColor;
            }
            set
            {
                if (this.bxLegendControl.BackColor != value)
                {
                    this.bxLegendControl.BackColor = value;
                }
            }
        }

        /// <summary>
        /// Colours one legend entry by index. Checking the index is left to the legend control.
        /// </summary>
        public void SetLegendTextColor(Int32 index, Color color)
        {
            this.bxLegendControl.SetLabelColor(index, color);
        }

        /// <summary>
        /// Goes through the legend control's bool indexer, so the index meaning and its range rules
        /// belong to that control.
        /// </summary>
        public void SetLegendTextVisibility(Int32 index, bool visibility)
        {
            this.bxLegendControl[index] = visibility;
        }

        /// <summary>
        /// Read-only and hidden from the designer; it reports the legend control's count.
        /// </summary>
        [System.ComponentModel.Browsable(false), System.ComponentModel.Description("Legend text count")]
        public int LegendTextCount
        {
            get
            {
                return this.bxLegendControl.LegendTextCount;
            }
        }

        #endregion

        /// <summary>
        /// Places the highlight box over one series point. An invalid series index, an invalid
        /// point index or an empty slot each hide the box and return, leaving the stored indices
        /// unchanged.
        /// </summary>
        public void HighLightSeriesPoint(Int32 series_index,Int32 point_index)
        {
            if (series_index < 0 || series_index >= this.Series.SeriesCount)
            {
                this.HighLightControl.Visible = false;
                return;
            }

            // The point index is checked against that series' own Count, so the same index can be
            // valid for one series and not for another.
            if (point_index < 0 || point_index >= this.Series[series_index].Count)
            {
                this.HighLightControl.Visible = false;
                return;
            }

            // A slot inside the range may still hold null; it is treated the same as an
            // out-of-range index.
            if (this.Series[series_index][point_index] == null)
            {
                this.HighLightControl.Visible = false;
                return;
            }

            // The indices are stored before positioning so that each chart-panel paint can call
            // this method again and follow the point.
            this.HighLightPosition.X = series_index;
            this.HighLightPosition.Y = point_index;

            // The box is a square 6 pixels larger than the series' tick size; a TickSize of 4
            // gives a 10 by 10 box.
            int width = this.Series[series_index].TickSize + 6;
            int height = this.Series[series_index].TickSize + 6;

            // The box is centred on the point's placement with integer halving: with a 10-pixel
            // box and a point at (100, 50), the top-left corner is (95, 45). For an odd size such
            // as 11, the half is 5 and the box extends one pixel further right and down.
            int x = this.Series[series_index][point_index].xPlacement - width / 2;
            int y = this.Series[series_index][point_index].yPlacement - height / 2;

            this.HighLightControl.SetBounds(x, y, width, height);
            this.HighLightControl.Visible = true;


        }

        /// <summary>
        /// Returns the live collection object held by this control, so changes made through it
        /// affect the chart directly.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public BxSeriesCollection SeriesCollection
        {
            get
            {
                return Series;
            }

        }

        /// <summary>
        /// No Refresh follows, and the outer control's BackColorChanged handler does not touch the
        /// chart panel, so this is the only place this colour is set after construction.
        /// </summary>
        [System.ComponentModel.Category("Appearance"), System.ComponentModel.Description("Chart backgroung color")]
        public Color ChartBackColor
        {
            get
            {
                return this.ChartPanel.BackColor;
            }
            set
            {
                if (this.ChartPanel.BackColor != value)
                {
                    this.ChartPanel.BackColor = value;
                }
            }
        }

        /// <summary>
        /// Besides gating the editor dialogs, this switches mouse selection highlighting on or off
        /// on all four axis controls. A value equal to the current one does nothing.
        /// </summary>
        [System.ComponentModel.Category("Behavior"), System.ComponentModel.Description("Displays editor forms if selected")]
        public bool ShowEditorForms
        {
            get
            {
                return this.ShowEditors;
            }
            set
            {
                if (value != this.ShowEditors)
                {
                    this.ShowEditors = value;
                    this.LeftAxisControl.MouseSelectionHighlight = value;
                    this.RightAxisControl.MouseSelectionHighlight = value;
                    this.TopAxisControl.MouseSelectionHighlight = value;
                    this.BottomAxisControl.MouseSelectionHighlight = value;
                }
            }
        }


        /// <summary>
        /// Creates a metafile the size of the control and has ChartMisc draw the chart into it. A
        /// non-empty name writes a file as well as returning the object, an empty name keeps it in
        /// memory only, and a null name throws at the Length check. The caller owns and must
        /// dispose the returned Metafile.
        /// </summary>
        public Metafile GetChartToMetafile(string save_filename,EmfType type)
        {
            // A screen Graphics is needed only to supply a reference device context for the
            // metafile's resolution; nothing is drawn through it.
            Graphics g = this.CreateGraphics();
            IntPtr hdc = g.GetHdc();

            Metafile mf;

            // The frame is one pixel larger than the control in each direction; a 300 by 200
            // control gives a 301 by 201 pixel frame.
            Rectangle rc = new Rectangle(0, 0, this.Size.Width+1, this.Size.Height+1);

           
            if(save_filename.Length > 0)
                mf = new Metafile(save_filename, hdc, rc,MetafileFrameUnit.Pixel,type,"BxChart Metafile");
            else
                mf = new Metafile(hdc, rc, MetafileFrameUnit.Pixel, type, "BxChart Metafile");

            // Drawing happens while the reference device context is still held; it is released
            // only afterwards.
            this.ChartMisc.DrawChartToMetafile(mf);
            
            // The handle from GetHdc has to be released before the Graphics is disposed, in this
            // order.
            g.ReleaseHdc(hdc);

            g.Dispose();
            return mf;
        }

        #region Component Designer generated code

        /// <summary>
        /// Designer container, created null here and disposed only if it has been set.
        /// </summary>
        private System.ComponentModel.Container components = null;

        /// <summary>
        /// Creates all children, wires their handlers and nests them: the axes and the chart panel
        /// go into the axis panel, and the marker and highlight go into the chart panel. The panels
        /// are suspended once before this.SuspendLayout, which suspends them again, and resumed
        /// once by this.ResumeLayout(false) and once more at the end, so the counts balance. Those
        /// two calls bind to this class's methods and run before Series and the helpers exist.
        /// </summary>
        private void InitializeComponent()
        {
            this.AxisPanel = new BxChartControlLibrary.BxMyPanel();
            this.TopAxisControl = new BxChartControlLibrary.BxAxisControl();
            this.RightAxisControl = new BxChartControlLibrary.BxAxisControl();
            this.LeftAxisControl = new BxChartControlLibrary.BxAxisControl();
            this.BottomAxisControl = new BxChartControlLibrary.BxAxisControl();
            this.ChartPanel = new BxChartControlLibrary.BxMyPanel();
            this.MovingPointControl = new BxChartControlLibrary.PointControl();
            this.HighLightControl = new BxChartControlLibrary.HighLightControl();
            this.bxLegendControl = new BxChartControlLibrary.BxLegendControl();
            this.ChartPanel.SuspendLayout();
            this.AxisPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // TopAxisControl
            // 
            this.TopAxisControl.AxisType = BxChartControlLibrary.AxisType.Top;
            this.TopAxisControl.LabelRotation = 0;
            this.TopAxisControl.Name = "TopAxisControl";
            this.TopAxisControl.RotateValues = 0;
            this.TopAxisControl.TabIndex = 15;
            this.TopAxisControl.AxisMaxValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMaxValueClick);
            this.TopAxisControl.AxisHeaderClick += new BxChartControlLibrary.AxisMouseClick(this.AxisHeaderClick);
            this.TopAxisControl.AxisMinValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMinValueClick);
            // 
            // RightAxisControl
            // 
            this.RightAxisControl.AxisType = BxChartControlLibrary.AxisType.Right;
            this.RightAxisControl.LabelRotation = 270;
            this.RightAxisControl.Name = "RightAxisControl";
            this.RightAxisControl.RotateValues = 0;
            this.RightAxisControl.TabIndex = 14;
            this.RightAxisControl.AxisMaxValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMaxValueClick);
            this.RightAxisControl.AxisHeaderClick += new BxChartControlLibrary.AxisMouseClick(this.AxisHeaderClick);
            this.RightAxisControl.AxisMinValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMinValueClick);
            // 
            // LeftAxisControl
            // 
            this.LeftAxisControl.AxisType = BxChartControlLibrary.AxisType.Left;
            this.LeftAxisControl.LabelRotation = 270;
            this.LeftAxisControl.Name = "LeftAxisControl";
            this.LeftAxisControl.RotateValues = 0;
            this.LeftAxisControl.TabIndex = 13;
            this.LeftAxisControl.AxisMaxValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMaxValueClick);
            this.LeftAxisControl.AxisHeaderClick += new BxChartControlLibrary.AxisMouseClick(this.AxisHeaderClick);
            this.LeftAxisControl.AxisMinValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMinValueClick);
            // 
            // BottomAxisControl
            // 
            this.BottomAxisControl.AxisType = BxChartControlLibrary.AxisType.Bottom;
            this.BottomAxisControl.LabelRotation = 0;
            this.BottomAxisControl.Name = "BottomAxisControl";
            this.BottomAxisControl.RotateValues = 0;
            this.BottomAxisControl.TabIndex = 6;
            this.BottomAxisControl.AxisMaxValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMaxValueClick);
            this.BottomAxisControl.AxisHeaderClick += new BxChartControlLibrary.AxisMouseClick(this.AxisHeaderClick);
            this.BottomAxisControl.AxisMinValueClick += new BxChartControlLibrary.AxisMouseClick(this.AxisMinValueClick);
            // 
            // MovingPointControl
            // 
            this.MovingPointControl.BackColor = System.Drawing.Color.Transparent;
            this.MovingPointControl.Name = "MovingPointControl";
            this.MovingPointControl.Size = new System.Drawing.Size(84, 68);
            this.MovingPointControl.TabIndex = 16;
            this.MovingPointControl.Visible = false;
            this.MovingPointControl.MouseMove += new System.Windows.Forms.MouseEventHandler(this.MovingPointControl_MouseMove);
            this.MovingPointControl.MouseDown += new System.Windows.Forms.MouseEventHandler(this.MovingPointControl_MouseDown);
            // 
            // HighLightControl
            // 
            this.HighLightControl.BackColor = System.Drawing.Color.Purple;
            this.HighLightControl.BackColorOpacity = 0.35F;
            this.HighLightControl.Location = new System.Drawing.Point(16, 98);
            this.HighLightControl.Name = "HighLightControl";
            this.HighLightControl.RectangleWidth = 1;
            this.HighLightControl.Size = new System.Drawing.Size(36, 28);
            this.HighLightControl.TabIndex = 6;
            this.HighLightControl.Visible = false;
            this.HighLightControl.MouseMove += new System.Windows.Forms.MouseEventHandler(this.HighLightControl_MouseMove);
            this.HighLightControl.MouseDown += new System.Windows.Forms.MouseEventHandler(this.HighLightControl_MouseDown);
            // 
            // ChartPanel
            // 
            this.ChartPanel.BackColor = System.Drawing.Color.White;
            this.ChartPanel.Controls.Add(this.MovingPointControl);
            this.ChartPanel.Controls.Add(this.HighLightControl);
            this.ChartPanel.Name = "ChartPanel";
            this.ChartPanel.TabIndex = 10;
            this.ChartPanel.Resize += new System.EventHandler(this.ChartPanel_Resize);
            this.ChartPanel.Paint += new System.Windows.Forms.PaintEventHandler(this.ChartPanel_Paint);
            this.ChartPanel.DoubleClick += new System.EventHandler(this.ChartPanel_DoubleClick);
            this.ChartPanel.MouseMove += new System.Windows.Forms.MouseEventHandler(this.ChartPanel_MouseMove);
            this.ChartPanel.MouseLeave += new System.EventHandler(this.ChartPanel_MouseLeave);
            this.ChartPanel.MouseDown += new System.Windows.Forms.MouseEventHandler(this.ChartPanel_MouseDown);
            // 
            // AxisPanel
            // 
            this.AxisPanel.Controls.Add(this.TopAxisControl);
            this.AxisPanel.Controls.Add(this.RightAxisControl);
            this.AxisPanel.Controls.Add(this.LeftAxisControl);
            this.AxisPanel.Controls.Add(this.BottomAxisControl);
            this.AxisPanel.Controls.Add(this.ChartPanel);
            this.AxisPanel.Name = "AxisPanel";
            this.AxisPanel.TabIndex = 5;
            this.AxisPanel.Resize += new System.EventHandler(this.AxisPanel_Resize);
            this.AxisPanel.Paint += new System.Windows.Forms.PaintEventHandler(this.AxisPanel_Paint);
            this.AxisPanel.MouseMove += new System.Windows.Forms.MouseEventHandler(this.AxisPanel_MouseMove);
            this.AxisPanel.MouseLeave += new System.EventHandler(this.AxisPanel_MouseLeave);
            this.AxisPanel.MouseDown += new System.Windows.Forms.MouseEventHandler(this.AxisPanel_MouseDown);
            // 
            // bxLegendControl
            // 
            this.bxLegendControl.BackColor = System.Drawing.SystemColors.Info;
            this.bxLegendControl.LegendType = BxChartControlLibrary.Legend_Type.Right;
            this.bxLegendControl.Name = "bxLegendControl";
            this.bxLegendControl.TabIndex = 0;
            // 
            // BxChartControl
            // 
            this.Controls.Add(this.bxLegendControl);
            this.Controls.Add(this.AxisPanel);
            this.Name = "BxChartControl";
            this.SizeChanged += new System.EventHandler(this.BxChartControl_SizeChanged);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.BxChartControl_Paint);
            this.BackColorChanged += new System.EventHandler(this.BxChartControl_BackColorChanged);
            this.ResumeLayout(false);
            this.AxisPanel.ResumeLayout(false);
            this.ChartPanel.ResumeLayout(false);

        }
        #endregion

        #region All events and mappings

        /// <summary>
        /// Lays the whole chart out again on every paint of the outer control, unless suspended.
        /// </summary>
        private void BxChartControl_Paint(object sender, PaintEventArgs e)
        {
            if (!Suspended)
                ChartMisc.ResizeChart();
        }

        /// <summary>
        /// A size change repaints everything, which in turn runs the layout in the paint handler
        /// above.
        /// </summary>
        private void BxChartControl_SizeChanged(object sender, EventArgs e)
        {
            if (!Suspended)
                this.Refresh();
        }

        /// <summary>
        /// Draws the series first, then re-places the overlays, because a resize or rescale moves
        /// where a given data point falls on the panel.
        /// </summary>
        private void ChartPanel_Paint(object sender, PaintEventArgs e)
        {
            if (!Suspended)
            {
                Chart.DrawChartControl(e.Graphics);

                if (MovingPointControl.Visible)
                {
                    // The pixel position is recomputed from the stored data coordinates, while the
                    // existing marker text is kept without formatting it again.
                    Point p = Chart.CalcXYPosition(this.Series[MovingPointControl.SeriesIndex], MovingPointLocation.Min, MovingPointLocation.Max);
                    MovingPointControl.Position(p.X, p.Y, MovingPointControl.PointText);
                }

                if (this.HighLightControl.Visible)
                {
                    // Re-runs the highlight placement with the stored indices. If the series or
                    // point has gone since, the box is hidden instead.
                    this.HighLightSeriesPoint(HighLightPosition.X, HighLightPosition.Y);
                }

            }
        }

        /// <summary>
        /// Repaints only the chart panel, not the axes or the legend.
        /// </summary>
        private void ChartPanel_Resize(object sender, EventArgs e)
        {
            if (!Suspended)
                ChartPanel.Refresh();
        }

        /// <summary>
        /// Passes the control's background to the four axis controls and the legend, but not to the
        /// chart panel, which keeps its own ChartBackColor. Only the legend is refreshed
        /// explicitly.
        /// </summary>
        private void BxChartControl_BackColorChanged(object sender, EventArgs e)
        {
            this.LeftAxisControl.BackColor = this.BackColor;
            this.RightAxisControl.BackColor = this.BackColor;
            this.TopAxisControl.BackColor = this.BackColor;
            this.BottomAxisControl.BackColor = this.BackColor;
            this.bxLegendControl.BackColor = this.BackColor;
            this.bxLegendControl.Refresh();
        }

        /// <summary>
        /// All chart-panel mouse movement, including movement forwarded from the overlays, ends up
        /// in ChartMisc.
        /// </summary>
        private void ChartPanel_MouseMove(object sender, MouseEventArgs e)
        {
            ChartMisc.MouseMove(sender, e);
        }

        private void ChartPanel_MouseDown(object sender, MouseEventArgs e)
        {
            ChartMisc.MouseDown(e);
        }

        /// <summary>
        /// The marker covers part of the chart panel, so its mouse coordinates are shifted by its
        /// location into chart-panel coordinates before forwarding. A marker at (40, 30) with the
        /// pointer at (5, 7) sends (45, 37). The sender is still the marker.
        /// </summary>
        private void MovingPointControl_MouseMove(object sender, MouseEventArgs e)
        {
            MouseEventArgs newMouse = new MouseEventArgs(
                e.Button,
                e.Clicks,
                e.X + MovingPointControl.Location.X,
                e.Y + MovingPointControl.Location.Y,
                e.Delta);
            ChartPanel_MouseMove(sender, newMouse);
        }

        /// <summary>
        /// Same coordinate shift for presses, so a click on the marker is handled as a click on the
        /// chart underneath.
        /// </summary>
        private void MovingPointControl_MouseDown(object sender, MouseEventArgs e)
        {
            MouseEventArgs newMouse = new MouseEventArgs(
                e.Button,
                e.Clicks,
                e.X + MovingPointControl.Location.X,
                e.Y + MovingPointControl.Location.Y,
                e.Delta);
            ChartPanel_MouseDown(sender, newMouse);
        }

        /// <summary>
        /// The highlight box forwards movement the same way, offset by its own location.
        /// </summary>
        private void HighLightControl_MouseMove(object sender, MouseEventArgs e)
        {
            MouseEventArgs newMouse = new MouseEventArgs(
                e.Button,
                e.Clicks,
                e.X + HighLightControl.Location.X,
                e.Y + HighLightControl.Location.Y,
                e.Delta);
            ChartPanel_MouseMove(sender, newMouse);
        }

        /// <summary>
        /// Presses on the highlight box are shifted and passed on as chart-panel presses.
        /// </summary>
        private void HighLightControl_MouseDown(object sender, MouseEventArgs e)
        {
            MouseEventArgs newMouse = new MouseEventArgs(
                e.Button,
                e.Clicks,
                e.X + HighLightControl.Location.X,
                e.Y + HighLightControl.Location.Y,
                e.Delta);
            ChartPanel_MouseDown(sender, newMouse);
        }

        /// <summary>
        /// Draws a hover outline around the header directly on the axis panel. Inside the header it
        /// draws a black dotted rectangle; outside it draws the same rectangle in the panel's back
        /// colour to cover it. The drawing is not kept and goes away on the next paint.
        /// </summary>
        private void AxisPanel_MouseMove(object sender, MouseEventArgs e)
        {
            if (!ShowEditors) return;

            using (Graphics g = AxisPanel.CreateGraphics())
            {
                // The header rectangle is calculated from a Graphics, so a temporary one is
                // created from the axis panel and disposed by the using block.
                Rectangle r = this.HeaderLabel.CalculatePosition(g);

                // The bounds test is inclusive on all four edges: for a rectangle (10, 5, 80, 20),
                // the point (90, 25) counts as inside.
                if (e.X >= r.X && e.X <= r.X + r.Width && e.Y >= r.Y && e.Y <= r.Y + r.Height)
                {
                    using (Pen p = new Pen(Color.Black))
                    {
                        p.DashStyle = DashStyle.Dot;
                        g.DrawRectangle(p, r);
                    }
                }
                else
                {
                    using (Pen p = new Pen(AxisPanel.BackColor, 1))
                    {
                        g.DrawRectangle(p, r);
                    }
                }

            }
        }

        /// <summary>
        /// Opens the label editor for the clicked axis's name label and, after OK, repaints. If the
        /// text changed, it raises the event that matches the axis found by reference. If the
        /// dialog is cancelled, nothing further happens here.
        /// </summary>
        private void AxisHeaderClick(object sender)
        {
            if (!ShowEditors) return;

            BxAxisControl acSender = (BxAxisControl)sender;

            // The text is captured before the dialog opens because the form is given the label
            // object itself; comparing afterwards is the only way to tell whether it changed.
            string text = acSender.NameLabel.LabelText;

            LabelEditForm LabelText = new LabelEditForm(acSender.NameLabel);

            if (LabelText.ShowDialog() == DialogResult.OK)
            {
                acSender.Refresh();
                this.AxisPanel.Refresh();

                if (text != acSender.NameLabel.LabelText)
                {
                    if (acSender == LeftAxisControl) this.GenerateLeftAxisTextChangedEvent(acSender.NameLabel.LabelText);
                    if (acSender == RightAxisControl) this.GenerateRightAxisTextChangedEvent(acSender.NameLabel.LabelText);
                    if (acSender == TopAxisControl) this.GenerateTopAxisTextChangedEvent(acSender.NameLabel.LabelText);
                    if (acSender == BottomAxisControl) this.GenerateBottomAxisTextChangedEvent(acSender.NameLabel.LabelText);
                }
            }
        }

        /// <summary>
        /// Opens the range editor for the clicked axis with true, in the maximum-value role, and
        /// repaints only the axis panel after OK.
        /// </summary>
        private void AxisMaxValueClick(object sender)
        {
            if (!ShowEditors) return;

            BxAxisControl acSender = (BxAxisControl)sender;

            MinMaxValueForm mmv = new MinMaxValueForm(acSender,true);

            if (mmv.ShowDialog() == DialogResult.OK)
                this.AxisPanel.Refresh();
        }

        /// <summary>
        /// Same as the maximum handler but passes false, for the minimum value.
        /// </summary>
        private void AxisMinValueClick(object sender)
        {
            if (!ShowEditors) return;

            BxAxisControl acSender = (BxAxisControl)sender;

            MinMaxValueForm mmv = new MinMaxValueForm(acSender,false);

            if (mmv.ShowDialog() == DialogResult.OK)
                this.AxisPanel.Refresh();
        }

        /// <summary>
        /// Setting an empty tip text for the chart panel clears any value tip when the pointer
        /// leaves.
        /// </summary>
        private void ChartPanel_MouseLeave(object sender, EventArgs e)
        {
            this.ValueToolTip.SetToolTip(this.ChartPanel, "");
        }

        /// <summary>
        /// Sizes the axis controls against the panel's Graphics on each axis-panel paint, unless
        /// suspended.
        /// </summary>
        private void AxisPanel_Paint(object sender, PaintEventArgs e)
        {
            if (!Suspended)
                Chart.UserAxisControlResize(e.Graphics);
        }

        private void AxisPanel_Resize(object sender, EventArgs e)
        {
            if (!Suspended)
                AxisPanel.Refresh();
        }

        /// <summary>
        /// Always covers the header outline with the back colour when the pointer leaves, so a
        /// dotted frame drawn by the move handler does not stay behind. This handler does not check
        /// ShowEditors.
        /// </summary>
        private void AxisPanel_MouseLeave(object sender, EventArgs e)
        {
            using (Graphics g = this.AxisPanel.CreateGraphics())
            {
                Rectangle r = this.HeaderLabel.CalculatePosition(g);

                using (Pen p = new Pen(AxisPanel.BackColor, 1))
                {
                    g.DrawRectangle(p, r);
                }
            }
        }

        /// <summary>
        /// Opens the header editor when the press falls inside the header rectangle. The Graphics
        /// used to calculate the rectangle is disposed before the modal dialog opens.
        /// </summary>
        private void AxisPanel_MouseDown(object sender, MouseEventArgs e)
        {
            if (!ShowEditors) return;

            Rectangle r;
            using (Graphics g = this.AxisPanel.CreateGraphics())
            {
                r = this.HeaderLabel.CalculatePosition(g);
            }

            if (e.X >= r.X && e.X <= r.X + r.Width && e.Y >= r.Y && e.Y <= r.Y + r.Height)
            {
                // The old text is kept so the event is raised only when the edit actually changed
                // the header.
                string text = HeaderLabel.LabelText;
                LabelEditForm LabelText = new LabelEditForm(HeaderLabel);

                if (LabelText.ShowDialog() == DialogResult.OK)
                {
                    AxisPanel.Refresh();
                    if (text != HeaderLabel.LabelText)
                        this.GenerateHeaderTextChangedEvent(HeaderLabel.LabelText);
                }
            }
        }

        /// <summary>
        /// A double-click anywhere on the chart panel opens the modal chart editor with this
        /// control, but only while ShowEditorForms is on.
        /// </summary>
        private void ChartPanel_DoubleClick(object sender, EventArgs e)
        {
            if (ShowEditors == true)
            {
                ChartEditorForm ChartEditor = new ChartEditorForm(this);
                ChartEditor.ShowDialog();
            }
        }
        #endregion
    }
}
