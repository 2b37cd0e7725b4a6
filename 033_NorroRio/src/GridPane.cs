/*
 * Draws a grid of cells column by column and edits them through one borderless text box that moves
 * over the active cell. Text typed there is converted into the row's value and validated through
 * the grid's events before the edit box may leave the cell. A drop-down button follows the edit
 * box whenever the column has a selection list, and toggles one of two shared list boxes. While
 * the edit box is visible it filters application messages, so a click elsewhere commits the
 * pending text and Tab and Home move between columns. The pane resizes itself whenever the columns
 * raise their size-changed event.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

using NorroRio;

namespace NorroRio {
	/// <summary>
	/// GridPane control
	/// </summary>
	class GridPane : Control {
		/// <summary>
		/// Native beep, used by DoValidate when typed text cannot be converted to the column's data
		/// type.
		/// </summary>
		[DllImport("user32.dll", EntryPoint="MessageBeep")]
		static extern int MessageBeep(uint n);

		private ColumnCollection columns;
		private InputTextBox txtInput;
		private SelectListBox selectListBox;
		private SelectCheckedListBox selectCheckedListBox;

		private DropDownButton dropDownButton;
		private System.Windows.Forms.Panel scrollPanel;
		private System.Windows.Forms.HorizontalAlignment captionAlign = System.Windows.Forms.HorizontalAlignment.Center;

		/// <summary>
		/// Both child controls start hidden. The edit box's Move and Resize events drive where the
		/// drop-down button is placed. The InputTextBox constructor replaces the SelectHandler of
		/// both list boxes, so selections from them are routed to this pane's edit box.
		/// </summary>
		public GridPane(ColumnCollection columns, SelectListBox selectListBox, SelectCheckedListBox selectCheckedListBox, System.Windows.Forms.Panel scrollPanel) {
			this.columns = columns;
			this.columns.SizeChangedEvent += new EventHandler(columns_SizeChanged);
			this.selectListBox = selectListBox;
			this.selectCheckedListBox = selectCheckedListBox;
			this.scrollPanel = scrollPanel;

			dropDownButton = new DropDownButton();
			dropDownButton.Visible = false;
			dropDownButton.Click += new EventHandler(dropDownButton_Click);
			Controls.Add(dropDownButton);

			txtInput = new InputTextBox(columns, selectListBox, selectCheckedListBox);
			txtInput.Visible = false;
			txtInput.Move += new EventHandler(txtInput_Move);
			txtInput.Resize += new EventHandler(txtInput_Resize);
			Controls.Add(txtInput);

			BackColor = Color.FromKnownColor(KnownColor.Window);

			// With UserPaint and AllPaintingInWmPaint, all drawing happens in OnPaint into the
			// double buffer. ResizeRedraw repaints the whole control after a resize, and
			// Selectable lets the pane take focus.
			SetStyle(ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.Selectable, true);
			UpdateStyles();

			// The default row height is the font height plus 2 pixels; for example, a 13-pixel
			// font gives 15-pixel rows. The RowHeight setter only stores a new value and neither
			// resizes nor repaints the pane.
			rowHeight = Font.Height + 2;
		}

		private int rowHeight;
		public int RowHeight {
			get {
				return rowHeight;
			}
			set {
				rowHeight = value;
			}
		}

		public HorizontalAlignment CaptionAlign {
			get {
				return captionAlign;
			}
			set {
				captionAlign = value;
			}
		}

		public Row ActiveRow {
			get {
				return txtInput.ActiveRow;
			}

			// Clearing the active row parks the edit box at the origin and hides the button before
			// the edit box hides itself. A non-null assignment can be refused or redirected by
			// InputTextBox, so reading ActiveRow afterwards may return a different row.
			set {
				if (txtInput.ActiveRow != value) {
					if (null == value) {
						txtInput.Location = new Point(0, 0);
						dropDownButton.Visible = false;
					}
				}
				txtInput.ActiveRow = value;
			}
		}

		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint (e);

			if(!columns.Updating && columns != null) {
				PaintCells(e.Graphics);
			}
		}

		/// <summary>
		/// Every row of every column is painted on each paint, whatever the clip rectangle.
		/// </summary>
		private void PaintCells(Graphics g) {
			foreach(Column col in columns) {
				foreach(Row cell in col.Rows)
					PaintCell(g, cell);
			}
		}

		private void PaintCell(Graphics g, Row row) {
			// The cell's top is the row index times rowHeight; for example, index 2 with 15-pixel
			// rows covers y 30 to 45. The background is inset by one pixel, and only the bottom
			// and right edges are drawn, so neighbouring cells share those lines.
			Rectangle rect = new Rectangle(
				row.Column.GetLeft(),
				row.Index * rowHeight, 
				row.Column.Width,
				rowHeight);

			// fill background
			using (SolidBrush solidBrush = new SolidBrush(row.Column.BackColor)) {
				g.FillRectangle(solidBrush, Rectangle.Inflate(rect, -1, -1));
			}

			// draw border
			using (Pen pen = new Pen(Color.FromKnownColor(KnownColor.Control), 1)) {
				Point[] borderPoints = {
					new Point(rect.Left, rect.Bottom),
					new Point(rect.Right, rect.Bottom),
					new Point(rect.Right, rect.Top)};

				g.DrawLines(pen, borderPoints);
			}

			using (SolidBrush solidBrush = new SolidBrush(row.Color)) {
				if (row.Column.IndicateTruncatedContent) { 
					StringFormat stringFormat = new StringFormat();
					stringFormat.Trimming = StringTrimming.None; 
					stringFormat.FormatFlags = StringFormatFlags.NoWrap; 						
					// Text that is too long is clipped, without wrapping, to the width minus 20
					// pixels, and "..." goes in the last 16 pixels. For example, a 100-pixel cell
					// draws its text in x+0..x+80 and "..." in x+84..x+100.
					if (IsContentTooLongForCell(row)) {			
						rect.Width = rect.Width - overflowIndicatorWidth - 4;
						g.DrawString(ReplaceLineFeeds(row.ToString()), Font, solidBrush, rect, stringFormat);
				
						Rectangle overflowIndicatorRect = new Rectangle();
						overflowIndicatorRect.X = rect.X + rect.Width + 4;
						overflowIndicatorRect.Y = rect.Y;
						overflowIndicatorRect.Width = overflowIndicatorWidth;
						overflowIndicatorRect.Height = rect.Height;
						g.DrawString("...", Font, solidBrush, overflowIndicatorRect, stringFormat);
					} else {
						g.DrawString(ReplaceLineFeeds(row.ToString()), Font, solidBrush, rect, stringFormat);
					}					
				} else {
					// Columns without the truncation indicator draw one pixel lower using the
					// default format, which can wrap the text inside the cell.
					rect.Offset(0, 1);
					g.DrawString(ReplaceLineFeeds(row.ToString()), Font, solidBrush, rect);
				} 
			}
		}

		private const int overflowIndicatorWidth = 16;
		/// <summary>
		/// Measures the text on a single line against a 4000-pixel bound and reports overflow once
		/// the text is wider than the column minus 24 pixels. For example, in a 100-pixel column,
		/// text wider than 76 pixels counts as too long. Empty text never counts. Only the width of
		/// the rectangle is used.
		/// </summary>
		internal bool IsContentTooLongForCell(Row row) {
			String text = (row.ToString());
			if (String.IsNullOrEmpty(text)) {
				return false;
			}

			Rectangle rect = new Rectangle(
				row.Column.GetLeft(),
				row.Index * rowHeight, 
				row.Column.Width,
				rowHeight);
			Size size = new Size(4000, rowHeight);
			int textWidth = TextRenderer.MeasureText(text, Font, size, TextFormatFlags.SingleLine).Width;
			return textWidth > rect.Width - 24;
		}

		/// <summary>
		/// Only whole Environment.NewLine sequences are turned into spaces; other line-break
		/// characters stay as they are.
		/// </summary>
		internal String ReplaceLineFeeds(String text) {
			// filter out special characters like CR/LF
			return text.Replace(Environment.NewLine, " ");
		}

		private void columns_SizeChanged(object sender, EventArgs e) {
			// The height leaves one extra pixel for the last bottom border; for example, 10 rows
			// of 15 pixels gives 151. The edit box is then re-placed because cell rectangles may
			// have moved.
			this.Size = new Size(columns.CalcTotalWidth(), CalcGridAreaHeight() + 1);
			txtInput.SetPositionAndSize();
		}

		private int CalcGridAreaHeight() {
			return columns.GetMaxRowCountForAllColumns() * rowHeight;
		}

		/// <summary>
		/// The button is a square as tall as the edit box and overlaps the box's right end.
		/// Activating a cell in the first row scrolls vertically to the top, and activating one in
		/// the first column scrolls horizontally to the left. Reading AutoScrollPosition gives
		/// negative offsets, so the kept axis is negated before it is assigned back.
		/// </summary>
		private void txtInput_Move(object sender, EventArgs e) {
			if (null != txtInput.ActiveRow) {
				if (null != txtInput.ActiveRow.Column.SelectionList
					|| txtInput.ActiveRow.Column.SelectionListOnly
					|| txtInput.ActiveRow.Column.CheckedSelectionListOnly) {
					dropDownButton.Size = new Size(txtInput.Height, txtInput.Height);
					dropDownButton.Location = new Point(txtInput.Left + txtInput.Width - dropDownButton.Width, txtInput.Top);
					dropDownButton.Show();
				} else {
					dropDownButton.Visible = false;
				}

				if (txtInput.ActiveRow.Index == 0) {
					scrollPanel.AutoScrollPosition = new Point(- scrollPanel.AutoScrollPosition.X, 0);
				}
				if(txtInput.ActiveRow.Column.Index == 0) {
					scrollPanel.AutoScrollPosition = new Point(0, - scrollPanel.AutoScrollPosition.Y);
				}
			}
		}

		/// <summary>
		/// A resize changes the button's size and position, so it runs the same placement logic as
		/// a move.
		/// </summary>
		private void txtInput_Resize(object sender, EventArgs e) {
			txtInput_Move(sender, e);
		}

		private void dropDownButton_Click(object sender, EventArgs e) {
			// Only CheckedSelectionListOnly columns open the checked list. All other columns,
			// including those that only have a SelectionList, open the single selection list.
			if (!txtInput.ActiveRow.Column.CheckedSelectionListOnly) {
				txtInput.ToggleSelectList();
			} else {
				txtInput.ToggleCheckedSelectList();
			}
		}

		/// <summary>
		/// Only when editing is enabled, any open list is closed first. Closing the checked list
		/// raises OnSelectionListUp. The clicked cell is then offered to the edit box, which may
		/// refuse it if validation fails.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e) {
			base.OnMouseDown (e);

			if (columns.Grid.EditingEnabled) {
				if (selectListBox.Visible) {
					selectListBox.Hide();
				}
				if (selectCheckedListBox.Visible) {
					columns.Grid.OnSelectionListUp(new GridEventArgs(txtInput.ActiveRow));
					selectCheckedListBox.Hide();
				}
				Row cell = cellByPoint(new Point(e.X, e.Y));
				if (null != cell) {
					txtInput.ActiveRow = cell;
				}
			}
		}

		protected override void OnDoubleClick(EventArgs e) {
			base.OnDoubleClick (e);

			// The event arguments are cast to MouseEventArgs to get the position. A double-click
			// on a truncated cell raises the long-text event, and focus is then moved to the
			// grid's scroll panel in every case.
			Row cell = cellByPoint(new Point(((MouseEventArgs)e).X, ((MouseEventArgs)e).Y));
			if (null != cell && cell.Column.IndicateTruncatedContent && IsContentTooLongForCell(cell)) {
				columns.Grid.OnLongTextDoubleClickedEvent(new GridEventArgs(cell));
			}
			columns.Grid.scrollPanel.Focus();
		}

		protected override void OnClick(EventArgs e) {
			base.OnClick (e);
			columns.Grid.scrollPanel.Focus();
		}

		/// <summary>
		/// Y must lie in the range (0, grid height], so y = 0 finds no cell. The column is found by
		/// X, and the row is Y divided by the row height; for example, Y 37 with 15-pixel rows
		/// gives row 2.
		/// </summary>
		private Row cellByPoint(Point p) {
			if(p.Y <= 0 || p.Y > CalcGridAreaHeight())
				return null;

			Column col = columns.ColumnByX(p.X);
			if(col != null)
				return col.Rows.RowByY(p.Y);

			return null;
		}

		internal void CancelEdit() {
			txtInput.CancelEdit();
		}

		/// <summary>
		/// Unregisters the edit box's message filter so the application stops passing messages to a
		/// disposed control.
		/// </summary>
		protected override void Dispose(bool disposing) {
			base.Dispose(disposing);
			if (txtInput != null) {
				txtInput.RemoveMessageFilter();
			}
		}

		/// <summary>
		/// The single edit control of the pane. editRow false means arrow keys move between cells,
		/// and it becomes true after a click so that arrows move the caret instead. disableEdit
		/// blocks typing in columns whose value comes only from a selection list.
		/// </summary>
		private class InputTextBox : TextBox, System.Windows.Forms.IMessageFilter {
			private const int WM_LBUTTONDOWN = 0x201;
			private const int WM_RBUTTONDOWN = 0x204;
			private const int WM_KEYDOWN = 0x100;

			private ColumnCollection columns;
			private bool editRow = false;
			private bool disableEdit = false;
			private SelectListBox selectListBox;
			private SelectCheckedListBox selectCheckedListBox;

			internal InputTextBox(ColumnCollection columns, SelectListBox selectListBox, SelectCheckedListBox selectCheckedListBox) {
				this.columns = columns;
				this.selectListBox = selectListBox;
				this.selectListBox.SelectHandler = new SelectListBox.SelectHandlerDelegate(SelectListHandler);
				this.selectCheckedListBox = selectCheckedListBox;
				this.selectCheckedListBox.SelectHandler = new SelectCheckedListBox.SelectHandlerDelegate(SelectCheckedListHandler);
				BorderStyle = BorderStyle.None;
			}

			~InputTextBox() {
				if (MsgFilterAdded) {
					Application.RemoveMessageFilter(this);
					MsgFilterAdded = false;
				}
			}

			private Row activeRow;
			public Row ActiveRow {
				get {
					return activeRow;
				}

				set {
					// Clearing hides the box and any open list. On the first activation, a
					// read-only target is redirected to the first writable column in the same row;
					// if there is none, nothing is shown. Otherwise the current cell must pass
					// DoValidate and stay validated, or the box keeps its cell. The before-cell
					// event fires, and the before-row event fires only when the row index changes.
					// A read-only target keeps the current column and moves only to the target's
					// row.
					if (null == value) {
						activeRow = null;
						Visible = false;

						if(selectListBox.Visible) {
							selectListBox.Hide();
						}
						if(selectCheckedListBox.Visible) {
							selectCheckedListBox.Hide();
						}
						
						return;
					} 
					
					if (null == activeRow) {
						if (value.Column.ReadOnly) {
							for (int i = 0; i < columns.Count; i++) {
								Column column = columns [i];
								if (!column.ReadOnly) {
									activeRow = column.Rows [value.Index];
									break;
								}
							}
							if (null == activeRow) {
								return;
							}
						} else {
							activeRow = value;
						}
					} else {
						DoValidate();
						if (!activeRow.IsValidated) {
							return;
						}
						columns.Grid.OnBeforeChangeCellEvent(new GridEventArgs(activeRow));
						if (activeRow.Index != value.Index) {
							columns.Grid.OnBeforeChangeRowEvent(new GridEventArgs(activeRow));
						}
						if(value.Column.ReadOnly) {
							activeRow = activeRow.Column.Rows[value.Index];
						} else {
							activeRow = value;
						}
					}
					
					Text = activeRow.ToString();
					disableEdit = activeRow.Column.SelectionListOnly || activeRow.Column.CheckedSelectionListOnly;
					
					SetPositionAndSize();
					Visible = true;
					SelectText();
					Focus();

					Invalidate();
				}
			}

			/// <summary>
			/// Selecting all text also returns the arrow keys to cell navigation.
			/// </summary>
			private void SelectText() {
				SelectAll();
				editRow = false;
			}

			// returns false if the validator wants to cancel pending changes
			// returns true otherwise
			private bool DoValidate() {
				// List-only columns get their values from the list handlers, so typed text is
				// skipped for them. A null value with empty text is left alone, which avoids
				// converting "" to the column's type. A FormatException from the conversion
				// restores the text and beeps. After Row.Validate, the text is reloaded because a
				// cancelled validation restores the old value.
				try {
					if(!activeRow.Column.SelectionListOnly && !activeRow.Column.CheckedSelectionListOnly) {
						if (!(activeRow.Value == null && Text == "")) {
							activeRow.Value = Text;
						}
					}
				} catch(FormatException) {
					Text = activeRow.ToString();
					GridPane.MessageBeep(0);
					return false;
				}

				bool validated = activeRow.Validate();
				Text = activeRow.ToString();
				return validated;
			}

			internal void CancelEdit() {
				if(activeRow != null)
					Text = activeRow.ToString();
			}

			/// <summary>
			/// Each time the box gains focus, its whole text is selected again.
			/// </summary>
			protected override void OnGotFocus(EventArgs e) {
				base.OnGotFocus (e);
				SelectText();
			}

			/// <summary>
			/// A click inside the box switches the arrow keys to caret movement.
			/// </summary>
			protected override void OnClick(EventArgs e) {
				base.OnClick (e);
				editRow = true;				
			}

			protected override void OnKeyPress(KeyPressEventArgs e) {
				// Enter is marked handled so no character reaches the box, and list-only columns
				// swallow every typed character.
				if (e.KeyChar == (char)Keys.Enter) {
					e.Handled = true;
				}

				if(disableEdit) {
					e.Handled = true;
				}

				base.OnKeyPress (e);
			}

			protected override void OnKeyDown(KeyEventArgs e) {
				// Return always navigates. At the first row, or at the first or last column, the
				// keys only commit the text. Return or Down on the last row commits the text, asks
				// OnBeforeAddNewRow, increments the grid's CurrentRowCount, moves to the next
				// index and raises OnAfterAddNewRowEvent. Left and Right skip read-only columns;
				// if every column in that direction is read-only, nothing moves and nothing is
				// committed.
				if(!editRow || e.KeyCode == Keys.Return) {
					switch(e.KeyCode) {
						case Keys.Up:
							if(activeRow.Index > 0) {
								ActiveRow = activeRow.Column.Rows[activeRow.Index -1];
							} else {
								DoValidate();
							}
							e.Handled = true;
							break;

						case Keys.Return:
						case Keys.Down:
							if(activeRow.Index < activeRow.Column.Rows.Count - 1) {
								ActiveRow = activeRow.Column.Rows[activeRow.Index +1];
							} else if(DoValidate() && columns.Grid.OnBeforeAddNewRow(new AddNewRowEventArgs(activeRow))) {
								columns.Grid.CurrentRowCount ++;
								ActiveRow = activeRow.Column.Rows[activeRow.Index +1];
								columns.Grid.OnAfterAddNewRowEvent(new GridEventArgs(ActiveRow));
							}
							e.Handled = true;
							break;

						case Keys.Left: 
							if (activeRow.Column.Index > 0) {
								int newColumn;
								for (newColumn = activeRow.Column.Index - 1; newColumn >= 0; newColumn--) {
									if (!columns[newColumn].ReadOnly) {
										ActiveRow = columns[newColumn].Rows [activeRow.Index];
										break;
									}
								}
							} else {
								DoValidate();
							}
							e.Handled = true;
							break;

						case Keys.Right:
							if(activeRow.Column.Index < columns.Count - 1) {
								int newColumn;							
								for (newColumn = activeRow.Column.Index + 1; newColumn < columns.Count; newColumn++) {
									if (!columns[newColumn].ReadOnly) {
										ActiveRow = columns[newColumn].Rows [activeRow.Index];									
										break;
									}
								}							
							} else {
								DoValidate();
							}
							e.Handled = true;
							break;
					}
				}

				base.OnKeyDown (e);
			}

			/// <summary>
			/// The box sits inside the cell. For example, the cell (100,30,80,15) gives location
			/// (101,32) and size (79,17).
			/// </summary>
			internal void SetPositionAndSize() {
				if (activeRow != null) {
					Rectangle rect = activeRow.GetRectangle();
					Location = new Point(rect.X + 1, rect.Y + 2);
					Size = new Size(rect.Width - 1, rect.Height + 2);
				}
			}

			protected override void OnVisibleChanged(EventArgs e) {
				// The filter is registered only while the box is visible, and the flag keeps it
				// from being added twice.
				if(Visible) {
					if(!MsgFilterAdded) {
						Application.AddMessageFilter(this);
						MsgFilterAdded = true;
					}
				} else if(MsgFilterAdded) {
					Application.RemoveMessageFilter(this);
					MsgFilterAdded = false;
				}
			}

			protected override void OnDoubleClick(EventArgs e) {
				base.OnDoubleClick (e);
				// Double-clicking text too long for its cell raises the grid's long-text event and
				// hands focus back to the grid.
				if (columns.Grid.gridPane.IsContentTooLongForCell(activeRow)) {
					columns.Grid.OnLongTextDoubleClickedEvent(new GridEventArgs(activeRow));
					columns.Grid.Focus();
				}
			}

			bool MsgFilterAdded = false;
			internal void RemoveMessageFilter() {
				if(MsgFilterAdded) {
					Application.RemoveMessageFilter(this);
					MsgFilterAdded = false;
				}
			}

			#region IMessageFilter Members
			/// <summary>
			/// A mouse press on any other window commits the pending text without consuming the
			/// message. Tab in this box clears editRow, acts as Right, and is consumed so focus
			/// stays put. Home jumps to the first writable column of the same row and is consumed,
			/// but with no active row the box keeps its normal Home behaviour.
			/// </summary>
			public bool PreFilterMessage(ref Message m) {
				if(m.Msg == WM_LBUTTONDOWN || m.Msg == WM_RBUTTONDOWN) {
					if(m.HWnd != Handle) {
						if(ActiveRow != null) {
							DoValidate();
						}
					}
				}

				if(m.Msg == WM_KEYDOWN && m.HWnd == Handle) {
					if(m.WParam.ToInt32() == (int) Keys.Tab) {
						editRow = false;
						OnKeyDown(new KeyEventArgs(Keys.Right));
						return true;
					}
				}

				if(m.Msg == WM_KEYDOWN && m.HWnd == Handle) {
					if(m.WParam.ToInt32() == (int) Keys.Home) {
                        if (null == columns || null == activeRow)
                            return false;

                        for (int i = 0; i < columns.Count; i++) {
                            Column column = columns[i];
                            if (!column.ReadOnly) {
                                ActiveRow = column.Rows[activeRow.Index];
                                break;
                            }
                        }
                        return true;
					}
				}

				return false;
			}
			#endregion

			#region SelectionList
			/// <summary>
			/// When open, the list closes and focus returns to the box. When closed, the drop-down
			/// event is raised and the list pops up directly below the box at the box's width.
			/// </summary>
			internal void ToggleSelectList() {
				if (selectListBox.Visible) {
					selectListBox.Hide();
                    Focus();
				} else {
					columns.Grid.OnSelectionListDropDown(new GridEventArgs(ActiveRow));
					Point location
						= new Point(Location.X, Location.Y + Height);
					selectListBox.PopUpSelectionList(activeRow.Column.SelectionList, location, Size.Width);
					selectListBox.Select();
				}
			}

			/// <summary>
			/// Closing commits the checked values through DoValidate before raising
			/// OnSelectionListUp. Opening passes the row's current Values, cast to ArrayList, so
			/// the list can pre-check them.
			/// </summary>
			internal void ToggleCheckedSelectList() {
				if (selectCheckedListBox.Visible) {
					DoValidate();
					columns.Grid.OnSelectionListUp(new GridEventArgs(activeRow));
					selectCheckedListBox.Hide();
                    Focus();
				} else {
					columns.Grid.OnSelectionListDropDown(new GridEventArgs(activeRow));
					Point location
						= new Point(Location.X, Location.Y + Height);
					selectCheckedListBox.PopUpSelectionList(activeRow.Column.SelectionList, (ArrayList)activeRow.Values, location, Size.Width);
					selectCheckedListBox.Select();
				}
			}

			/// <summary>
			/// Called by SelectListBox on Enter or mouse release. The value goes through Row.Value
			/// conversion, and the text shows the selection, or stays empty for null.
			/// </summary>
			void SelectListHandler(object selection) {
                activeRow.Value = selection;
                if (selection != null) {
                    Text = selection.ToString();
                } else {
                    Text = "";
                }
                columns.Grid.OnSelectionListSelect(new GridEventArgs(activeRow));
                Focus();
			}

			/// <summary>
			/// Expects an ArrayList, validates it, and rebuilds the text with the same "; "
			/// separators that Row.ToString uses; for example, a and b give "a; b; ".
			/// </summary>
			void SelectCheckedListHandler(object selection) {
				activeRow.Values = selection;
				DoValidate();
				string text = "";
				if (activeRow.Values != null) {
					foreach (object item in (ArrayList)activeRow.Values) {
						if (item != null) {
							text = text + item.ToString() + "; ";
						}
					}
				}
				Text = text;
				columns.Grid.OnSelectionListSelect(new GridEventArgs(activeRow));
				Focus();
			}

			#endregion

		}
	}
}
