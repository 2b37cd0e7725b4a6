/*
 * Holds one cell's data: a single value, or a list of values for checked-list columns, plus a text
 * colour. Assigned values are converted to the owning column's DataType. The previous value is
 * kept so a cancelled validation can restore it, and every change marks the row unvalidated and
 * repaints its cell through the grid pane. Index, Column and rectangle all come from the
 * RowCollection that attaches the row.
 */
using System;
using System.Collections;
using System.Drawing;

namespace NorroRio {
	/// <summary>
	/// Grid row
	/// </summary>
	[Serializable]
	public class Row {
		private RowCollection rowCollection;
		private object currentValue;
		private ArrayList currentValues;
		private bool currentValueValidated;
		private Object oldValue;
		private Color color;

		/// <summary>
		/// Before a row is attached there is no column, so the value is stored unconverted. Only
		/// the parameterless constructor sets the colour to black; Row(object) leaves it at the
		/// default Color.
		/// </summary>
		public Row(object val) {
			Value = val;
		}

		public Row() : this(null) {
			color=Color.FromKnownColor(KnownColor.Black);
		}

		public Row(object val, Color color) : this(val) {
			this.color=color;
		}

		/// <summary>
		/// Gets or sets the value of this row.
		/// </summary>
		public object Value {
			get {
				return currentValue;
			}

			set {
				// Null over null, or an equal converted value, is ignored, so neither one resets
				// validation. A failed conversion throws before anything is changed, which
				// DoValidate catches as a FormatException.
				if (null == value && null == currentValue) {
					return;
				}
                object newVal;
                if( null != this.Column ) {
				    if( null != value ) {
					    newVal = System.Convert.ChangeType(value, this.Column.DataType);
				    } else {
					    newVal = null;
				    }
				} else {
                    newVal = value;
				}
                if( null != newVal && newVal.Equals(currentValue) ) {
					return;
				}
				oldValue = currentValue;
				currentValue = newVal;
				currentValueValidated = false;
				if (null != Column) {
                    Column.Grid.gridPane.Invalidate(GetRectangle());
				}
			}
		}

		/// <summary>
		/// Gets or sets the values of this row when using the column.ColumnType CheckedListBox or Searchbox
		/// </summary>
		public object Values {
			get {
				return currentValues;
			}

			set {
				if (null == value && null == currentValues) {
					return;
				}
				// Each item is converted like Value, and the list is rebuilt even when it is
				// empty. After the loop, currentValue holds the last converted item.
				currentValues = new ArrayList();
                if( null != value ) {
					Object newVal;
					foreach(object item in (ArrayList)value) {
						if( null != this.Column ) {
							if( null != item ) {
								newVal = System.Convert.ChangeType(item, this.Column.DataType);
							} else {
								newVal = null;
							}
						} else {
							newVal = item;
						}
						oldValue = currentValue;
						currentValue = newVal;
						currentValueValidated = false;
						currentValues.Add(newVal);
					}
				}
				currentValueValidated = false;
                if (null != Column) {
                    Column.Grid.gridPane.Invalidate(GetRectangle());
                }
			}
		}

        internal bool IsValidated {
            get {
                return currentValueValidated;
            }

            set {
                currentValueValidated = value;
            }
        }

		internal bool Validate() {
            // When the row is already validated, it returns true without raising the event. When a
            // handler cancels, the old value is restored and the row stays unvalidated, so the
            // next call asks again.
            if (!currentValueValidated) {
                ValidateEditEventArgs e = new ValidateEditEventArgs(this);
                rowCollection.Column.Grid.OnValidateEdit(e);
                if (e.Cancel) {
                    currentValue = oldValue;
                    return false;
                } else {
                    currentValueValidated = true;
                }
            }
            return true;
		}

		/// <summary>
		/// Gets or sets the color of this row.
		/// </summary>
		public Color Color {
			get {
				return color;
			}

			set {
				color = value;
			}
		}

		/// <summary>
		/// Gets the row index.
		/// </summary>
		public int Index {
			get {
				return rowCollection.IndexOf(this);
			}
		}

		/// <summary>
		/// Checks if the row is last in its parent collection's row sequence.
		/// </summary>
		/// <returns></returns>
		public bool IsLastRow() {
			return rowCollection.IndexOf(this) == rowCollection.Count - 1;
		}

		/// <summary>
		/// Gets the Column.
		/// </summary>
		public Column Column {
			get {
                if (null == rowCollection)
                    return null;
                return rowCollection.Column;
			}
		}

        internal RowCollection RowCollection {
            set {
                rowCollection = value;
            }
        }

		public Rectangle GetRectangle() {
            // For example, index 3 with 15-pixel rows gives a rectangle from y 45 to 60, at the
            // column's left edge and width.
            int left = rowCollection.Column.GetLeft();
            int top = Index * rowCollection.Column.Grid.RowHeight;
            return new Rectangle(left, top, rowCollection.Column.Width, rowCollection.Column.Grid.RowHeight);
		}

		/// <summary>
		/// Returns string representation of this row.
		/// </summary>
		/// <returns>String representation of this row.</returns>
		public override string ToString() {
			// A multi-value row takes precedence over Value and lists its non-null items, each
			// followed by "; ".
			string str;
			if(currentValues != null) {
				str = "";
				foreach(object item in currentValues) {
					if( null != item ) {
						str = str + item.ToString() + "; ";
					}
				}
				return str;
			} else if(currentValue != null) {
				return currentValue.ToString();
			} else {
				return "";
			}
		}
	}
}
