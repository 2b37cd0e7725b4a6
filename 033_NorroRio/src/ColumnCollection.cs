/*
 * Keeps the grid's ordered columns and gives each inserted or replaced column a back-reference to
 * this collection. Each such column is also brought to the row count last set on the collection.
 * Insertions, removals, replacements and row-count changes end in RaiseSizeChangedEvent, which the
 * grid and caption bar subscribe to so they can repaint. The caption bar reads the Updating flag
 * to skip painting during batched changes. ColumnEnumerator lets foreach yield typed Column items,
 * and ITypedList exposes Column's properties to data binding.
 */
using System;
using System.Collections;
using System.ComponentModel;

namespace NorroRio {
	[Serializable()]
	public class ColumnCollection : System.Collections.CollectionBase, System.ComponentModel.ITypedList {

		internal readonly GridControl Grid;
		private bool updating;
		/// <summary>
		/// Row count last passed to the CurrentRowCount setter. It is zero until then and is
		/// applied to every column added later.
		/// </summary>
		private int lastSetRowCount;

		public int GetMaxRowCountForAllColumns() {
			int maxRowCount = 0;
			foreach (Column c in this) {
				if (c.Rows.Count > maxRowCount) {
					maxRowCount = c.Rows.Count;
				}
			}
			return maxRowCount;
		}

		public Column this[int index] {
			get {return ((Column)(List[index]));}
			set {List[index] = value;}
		}

		internal ColumnCollection(GridControl grid) {
			this.Grid = grid;
		}

		internal ColumnCollection(GridControl grid, ColumnCollection value) {
			this.Grid = grid;
			AddRange(value);
		}

		internal ColumnCollection(GridControl grid, Column[] value) {
			this.Grid = grid;
			AddRange(value);
		}

		internal event EventHandler SizeChangedEvent;

		/// <summary>
		/// Finds the column whose span contains x by keeping a running total. With widths 40 and
		/// 60, x 39 maps to the first column, 40 to the second, and 100 or more to null.
		/// </summary>
		public Column ColumnByX(int x) {
			int xpos = 0;
			foreach (Column c in this) {
				xpos += c.Width;
				if (x < xpos) {
					return c;
				}
			}
			return null;
		}

		internal bool Updating {
			get {
				return updating;
			}
			set {
				updating = value;
			}
		}

		internal int CurrentRowCount {
			get {
				int rowCount = 0;
				foreach (Column c in this) {
					if (c.Rows.Count > rowCount) {
						rowCount = c.Rows.Count;
					}
				}
				return rowCount;
			}
			// Compares against the largest column's row count. Columns with 3 and 5 rows given a
			// value of 5 therefore change nothing.
			set {
				int rowCount = CurrentRowCount;
				if (rowCount != value) {
					this.lastSetRowCount = value;
					foreach (Column c in this) {
						c.Rows.SetRowCount(value, false);
					}
					this.RaiseSizeChangedEvent();
				}
			}
		}

		public int TotalWidth {
			get {
				return CalcTotalWidth();
			}
		}

		internal int CalcTotalWidth() {
			int width = 0;
			foreach (Column c in this) {
				width = width + c.Width;
			}
			return width;
		}

		internal void RaiseSizeChangedEvent() {
			SizeChangedEvent(this, EventArgs.Empty);
		}

		/// <summary>
		/// A new column is sized to lastSetRowCount before listeners are told the layout changed.
		/// </summary>
		protected override void OnInsertComplete(int index, Object value) {
			((Column)(value)).Rows.SetRowCount(lastSetRowCount, true);
			RaiseSizeChangedEvent();
		}

		protected override void OnRemoveComplete(int index, Object value) {
			RaiseSizeChangedEvent();
		}

		/// <summary>
		/// Null is rejected with NotSupportedException before it reaches the list.
		/// </summary>
		public int Add(Column value) {
			if (value == null) {
				throw new System.NotSupportedException("Null not allowed as Column.");
			}
			return(List.Add(value));
		}

		public void AddRange(Column[] value) {
			for (int i = 0; (i < value.Length); i = (i + 1)) {
				Add(value[i]);
			}
		}

		/// <summary>
		/// Each column copied in is re-pointed at this collection by OnInsert.
		/// </summary>
		public void AddRange(ColumnCollection value) {
			for (int i = 0; (i < value.Count); i = (i + 1)) {
				Add(value[i]);
			}
		}

		public bool Contains(Column value) {
			return(List.Contains(value));
		}

		public void CopyTo(Column[] array, int index) {
			List.CopyTo(array, index);
		}

		public int IndexOf(Column value) {
			return(List.IndexOf(value));
		}

		public void Insert(int index, Column value) {
			List.Insert(index, value);
		}

		public ColumnEnumerator GetEnumerator() {
			return new ColumnEnumerator(this);
		}

		public void Remove(Column value) {
			List.Remove(value);
		}

		/// <summary>
		/// The back-reference is set before the item lands in the list, so the completion handlers
		/// can already reach this collection through it.
		/// </summary>
		protected override void OnSet(int index, Object oldValue, Object newValue) {
			((Column)(newValue)).ColumnCollection = this;
		}

		protected override void OnSetComplete(int index, Object oldValue, Object newValue) {
			((Column)(newValue)).Rows.SetRowCount(lastSetRowCount, true);
			RaiseSizeChangedEvent();
		}

		protected override void OnInsert(int index, Object value) {
			((Column)(value)).ColumnCollection = this;
		}

		protected override void OnClear() {
		}

		protected override void OnRemove(int index, Object value) {
		}

		protected override void OnValidate(Object value) {
		}

		/// <summary>
		/// Binding and designers see a Column's public properties as the list's fields, under the
		/// list name Column.
		/// </summary>
		PropertyDescriptorCollection ITypedList.GetItemProperties(PropertyDescriptor[] Properties) {
			return TypeDescriptor.GetProperties(typeof(Column));
		}

		string ITypedList.GetListName(PropertyDescriptor[] Properties) {
			return "Column";
		}


		/// <summary>
		/// Typed wrapper over the collection's own enumerator, so foreach yields Column without a
		/// cast.
		/// </summary>
		public class ColumnEnumerator :System.Collections.IEnumerator {
			private System.Collections.IEnumerator baseEnumerator;
			private System.Collections.IEnumerable temp;

			public ColumnEnumerator(ColumnCollection mappings) {
				temp = mappings;
				baseEnumerator = temp.GetEnumerator();
			}
			public Column Current {
				get {return((Column)(baseEnumerator.Current));}
			}

			object System.Collections.IEnumerator.Current {
				get {return(baseEnumerator.Current);}
			}

			public bool MoveNext() {
				return baseEnumerator.MoveNext();
			}

			bool System.Collections.IEnumerator.MoveNext() {
				return baseEnumerator.MoveNext();
			}

			public void Reset() {
				baseEnumerator.Reset();
			}

			void System.Collections.IEnumerator.Reset() {
				baseEnumerator.Reset();
			}
		} //class ColumnEnumerator

	}//class  ColumnCollection
}
