/*
 * Highlights one BxControl on its parent's surface: the control, its label and parallel control
 * get a fill colour, and a bordered rectangle covering all three is drawn directly on the parent.
 * Because that drawing belongs to no control, the parent's Paint event is hooked so the highlight
 * is redrawn after each repaint, and unhooked when the highlight moves or is hidden. Only one item
 * is highlighted at a time, since the original back colours are kept in single fields.
 */
using System.Drawing;
using System.Windows.Forms;

namespace QuariVo {
    class Highlight {
        private BxControl BottomControl;
        private bool _visible;
        private Color FillColor = Color.LightSteelBlue;
        private Color RectColor = Color.Blue;

        private bool _enabled = true;
        public Highlight() {

        }

        /// <summary>
        /// Disabling also hides the current highlight; while disabled, Set does nothing.
        /// </summary>
        public bool Enabled {
            get {
                return _enabled;
            }
            set {
                if (_enabled != value) {
                    if (value == false) {
                        this.Visible = false;
                    }
                    _enabled = value;
                }
            }
        }

        /// <summary>
        /// Only setting false does more than store the flag: it unhooks Paint, restores colours,
        /// erases the rectangle and forgets the item. Set is what sets it true.
        /// </summary>
        public bool Visible {
            get { return _visible; }
            set {
                if (_visible != value) {
                    _visible = value;
                    if (BottomControl != null && value == false) {
                        BottomControl.Control.Parent.Paint -= new PaintEventHandler(Paint);
                        DrawRectangle(BottomControl, false);
                        BottomControl = null;
                    }
                }
            }
        }

        /// <summary>
        /// Setting the same item again does nothing. The previous item is unhooked and restored
        /// first, which must come before painting the new one because painting overwrites the saved
        /// colours.
        /// </summary>
        public void Set(BxControl bx, Panel panel) {
            if (_enabled == false) {
                return;
            }
            if (BottomControl == bx) {
                return;
            }
            if (BottomControl != null) {
                BottomControl.Control.Parent.Paint -= new PaintEventHandler(Paint);
                DrawRectangle(BottomControl, false);
            }
            BottomControl = bx;
            DrawRectangle(bx, true);
            bx.Control.Parent.Paint += new PaintEventHandler(Paint);
            Visible = true;
        }

        /// <summary>
        /// Back colours saved by DrawRectangle when painting and put back when clearing.
        /// </summary>
        private Color OldLabelColor;
        private Color OldControlColor;
        private Color OldParallelColor;

        /// <summary>
        /// Runs after the parent repaints; reapplies the fill colour and redraws the rectangle the
        /// repaint wiped.
        /// </summary>
        private void Paint(object sender, PaintEventArgs e) {
            BottomControl.Control.BackColor = FillColor;
            if (BottomControl.Label != null && BottomControl.Label.BxLabelField != null) {
                (BottomControl.Label.BxLabelField as Control).BackColor = FillColor;
            }
            if (BottomControl.ParallelControl != null) {
                BottomControl.ParallelControl.BackColor = FillColor;
            }
            PaintRectangle(BottomControl, FillColor, RectColor);
        }

        /// <summary>
        /// Smallest rectangle covering both. For A at (10,10) size 20x20 and B at (0,15) size 5x5,
        /// X becomes 0, Y stays 10, right and bottom stay at 30, giving (0,10) size 30x20.
        /// </summary>
        private Rectangle Combine(Rectangle A, Rectangle B) {
            Rectangle r = A;
            if (A.X > B.X) {
                r.X = B.X;
            }
            if (A.Y > B.Y) {
                r.Y = B.Y;
            }

            if (A.Right < B.Right) {
                r.Width = B.Right - r.X;
            }
            else {
                r.Width = A.Right - r.X;
            }
            if (A.Bottom < B.Bottom) {
                r.Height = B.Bottom - r.Y;
            }
            else {
                r.Height = A.Bottom - r.Y;
            }
            return r;
        }

