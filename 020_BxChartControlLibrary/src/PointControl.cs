/*
 * A transparent control that draws a text label box next to a marked point, sized and offset so
 * the marker lands on the requested coordinates. Position and PointText update the label and call
 * SetBounds. SetBounds asks the shared PointControlStyle for the marker offset, grows the control
 * around the measured label, and clamps it inside the parent if it would cross an edge, switching
 * the style to outside mode. Paint then draws the label box and either the marker or an arrow
 * pointing toward the clipped side.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace BxChartControlLibrary
{
    /// <summary>
    /// Control to render a point on the chart
    /// </summary>
    /// <remarks>Note that the point center is in the center of the control</remarks>
    public class PointControl : System.Windows.Forms.Control
    {
        /// <summary>
        /// The requested point in parent coordinates, kept so that a text change can re-run
        /// SetBounds on its own.
        /// </summary>
        internal System.Drawing.Point MyLocation;
        internal TextLabel PointLabel;
        /// <summary>
        /// Marker diameter in pixels. It also sets the margin of pointSize + 4 around the label.
        /// </summary>
        internal int pointSize;
        internal Color labelBackColor;

        private PointControlStyle Style;
        internal int SeriesIndex;
        private System.ComponentModel.Container components = null;

        public PointControl()
        {
            InitializeComponent();

            Style = new PointControlStyle(this);
            pointSize = 14;
            // The label background is blue at alpha 15, so it is almost transparent.
            labelBackColor = System.Drawing.Color.FromArgb(15, Color.Blue);
            MyLocation = new System.Drawing.Point(this.Location.X, Location.Y);
            SetStyle(ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            SetStyle(ControlStyles.DoubleBuffer, true);
            this.BackColor = System.Drawing.Color.Transparent;

            PointLabel = new TextLabel("Y: 1.00\nX: 2.00");
            PointLabel.LabelColor = Color.FromArgb(160, this.ForeColor);
            PointLabel.LabelFont = new Font(FontFamily.GenericSansSerif, 10.0F, FontStyle.Bold);
            // The control has no parent yet, so this call only sizes it and never clamps.
            this.SetBounds(MyLocation.X, MyLocation.Y);
            SeriesIndex = 0;

        }


        /// <summary>
        /// Replaces the label text and moves the point. The parent is split into thirds: a point in
        /// the right third sets Right, one in the left third sets Left, and the same holds for
        /// Bottom and Top. In the middle third the previous side is kept. Example: in a parent 600
        /// wide, x 450 is above 400, so the label is placed to the left of the point.
        /// </summary>
        public void Position(int x, int y, string text)
        {
            if (PointLabel.LabelText != text)
            {
                PointLabel.LabelText = text;
                this.Refresh();
            }

            MyLocation.X = x;
            MyLocation.Y = y;
            if (this.Parent != null)
            {
                if (x > this.Parent.Width * 2 / 3)
                    Style.Right = true;
                if (x < this.Parent.Width / 3)
                    Style.Left = true;
                if (y > this.Parent.Height * 2 / 3)
                    Style.Bottom = true;
                if (y < this.Parent.Height / 3)
                    Style.Top = true;
            }

            this.SetBounds(x, y);
        }

        public string PointText
        {
            get { return PointLabel.LabelText; }

            set
            {
                if (PointLabel.LabelText != value)
                {
                    PointLabel.LabelText = value;
                    this.SetBounds(MyLocation.X, MyLocation.Y);
                    Refresh();
                }
            }
        }

        /// <summary>
        /// Sizes and places the control so that the marker's centre falls on (x, y). The label size
        /// is measured, a margin of pointSize + 4 is added on every side, and the control's origin
        /// is moved back by the style's offsets.
        /// </summary>
        public void SetBounds(int x, int y)
        {
            Rectangle pos;

            int xPos, yPos;

            xPos = Style.CalcXoffsett();
            yPos = Style.CalcYoffsett();

            using (Graphics graph = this.CreateGraphics())
            {
                pos = PointLabel.CalculatePosition(graph);
            }

            // With pointSize 14, the control is 36 pixels wider and taller than the label.
            pos.Width += (pointSize + 4) * 2;
            pos.Height += (pointSize + 4) * 2;

            x -= xPos;
            y -= yPos;
            // If any edge would leave the parent, the control is pushed back inside and the side
            // flags record which edges were hit. These are the same fields that the Left, Top,
            // Right and Bottom properties read, so a clamp also changes the offsets used by the
            // next call.
            if (this.Parent != null)
            {
                if (x + pointSize / 2 < 0 ||
                    x + pos.Width - pointSize / 2 > this.Parent.Size.Width - 1 ||
                    y + pointSize / 2 < 0 ||
                    y + pos.Height - pointSize / 2 > this.Parent.Size.Height - 1)
                {
                    Style.Outside = true;
                    Style.PCS_Top = false;
                    Style.PCS_Bottom = false;
                    Style.PCS_Left = false;
                    Style.PCS_Right = false;

                    if (x + pointSize / 2 < 0)
                    {
                        Style.PCS_Left = true;
                        x = 0;
                    }
                    if (x + pos.Width - pointSize / 2 > this.Parent.Size.Width - 1)
                    {
                        Style.PCS_Right = true;
                        // The right and bottom clamps run after the left and top ones, so when the
                        // control is larger than the parent they win and the origin can become
                        // negative.
                        x = this.Parent.Size.Width - 1 - pos.Width;
                    }

                    if (y + pointSize / 2 < 0)
                    {
                        Style.PCS_Top = true;
                        y = 0;
                    }
                    if (y + pos.Height - pointSize / 2 > this.Parent.Size.Height - 1)
                    {
                        Style.PCS_Bottom = true;
                        y = this.Parent.Size.Height - 1 - pos.Height;
                    }
                }
                else
                    Style.Normal = true;
            }
            base.SetBounds(x, y, pos.Width, pos.Height);

        }

        #region Component Designer generated code
        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Drawings

        /// <summary>
        /// Draws the marker as a circle of diameter pointSize with a cross through its centre.
        /// </summary>
        private void DrawPoint(Graphics graph, int x, int y)
        {
            using (Pen p = new Pen(this.ForeColor, 2.0F))
            {
                graph.DrawEllipse(p, x - pointSize / 2, y - pointSize / 2, pointSize, pointSize);
            }
            using (Pen p = new Pen(this.ForeColor, 1.0F))
            {
                graph.DrawLine(p, x - pointSize / 2, y, x + pointSize / 2, y);
                graph.DrawLine(p, x, y - pointSize / 2, x, y + pointSize / 2);
            }
        }

        /// <summary>
        /// Draws a 5-pixel line ending in an arrowhead at (x2, y2), pointing from the label toward
        /// a clamped edge or corner.
        /// </summary>
        private void DrawArrow(Graphics graph, int x1, int y1, int x2, int y2)
        {
            using (Pen p = new Pen(this.ForeColor, 5.0F))
            {
                p.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor;
                graph.DrawLine(p, x1, y1, x2, y2);
            }
        }

        private void PointControl_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
        {
            Graphics graph = e.Graphics;
            int xPos, yPos;

            xPos = Style.CalcXoffsett();
            yPos = Style.CalcYoffsett();

            Rectangle pos;
            pos = PointLabel.CalculatePosition(graph);

            // The label box always starts at pointSize + 4 from the top-left corner; only the
            // marker position depends on the style.
            pos.X = pointSize + 4;
            pos.Y = pointSize + 4;
            using (SolidBrush b = new SolidBrush(labelBackColor))
            {
                graph.FillRectangle(b, pos);
            }
            using (Pen p = new Pen(System.Drawing.Color.FromArgb(100, this.ForeColor), 1.0F))
            {
                graph.DrawRectangle(p, pos);
            }
            PointLabel.DrawLabel(pointSize + 4, pointSize + 4, graph);

            // Corner cases are tested before single edges, so a point clipped on two sides gets a
            // diagonal arrow. If only Bottom is set, or no flag at all, the last branch draws a
            // downward arrow.
            if (Style.Normal)
            {
                DrawPoint(graph, xPos, yPos);
            }

            else if (Style.PCS_Left && Style.PCS_Top)
                DrawArrow(graph, pointSize + 1, pointSize + 1, 0, 0);
            else if (Style.PCS_Top && Style.PCS_Right)
                DrawArrow(graph, this.Size.Width - pointSize - 1, pointSize + 1, this.Size.Width, 0);
            else if (Style.PCS_Right && Style.PCS_Bottom)
                DrawArrow(graph, this.Size.Width - pointSize - 1, this.Size.Height - pointSize - 1, this.Size.Width, this.Size.Height);
            else if (Style.PCS_Left && Style.PCS_Bottom)
                DrawArrow(graph, pointSize + 1, this.Size.Height - pointSize - 1, 0, this.Size.Height);
            else if (Style.PCS_Left)
                DrawArrow(graph, pointSize + 3, this.Size.Height / 2, 0, this.Size.Height / 2);
            else if (Style.PCS_Top)
                DrawArrow(graph, this.Size.Width / 2, pointSize + 3, this.Size.Width / 2, 0);
            else if (Style.PCS_Right)
                DrawArrow(graph, this.Size.Width - pointSize - 3, this.Size.Height / 2, this.Size.Width, this.Size.Height / 2);
            else
                DrawArrow(graph, this.Size.Width / 2, this.Size.Height - pointSize - 3, this.Size.Width / 2, this.Size.Height);
        }

        private void PointControl_BackColorChanged(object sender, System.EventArgs e)
        {
            // Any change of BackColor is turned back into Transparent.
            this.BackColor = System.Drawing.Color.Transparent;
        }
        #endregion

        private void InitializeComponent()
        {
            this.Name = "PointControl";
            this.Size = new System.Drawing.Size(152, 56);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.PointControl_Paint);
            this.BackColorChanged += new EventHandler(PointControl_BackColorChanged);
        }
    }
}
