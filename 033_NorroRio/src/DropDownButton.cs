/*
 * Small owner-drawn button that shows a downward triangle. GridPane places it over the right end
 * of its edit box and handles its Click. On mouse enter and mouse leave, the background switches
 * between two system colours as hover feedback.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace NorroRio {
    class DropDownButton : Control {
        public DropDownButton() {
            BackColor = Color.FromKnownColor(KnownColor.ControlLightLight);
        }
        protected override void OnPaint(PaintEventArgs e) {
            base.OnPaint(e);
            PaintDropDownSymbol(e.Graphics);
        }

        /// <summary>
        /// The border is inset by one pixel so its right and bottom edges stay inside the client
        /// area. The triangle spans the width minus 4-pixel margins; for example, a 17-pixel square
        /// button gives the points (4,4), (13,4) and (8,13).
        /// </summary>
        private void PaintDropDownSymbol(Graphics g) {
            //Draw border 
            using (Pen borderPen = new Pen(Color.FromKnownColor(KnownColor.ControlLight), 1))
                g.DrawRectangle(borderPen, new Rectangle(0, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1));
            //Draw drop down symbol
            using (SolidBrush grayBrush = new SolidBrush(Color.Black)) {
                int padding = 4;
                Point p1 = new Point(padding, padding);
                Point p2 = new Point(this.Width - padding, padding);
                Point p3 = new Point(this.Width / 2, this.Height - padding);
                Point[] arrow = { p1, p2, p3 };
                g.FillPolygon(grayBrush, arrow);
            }
        }

        protected override void OnMouseEnter(EventArgs e) {
            base.OnMouseEnter(e);
            BackColor = Color.FromKnownColor(KnownColor.ControlLight);
        }

        protected override void OnMouseLeave(EventArgs e) {
            base.OnMouseLeave(e);
            BackColor = Color.FromKnownColor(KnownColor.ControlLightLight);
        }
    }
}
