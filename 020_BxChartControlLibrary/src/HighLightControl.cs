/*
 * A control that paints a translucent filled rectangle with a solid outline over whatever lies
 * beneath it. Three Appearance properties hold the fill colour, fill opacity and outline width.
 * Each setter repaints only when the value actually changes, and resizing also repaints.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace BxChartControlLibrary
{
    public class HighLightControl : System.Windows.Forms.Control
    {
        private int PenWidth;
        private Color BackGroundColor;
        private float MyOpacity;

        private System.ComponentModel.Container components = null;

        public HighLightControl()
        {
            InitializeComponent();
            SetStyle(ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            // The inherited background is forced to transparent. The fill colour is kept
            // separately in BackGroundColor and exposed through the BackColor property below,
            // which hides the inherited one.
            base.BackColor = System.Drawing.Color.Transparent;

            PenWidth = 1;
            MyOpacity = 0.25f;
            BackGroundColor = Color.Purple;
        }

        [System.ComponentModel.Category("Appearance")]
        public int RectangleWidth
        {
            get { return PenWidth; }
            set
            {
                if (PenWidth != value)
                {
                    PenWidth = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Appearance")]
        public Color BackColor
        {
            get { return BackGroundColor; }
            set
            {
                if (BackGroundColor != value)
                {
                    BackGroundColor = value;
                    this.Refresh();
                }
            }
        }

        [System.ComponentModel.Category("Appearance")]
        public float BackColorOpacity
        {
            get { return MyOpacity; }
            set
            {
                // Values outside 0 to 1 are silently ignored and the previous opacity is kept.
                if ((MyOpacity != value) && (value >= 0) && (value <= 1))
                {
                    MyOpacity = value;
                    this.Refresh();
                }
            }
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

        private void InitializeComponent()
        {
            this.Name = "HighLightControl";
            this.Size = new System.Drawing.Size(16, 16);
            this.Resize += new System.EventHandler(this.HighLightControl_Resize);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.HighLightControl_Paint);
        }

        #region Events

        private void HighLightControl_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
        {
            Rectangle rec = this.Bounds;
            // The rectangle is inset by half the pen width so the outline stays inside the
            // control. With pen width 3 on a 16 by 16 control it becomes 1,1 and 13 by 13. Opacity
            // 0.25 gives a fill alpha of 63.
            rec.X = PenWidth / 2;
            rec.Y = PenWidth / 2;
            rec.Width -= PenWidth;
            rec.Height -= PenWidth;
            using (SolidBrush b = new SolidBrush(Color.FromArgb((int)(MyOpacity * 255), this.BackGroundColor)))
            {
                e.Graphics.FillRectangle(b, rec);
            }
            using (Pen p = new Pen(this.ForeColor, PenWidth))
            {
                e.Graphics.DrawRectangle(p, rec);
            }
        }

        private void HighLightControl_Resize(object sender, System.EventArgs e)
        {
            this.Refresh();
        }
        #endregion
    }
}
