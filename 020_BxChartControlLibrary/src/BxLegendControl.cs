/*
 * A Windows Forms control that draws a chart legend held in a LegendClass and lets the user drag
 * it to float freely or dock it on a side of an owning chart. Entry edits go to the LegendClass
 * and are followed by a repaint of this control, or of the chart when only text or visibility
 * changes. Painting goes through DrawLegend, which reads the chart's series, so SetChart must be
 * called before the control paints. A Suspended flag, set by SuspendLayout and cleared by
 * ResumeLayout, blocks both Refresh and painting. MouseDown records the grab point and resets
 * PreviousType, which MouseMove uses during a drag.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Windows.Forms;

namespace BxChartControlLibrary {
    public class BxLegendControl : Control {
        internal BxChartControl Chart;
        internal LegendClass Legend;
        /// <summary>
        /// Grab offset inside the control, in client coordinates, so the point under the cursor
        /// stays fixed while dragging: control at X=100, clicked at X=10, mouse now at X=30 gives
        /// newX = 100 + 30 - 10 = 120.
        /// </summary>
        private Point MouseButtonClick;
        /// <summary>
        /// Style the legend had before the last style switch in the current drag; MouseMove reads
        /// it to refuse switching straight back to that style.
        /// </summary>
        private Legend_Type PreviousType;
        private Boolean Suspended;
        private System.ComponentModel.Container components = null;
        public BxLegendControl() {
            InitializeComponent();
            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            this.SetStyle(ControlStyles.DoubleBuffer, true);
            Chart = null; PreviousType = (Legend_Type)100;
            Legend = new LegendClass();
            MouseButtonClick = new Point(0, 0);
            Suspended = false;
        }
        /// <summary>
        /// Skipped while suspended; ResumeLayout clears the flag and repaints once.
        /// </summary>
        public override void Refresh() {
            if (!Suspended) { base.Refresh(); }
        }
        /// <summary>
        /// These hide rather than override the base methods, so calls made through a plain Control
        /// reference do not set the flag.
        /// </summary>
        public void SuspendLayout() {
            Suspended = true; base.SuspendLayout();
        }
        public void ResumeLayout() {
            Suspended = false; base.ResumeLayout(); Refresh();
        }
        [Category("Style"), Description("Legend")]
        public Legend_Type LegendType {
            get { return Legend.LegendStyle; }
            set { if (Legend.LegendStyle != value) {
                    if (value == Legend_Type.Float) {
                        // Going to Float shrinks the control to its measured minimum size at (1,1)
                        // before the style itself changes.
                        SetBounds(1, 1, this.GetMinWidth(), this.GetMinHeight());
                    }
                    Legend.LegendStyle = value;
                    Refresh();
                }
            }
        }
        [Category("Legend"), Description("Legend text count")]
        public Int32 LegendTextCount {
            get { return Legend.LegendTextCount; }
        }
        public void SetChart(BxChartControl chart) {
            Chart = chart;
        }
        public String GetText(Int32 index) {
            return Legend.GetText(index);
        }
        public void SetText(Int32 index, String text) {
            Legend.SetText(index, text);
            // Text changes repaint the chart rather than only this control.
            if (Chart != null) { Chart.Refresh(); }
        }
        public void Add(String text, Color color) {
            Legend.Add(text, color, this.Font);
            Refresh();
        }
        public void Insert(Int32 index, String text, Color color) {
            Legend.Insert(index, text, color, this.Font);
            Refresh();
        }
        public void Remove(Int32 index) {
            Legend.Remove(index);
            Refresh();
        }
        public void Clear() {
            Legend.Clear();
            Refresh();
        }
        public void SetLabelColor(Int32 index, Color color) {
            Legend.SetLabelColor(index, color);
            Refresh();
        }
        public Color GetLabelColor(Int32 index) {
            return Legend.GetLabelColor(index);
        }
        public bool this[Int32 index] {
            get { return Legend[index]; }
            // The chart is repainted only when the flag actually changes.
            set { if (Legend[index] != value) { Legend[index] = value; if (Chart != null) { Chart.Refresh(); } } }
        }
        public bool LegendVisible {
            get { return Legend.LegendVisible; }
            // Setting Control.Visible too raises VisibleChanged, which repaints the chart.
            set { Legend.LegendVisible = value; Visible = value; }
        }
        /// <summary>
        /// Returns 0 when the legend is hidden, and a fixed size in the designer, where measuring
        /// text is skipped.
        /// </summary>
        public Int32 GetMinWidth() {
            if (!Legend.LegendVisible) { return 0; }
            if (this.Parent != null && this.Parent.Site != null && this.Parent.Site.DesignMode) {
                return 100;
            }
            using (Graphics graphics = CreateGraphics()) {
                return Legend.GetMinWidth(graphics);
            }
        }
        public Int32 GetMinHeight() {
            if (!Legend.LegendVisible) { return 0; }
            if (this.Parent != null && this.Parent.Site != null && this.Parent.Site.DesignMode) {
                return 50;
            }
            using (Graphics graphics = CreateGraphics()) {
                // The current width is passed in, so the minimum height depends on how wide the
                // control is.
                return Legend.GetMinHeight(graphics, this.Size.Width);
            }
        }
        protected override void Dispose(bool disposing) {
            if (disposing) {
                if (components != null) {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        public void DrawLegend(Graphics graphics) {
            // Needs Chart to be set, since the series collection is read from it.
            Legend.DrawLegend(graphics, Chart.SeriesCollection, Size);
        }
        private void InitializeComponent() {
            this.SuspendLayout();
            this.BackColor = System.Drawing.SystemColors.Info;
            this.Name = "BxLegendControl";
            this.Size = new System.Drawing.Size(216, 96);
            this.ForeColorChanged += new System.EventHandler(this.BxLegendControl_ForeColorChanged);
            this.VisibleChanged += new System.EventHandler(this.BxLegendControl_VisibleChanged);
            this.Resize += new System.EventHandler(this.BxLegendControl_Resize);
            this.FontChanged += new System.EventHandler(this.BxLegendControl_FontChanged);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.BxLegendControl_Paint);
            this.MouseEnter += new System.EventHandler(this.BxLegendControl_MouseEnter);
            this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.BxLegendControl_MouseMove);
            this.MouseLeave += new System.EventHandler(this.BxLegendControl_MouseLeave);
            this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.BxLegendControl_MouseDown);
            this.ResumeLayout(false);

        }
        private void BxLegendControl_Resize(Object sender, EventArgs e) {
            Refresh();
        }
        private void BxLegendControl_Paint(Object sender, PaintEventArgs e) {
            // Painting is skipped entirely while suspended.
            if (!Suspended) { this.DrawLegend(e.Graphics); }
        }
        private void BxLegendControl_FontChanged(Object sender, EventArgs e) {
            // Pushes the new font to every existing label; labels added later take the font at Add
            // or Insert time.
            for (Int32 i = 0; i < Legend.LegendTextCount; i++) {
                Legend.SetLabelFont(i, this.Font);
            }
            Refresh();
        }
        private void BxLegendControl_ForeColorChanged(Object sender, EventArgs e) {
            Legend.ForeColor = this.ForeColor;
            Refresh();
        }
        private void BxLegendControl_MouseMove(Object sender, MouseEventArgs e) {
            // Only a left-button drag with an attached chart moves or docks the legend.
            if (Chart == null) { return; } if (e.Button != MouseButtons.Left) { return; }
            Int32 newX = Location.X + e.X - MouseButtonClick.X;
            Int32 newY = Location.Y + e.Y - MouseButtonClick.Y;
            if (Legend.LegendStyle == Legend_Type.Float) {
                // Edges are tested in order left, top, right, bottom, so a move past both the left
                // and top edges docks to the left.
                if (newX < Chart.AxisPanel.Location.X + 1) {
                    if (Legend.LegendStyle == Legend_Type.Left) { return; }
                    // During one drag, a side the legend was just undocked from is not docked to
                    // again, which stops it jumping back and forth.
                    if (PreviousType == Legend_Type.Left) { return; }
                    PreviousType = Legend.LegendStyle;
                    Legend.LegendStyle = Legend_Type.Left;
                    Chart.Refresh();
                }
                else if (newY < Chart.AxisPanel.Location.Y + 1) {
                    if (Legend.LegendStyle == Legend_Type.Top) { return; }
                    if (PreviousType == Legend_Type.Top) { return; }
                    PreviousType = Legend.LegendStyle;
                    // Top and bottom docking stretch the legend to the chart width minus one.
                    SetBounds(Location.X, Location.Y, Chart.Size.Width - 1, this.Size.Height);
                    Legend.LegendStyle = Legend_Type.Top;
                    Chart.Refresh();
                }
                else if (newX > Chart.AxisPanel.Location.X +
                        Chart.Size.Width - Size.Width - 1) {
                    if (Legend.LegendStyle == Legend_Type.Right) { return; }
                    if (PreviousType == Legend_Type.Right) { return; }
                    PreviousType = Legend.LegendStyle;
                    Legend.LegendStyle = Legend_Type.Right;
                    Chart.Refresh();
                }
                else if (newY > Chart.AxisPanel.Location.Y +
                        Chart.Size.Height - Size.Height - 1) {
                    if (Legend.LegendStyle == Legend_Type.Bottom) { return; }
                    if (PreviousType == Legend_Type.Bottom) { return; }
                    PreviousType = Legend.LegendStyle;
                    SetBounds(Location.X, Location.Y, Chart.Size.Width - 1, this.Size.Height);
                    Legend.LegendStyle = Legend_Type.Bottom;
                    Chart.Refresh();
                }
                else {
                    // Inside all four edges the legend just follows the cursor.
                    SetBounds(newX, newY, this.Size.Width, this.Size.Height);
                }
            }
            else {
                // Any left drag on a docked legend turns it to Float, unless Float is the style it
                // was switched from earlier in this drag.
                if (PreviousType == Legend_Type.Float) { return; }
                PreviousType = Legend.LegendStyle;
                Legend.LegendStyle = Legend_Type.Float;
                if (PreviousType == Legend_Type.Top ||
                        PreviousType == Legend_Type.Bottom) {
                    // Coming from a full-width top or bottom dock, the cursor's client X becomes
                    // the new left edge so the shrunken legend stays near the pointer.
                    SetBounds(e.X, Location.Y, GetMinWidth(), GetMinHeight());
                }
                else {
                    SetBounds(Location.X, Location.Y, GetMinWidth(), GetMinHeight());
                }
                // Grab point moves to the centre of the resized control so later moves keep the
                // cursor in its middle.
                MouseButtonClick.X = Size.Width / 2;
                MouseButtonClick.Y = Size.Height / 2;
                Chart.Refresh();
            }
        }
        internal void BxLegendControl_MouseEnter(System.Object sender, System.EventArgs e) {
            // The dotted hover frame is drawn straight onto the control outside Paint, so it lasts
            // only until the next repaint; MouseLeave forces that repaint to remove it.
            using (Pen pen = new Pen(Color.LightBlue, 3)) {
                pen.DashStyle = DashStyle.Dot;
                using (Graphics graphics = CreateGraphics()) {
                    graphics.DrawRectangle(pen, 1, 1, Size.Width - 1, this.Size.Height - 1);
                }
            }
        }
        internal void BxLegendControl_MouseLeave(Object sender, EventArgs e) {
            Refresh();
        }
        private void BxLegendControl_MouseDown(Object sender, MouseEventArgs e) {
            // A double click opens the editor dialog modally when the chart allows editor forms; a
            // single click starts a drag.
            if (e.Clicks >= 2) {
                if (Chart != null) {
                    if (Chart.ShowEditorForms == true) {
                        LegendEditForm form = new LegendEditForm(this);
                        form.ShowDialog();
                    }
                }
            }
            else {
                MouseButtonClick.X = e.X;
                MouseButtonClick.Y = e.Y;
                // Resets the drag record with the same cast value the constructor uses.
                PreviousType = (Legend_Type)100;
            }
        }
        private void BxLegendControl_VisibleChanged(object sender, EventArgs e) {
            // The chart is repainted when the legend is shown or hidden.
            if (Chart != null) {
                Chart.Refresh();
            }
        }
    }
}