        private void PaintRectangle(BxControl bx, Color fillcolor, Color outlinecolor) {
            Rectangle R = bx.Control.Bounds;
            Control labelControl;
            if (bx.Label != null) {
                labelControl = bx.Label.BxLabelField as Control;
                if (labelControl != null) {
                    R = Combine(R, labelControl.Bounds);
                }
            }
            if (bx.ParallelControl != null) {
                R = Combine(R, bx.ParallelControl.Bounds);
            }
            // Grows by 2 pixels on each side so the border surrounds the controls; a 100x20 union
            // at (10,10) becomes 104x24 at (8,8).
            R.X = R.X - 2;
            R.Y = R.Y - 2;
            R.Width = R.Width + 4;
            R.Height = R.Height + 4;
            RectangleF[] ArR;
            using (SolidBrush brush1 = new SolidBrush(fillcolor)) {
                using (Graphics g = bx.Control.Parent.CreateGraphics()) {
                    //Set clipping region around control
                    Region region = new Region(R);
                    g.Clip = region;

                    //Fill region with specified color
                    g.FillRectangle(brush1, R);

                    //Draw border around control                    
                    using (Pen pen1 = new Pen(outlinecolor, 1)) {
                        // DrawRectangle covers one pixel beyond width and height, so both are
                        // reduced to keep the border inside the filled, clipped area.
                        R.Width = R.Width - 1;
                        R.Height = R.Height - 1;
                        g.DrawRectangle(pen1, R);
                        //paint over all controls that is hiding under this rectangle
                        foreach (Control contr in bx.Control.Parent.Controls) {
                            // Other visible siblings overlapping the rectangle get their own
                            // outline one pixel outside their bounds, and their area is cut out of
                            // the region.
                            if (contr.Visible && contr != bx.Control && (bx.Label == null || contr != (bx.Label.BxLabelField as Control)) && contr != bx.ParallelControl) {
                                Rectangle Rect = contr.Bounds;
                                if (R.IntersectsWith(Rect)) {
                                    region.Exclude(Rect);
                                    Rect.X = Rect.X - 1;
                                    Rect.Y = Rect.Y - 1;
                                    Rect.Width = Rect.Width + 2;
                                    Rect.Height = Rect.Height + 2;
                                    g.DrawRectangle(pen1, Rect);
                                }
                            }
                        }
                    }
                    using (System.Drawing.Drawing2D.Matrix mx = new System.Drawing.Drawing2D.Matrix()) {
                        // What remains of the region after those cut-outs is read back as scan
                        // rectangles.
                        ArR = region.GetRegionScans(mx);//array of areas which is hiding under the border
                    }
                    foreach (RectangleF rectr in ArR) {//paint over all lines which is darker then the border because of overlapping
                        // Strips at most 2 pixels thick and under 50 long are taken as lines
                        // darkened by overlapping outlines and painted over with the parent's back
                        // colour.
                        if (((rectr.Width <= 2 && rectr.Height < 50) || (rectr.Height <= 2 && rectr.Width < 50)) ) {
                            using (SolidBrush brush2 = new SolidBrush(bx.Control.Parent.BackColor)) {
                                g.FillRectangle(brush2, rectr);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// With paint true, saves each part's back colour and applies the fill before drawing; with
        /// false, restores the saved colours and draws fill and border in the parent's back colour,
        /// erasing the highlight.
        /// </summary>
        private void DrawRectangle(BxControl bx, bool paint) {
            if (paint) {
                OldControlColor = bx.Control.BackColor;
                bx.Control.BackColor = FillColor;
            }
            else {
                bx.Control.BackColor = OldControlColor;
            }
            if (bx.Label != null && bx.Label.BxLabelField != null) {
                if (paint) {
                    OldLabelColor = (bx.Label.BxLabelField as Control).BackColor;
                    (bx.Label.BxLabelField as Control).BackColor = FillColor;
                }
                else {
                    (bx.Label.BxLabelField as Control).BackColor = OldLabelColor;
                }
            }
            if (bx.ParallelControl != null) {
                if (paint) {
                    OldParallelColor = bx.ParallelControl.BackColor;
                    bx.ParallelControl.BackColor = FillColor;
                }
                else {
                    bx.ParallelControl.BackColor = OldParallelColor;
                }
            }
            if (paint) {
                PaintRectangle(bx, FillColor, RectColor);
            }
            else {
                PaintRectangle(bx, bx.Control.Parent.BackColor, bx.Control.Parent.BackColor);
            }
        }
    }
}
