/*
 * Draws the column captions above the grid and lets the user drag a column's right edge to resize
 * it. Painting and hit-testing walk the shared ColumnCollection and are shifted by
 * AutoScrollPosition.X, so captions line up with the scrolled layout. The bar repaints whenever
 * the collection raises its size-changed event. A resize runs as mouse down (pick the column),
 * mouse move (set its width), then mouse up (release it).
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace NorroRio {
	internal class CaptionBar : UserControl {

		private ColumnCollection columns;
		private Column columnToResize;


		internal CaptionBar(ColumnCollection columns) {
			this.columns = columns;
			columns.SizeChangedEvent+=new EventHandler(columns_SizeChanged);

			// The minimum scroll width is twice the primary screen's working-area width,
			// regardless of the columns' total width.
			AutoScrollMinSize = new Size(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width * 2, 0);

			this.SetStyle(ControlStyles.ResizeRedraw, true);
			this.SetStyle(ControlStyles.DoubleBuffer, true);
			this.SetStyle(ControlStyles.UserPaint, true);
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);

		}

		protected override void OnSizeChanged(EventArgs e) {
			base.OnSizeChanged (e);
			AutoScroll = false;
		}

		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
				if (columns.Updating==false && columns != null) {
					e.Graphics.TranslateTransform(AutoScrollPosition.X, 0);
					PaintColumnCaptions(e.Graphics);
				}
		}

		protected override void OnMouseDown(MouseEventArgs e) {
			base.OnMouseDown (e);
			columnToResize = GetColumnRelativeToX(e.X);
			if (columnToResize != null) {
				//MouseMove does not work if I do not set set this.Cursor here!
				this.Cursor = Cursors.SizeWE;
			}
		}

		protected override void OnMouseMove(MouseEventArgs e) {
			base.OnMouseMove (e);

			if (columnToResize != null) {
				// Width is measured from the column's left edge in unscrolled coordinates: e.X
				// 100, AutoScrollPosition.X -20 and a left of 50 give 70.
				int newWidth = e.X - AutoScrollPosition.X - columnToResize.GetLeft();
				// Widths at or below MinWidth are ignored, so the column stops shrinking. Setting
				// Width raises the size-changed event, which repaints the bar and the grid pane.
				if (newWidth > columnToResize.MinWidth) {
					columnToResize.Width = newWidth;
				}
			}else {
				if (GetColumnRelativeToX(e.X) != null) {
					Cursor = Cursors.SizeWE;
				}else {
					Cursor = Cursors.Default;
				}
			}
		}

		protected override void OnMouseUp(MouseEventArgs e) {
			base.OnMouseUp (e);
			if (columnToResize != null) {
				this.Cursor = Cursors.Default;
				columnToResize = null;
			}
		}

		private void columns_SizeChanged(object sender, EventArgs e) {
			Invalidate();
		}

		/// <summary>
		/// Returns the column whose right edge lies within 3 pixels of the scroll-adjusted X, else
		/// null. With widths 50 and 80, X 128 hits the second edge at 130, while X 60 returns null
		/// as soon as the running total 130 passes 63.
		/// </summary>
		private Column GetColumnRelativeToX(int X) {
			//translate X to real gridVirtualPane X
			X -= AutoScrollPosition.X;
			int columnsWidth = 0;
			foreach (Column c in columns) {
				columnsWidth += c.Width;
				if ((X > columnsWidth - 3) && (X < columnsWidth + 3)) {
					return c;
				}else if (columnsWidth > X+3){
					return null;
				}
			}
			return null;
		}

		private void PaintColumnCaptions(Graphics g) {
			using (Pen gridPen = new Pen(Color.FromKnownColor(KnownColor.ControlDark), 1)) {
				int xpos = 0;
				foreach (Column c in columns) {
					int lefttextOffset = 0;

					Rectangle r = new Rectangle(xpos, 0, c.Width, Height);
					//draw lines
					g.DrawLine(gridPen, r.Right, 0, r.Right, Height);

					//draw string
					r = new Rectangle(r.X + lefttextOffset, 1, r.Width, r.Height);
					using (SolidBrush brush = new SolidBrush(ForeColor)) {
						g.DrawString(c.Caption, Font, brush, r);
					}
					xpos += c.Width;
				}//foreach
			}
		}

	}
}
