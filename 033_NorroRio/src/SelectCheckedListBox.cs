/*
 * Shows a checkable drop-down list over a scrolling panel and reports the checked items through a
 * callback. PopUpSelectionList binds the items, places and sizes the list, restores earlier checks
 * and shows it. After that, each mouse release and each Enter key copies the checked items into a
 * new ArrayList and passes it to SelectHandler, which the owner must assign first.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace NorroRio
{
	internal class SelectCheckedListBox : System.Windows.Forms.CheckedListBox
	{
		internal delegate void SelectHandlerDelegate (Object selection);
		internal SelectHandlerDelegate SelectHandler;

		private Panel		scrollPanel;
		internal int		headerOffset = 0;

		public SelectCheckedListBox (Panel scrollPanel) : base()
		{
			this.scrollPanel = scrollPanel;
			this.BorderStyle = BorderStyle.FixedSingle;
			this.CheckOnClick = true;
		}


		internal void PopUpSelectionList (IList selectionList, ArrayList checkedItems, Point location, int width)
		{
			this.DataSource = selectionList;

			// Shifts the point by the panel's scroll offset, plus headerOffset vertically.
			location.Offset (this.scrollPanel.AutoScrollPosition.X, this.scrollPanel.AutoScrollPosition.Y + this.headerOffset);

			this.Location = location;
			this.Width = width;

			int listHeight = ItemHeight;
			if (selectionList != null)
			{
				listHeight = selectionList.Count * this.ItemHeight;
			}
	
			// If the list would pass the parent's bottom, it shrinks to whole rows that fit, less
			// one. With ItemHeight 16 and 50 pixels left, that is (3 - 1) * 16 = 32, and never
			// less than one row.
			if (Top + listHeight + 6 > Parent.Bottom)
			{
				listHeight = ((Parent.Bottom - Top) / this.ItemHeight - 1) * this.ItemHeight;
				if (listHeight < this.ItemHeight)
				{
					listHeight = this.ItemHeight;
				}
			}

			this.Height = listHeight + 4;
			if (Height + ItemHeight < listHeight)
			{
				Height += ItemHeight;
			}

			int i = 0;
			if (selectionList != null)
			{
				// Clears every check before applying the new ones.
				foreach (Object o in selectionList)
				{
					SetItemChecked (i, false);
					i++;
				}
				i = 0;
				foreach (Object o in selectionList)
				{
					if (checkedItems != null)
					{
						foreach (Object checkedItem in checkedItems)
						{
							// Items match only when they are the same object instance.
							if (checkedItem == o)
							{
								SetItemChecked (i, true);
							}
						}
					}
					i++;
				}
			}

			this.Show();
		}

		internal int HeaderOffset
		{
			get
			{
				return this.headerOffset;
			}
			set
			{
				this.headerOffset = value;
			}
		}

		protected override void OnKeyDown (KeyEventArgs e)
		{
			// Select of the highlighted item
			if (e.KeyCode == Keys.Enter)
			{
				e.Handled = true;

				ArrayList checkedItems = new ArrayList ();
				foreach (Object o in this.CheckedItems)
				{
					checkedItems.Add (o);
				}

				this.SelectHandler (checkedItems);
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown (e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove (e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			// The base call runs first, so the click's check toggle is already in CheckedItems.
			base.OnMouseUp (e);

			ArrayList checkedItems = new ArrayList ();
			foreach (Object o in this.CheckedItems)
			{
				checkedItems.Add (o);
			}

			this.SelectHandler (checkedItems);
		}
	}
}
