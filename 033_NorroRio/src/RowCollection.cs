using System;
using System.Collections;
using System.ComponentModel;

namespace NorroRio {
	/// <summary>
	/// Specialized collection used for storing rows.
	/// </summary>
	[Serializable]
	public class RowCollection : CollectionBase, System.ComponentModel.ITypedList {
		internal readonly Column Column;

		internal void SetRowCount(int count) {
			SetRowCount(count, false);
		}

		/// <summary>
		/// Growing appends empty rows. With preserveExceeding set, extra rows are kept instead of
		/// trimmed from the end.
		/// </summary>
		internal void SetRowCount(int count, bool preserveExceeding) {
            if (count == Count)
                return;

            if (count > Count) {
                while (Count < count) {
                    Add(new Row());
                }
            } else if (count < Count) {
                if (!preserveExceeding) {
                    while (Count > count) {
                        Remove(this[Count - 1]);
                    }
                }
            }
		}

		protected override void OnInsertComplete(int index, object value) {
			// Every insert or remove raises the column's size-changed event, which resizes the
			// pane.
			Column.RaiseSizeChangedEvent();
		}

		protected override void OnRemoveComplete(int index, object value) {
			Column.RaiseSizeChangedEvent();
		}

		/// <summary>
		/// Initializes a new instance of the RowCollection class with the specified column and a default initial capacity.
		/// </summary>
		/// <param name="column">Column containing this row collection.</param>
		public RowCollection(Column column) {
			this.Column = column;
		}

		/// <summary>
		/// Initializes a new instance of the RowCollection class with the specified column and with the specified rows.
		/// </summary>
		/// <param name="column">Column containing this row collection.</param>
		/// <param name="value">Contents of this row collection.</param>
		public RowCollection(Column column, RowCollection value) {
			this.Column = column;
			this.AddRange(value);
		}


		/// <summary>
		/// Initializes a new instance of the RowCollection class with the specified column and with the specified rows.
		/// </summary>
		/// <param name="column">Column containing this row collection.</param>
		/// <param name="value">Contents of the rows.</param>
		public RowCollection(Column column, Row[] value) {
			this.Column = column;
			this.AddRange(value);
		}

		/// <summary>
		/// Gets or sets the element at the specified index.
		/// </summary>
		public Row this[int index] {
			get {
				return (Row)this.List[index];
			}

			set {
				this.List[index] = value;
			}
		}

		/// <summary>
		/// Gets the row based on its Y coordinate in pixels.
		/// </summary>
		/// <param name="y">The Y coordinate in pixels.</param>
		/// <returns>The row with the specified Y coordinate.</returns>
		public Row RowByY(int y) {
			// Integer division maps a pixel to a row. For example, y = 47 with height 15 gives row
			// 3.
			int index = y / Column.Grid.RowHeight;
			if (index < Count) {
				return this [index];
			} else {
				return null;
			}
		}

		

		/// <summary>
		/// Adds a row with the specified value to the RowCollection.
		/// </summary>
		/// <param name="value"></param>
		/// <returns></returns>
		public int Add(Row value) {
			return List.Add(value);
		}

		/// <summary>
		/// Copies the elements of the specified row array to the end of the RowCollection.
		/// </summary>
		/// <param name="value"></param>
		public void AddRange(Row[] value) {
			for (int i = 0; i < value.Length; i++) {
				Add(value[i]);
			}
		}

		/// <summary>
		/// Adds the contents of another RowCollection to the end of the collection.
		/// </summary>
		/// <param name="value">A RowCollection containing the objects to add to the collection.</param>
		public void AddRange(RowCollection value) {
			for (int i = 0; i < value.Count; i++)
				this.Add(value[i]);
		}

		/// <summary>
		/// Gets a value indicating whether the RowCollection contains the specified row.
		/// </summary>
		/// <param name="value"></param>
		/// <returns></returns>
		public bool Contains(Row value) {
			return List.Contains(value);
		}

		/// <summary>
		/// Copies the RowCollection values to a one-dimensional Array instance at the specified index.
		/// </summary>
		/// <param name="array"></param>
		/// <param name="index"></param>
		public void CopyTo(Row[] array, int index) {
			List.CopyTo(array, index);
		}

		/// <summary>
		/// Returns the index of a row in the RowCollection.
		/// </summary>
		/// <param name="value"></param>
		/// <returns></returns>
		public int IndexOf(Row value) {
			return List.IndexOf(value);
		}

		/// <summary>
		/// Inserts a row into the RowCollection at the specified index.
		/// </summary>
		/// <param name="index"></param>
		/// <param name="value"></param>
		public void Insert(int index, Row value) {
			List.Insert(index, value);
		}

        public RowEnumerator GetEnumerator() {
			return new RowEnumerator(this);
		}

		/// <summary>
		/// Removes a specific row from the RowCollection.
		/// </summary>
		/// <param name="value"></param>
		public void Remove(Row value) {
			List.Remove(value);
		}

		protected override void OnSet(int index, object oldValue, object newValue) {
			Row row = (Row)newValue;
			row.RowCollection = this;
		}

		/// <summary>
		/// Inserting is what attaches a row to this collection. Rows placed through this indexer's
		/// setter are attached in OnSet.
		/// </summary>
		protected override void OnInsert(int index, object value) {
			Row row = (Row)value;
			row.RowCollection = this;
		}

		protected override void OnClear() {
		}

		protected override void OnRemove(int index, object value) {
		}

		protected override void OnValidate(object value) {
		}

		System.ComponentModel.PropertyDescriptorCollection System.ComponentModel.ITypedList.GetItemProperties(System.ComponentModel.PropertyDescriptor[] Properties) {
			return System.ComponentModel.TypeDescriptor.GetProperties(typeof(Row));
		}

		string System.ComponentModel.ITypedList.GetListName(System.ComponentModel.PropertyDescriptor[] Properties) {
			return "Row";
		}

		/// <summary>
			/// Enumerates the RowCollection instance.
			/// </summary>
		public class RowEnumerator : System.Collections.IEnumerator {
            private System.Collections.IEnumerator baseEnumerator;
            private System.Collections.IEnumerable temp;
			public RowEnumerator(RowCollection mappings) {
				this.temp = mappings;
                this.baseEnumerator = temp.GetEnumerator();
			}

			/// <summary>
			/// Gets the current element in the collection.
			/// </summary>
			public Row Current {
				get {
					return (Row) this.baseEnumerator.Current;
				}
			}

			object System.Collections.IEnumerator.Current {
				get {
					return this.baseEnumerator.Current;
				}
			}

			/// <summary>
			/// Advances the enumerator to the next element in the collection.
			/// </summary>
			/// <returns></returns>
			public bool MoveNext() {
				return this.baseEnumerator.MoveNext();
			}

			bool System.Collections.IEnumerator.MoveNext() {
				return this.baseEnumerator.MoveNext();
			}

			/// <summary>
			/// Sets the enumerator to its initial position, which is before the first element in the collection.
			/// </summary>
			public void Reset() {
				this.baseEnumerator.Reset();
			}

			void System.Collections.IEnumerator.Reset() {
				this.baseEnumerator.Reset();
			}
		}
	}
}
