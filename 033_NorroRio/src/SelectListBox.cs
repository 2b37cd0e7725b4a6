/*
 * Drop-down list that appears under the grid's edit box showing a column's selection list. It
 * reports the chosen item through SelectHandler on Enter or mouse release, then hides itself.
 * PopUpSelectionList offsets the position by the scroll and header offsets and sizes the height to
 * fit within the parent.
 */
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace NorroRio {
	/// <summary>
	/// ListBox for select lists.
	/// </summary>
	class SelectListBox : ListBox {
		private Panel scrollPanel;
		internal int headerOffset;
		internal delegate void SelectHandlerDelegate(object selection);
		internal SelectHandlerDelegate SelectHandler;

		public SelectListBox(Panel scrollPanel) : base() {
			this.scrollPanel = scrollPanel;
			BorderStyle = BorderStyle.FixedSingle;
		}

		internal void PopUpSelectionList(IList selectionList, Point location, int width) {
			DataSource = selectionList;

			location.Offset(
				scrollPanel.AutoScrollPosition.X,
				scrollPanel.AutoScrollPosition.Y + headerOffset);

			Location = location;
			Width = width;
			int contentHeight = ItemHeight;
			if(selectionList != null) {
				contentHeight = selectionList.Count * ItemHeight;
			}
			// A list that would run past the parent's bottom shrinks to one item fewer than fits,
			// minus 4. For example, 100 pixels of room with 13-pixel items gives (7-1)*13-4 = 74,
			// so the height is 78. The height never goes below one item.
			if ((Top + contentHeight + 6) > Parent.Bottom) {
				contentHeight = ((((Parent.Bottom - Top) / ItemHeight) -1) * ItemHeight) - 4;
				if (contentHeight < ItemHeight) {
					contentHeight = ItemHeight;
				}
			}
			Height = contentHeight + 4;
			if (Height + ItemHeight < contentHeight) {
				Height = Height + ItemHeight;
			}
			Show();
		}

		internal int HeaderOffset {
			get {
				return headerOffset;
			}

			set {
				headerOffset = value;
			}
		}

		/// <summary>
		/// Only Return is handled, and it does not reach the base ListBox.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e) {
			if (e.KeyCode == Keys.Return) {
				e.Handled = true;
				SelectHandler(SelectedItem);
				Hide();
			}
		}

		protected override void OnMouseDown(MouseEventArgs e) {
			base.OnMouseDown (e);
		}

		protected override void OnMouseMove(MouseEventArgs e) {
			base.OnMouseMove (e);
		}

		protected override void OnMouseUp(MouseEventArgs e) {
			base.OnMouseUp (e);
			SelectHandler(SelectedItem);
			Hide();
		}
	}
}
