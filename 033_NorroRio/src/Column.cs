/*
 * Holds one column's display settings and its own RowCollection of cells. A column learns its
 * owning ColumnCollection when it is inserted there. Only after that do Width and ReadOnly changes
 * raise the collection's size-changed event, and Index, Grid and GetLeft all work through that
 * collection.
 */
using System;
using System.Collections;
using System.Drawing;

namespace NorroRio {
	[Serializable()]
	public class Column {

		private ColumnCollection columnCollection;
		private Color backColor = Color.FromKnownColor(KnownColor.Window);
		private string caption;
		private int width = 32;
		private int minWidth = 12;
		private Type dataType;
		private bool readOnly;
		private bool selectionListOnly;
		private bool checkedSelectionListOnly;
		protected IList list;
		protected RowCollection rows;

		public Column(String caption, int width, Type type) : this(caption, width) {
			this.dataType = type;
		}

		/// <summary>
		/// Chains to the parameterless constructor first, so rows and the default width of 32 exist
		/// before Width is applied. No event fires here, because no collection is attached yet.
		/// </summary>
		public Column(String caption, int width) : this() {
			Caption = caption;
			Width = width;
		}

		public Column() {
			this.width = 32;
			rows = new RowCollection(this);
			DataType = typeof(object);
		}


		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
		public RowCollection Rows {
			get {
				return rows;
			}
			set {
				rows = value;
			}
		}

		internal ColumnCollection ColumnCollection {
			set {
				columnCollection = value;
			}
		}

		internal GridControl Grid {
			get {
				return(columnCollection.Grid);
			}
		}


		public int Index {
			get {
				return(columnCollection.IndexOf(this));
			}
		}

		public string Caption {
			get {
				return caption;
			}
			set {
				caption = value;
			}
		}

		public Color BackColor {
			get {
				return backColor;
			}
			set {
				backColor = value;
			}
		}

		public Type DataType {
			get {
				return dataType;
			}
			set {
				dataType = value;
			}
		}

		public int Width {
			get {
				return width;
			}
			set {
				// Values below MinWidth are clamped: with MinWidth 12, setting 5 stores 12.
				if (value < this.minWidth) {
					this.width = this.minWidth;
				}else {
					this.width = value;
				}
				if (columnCollection != null) {
					columnCollection.RaiseSizeChangedEvent();
				}
			}
		}

		public int MinWidth {
			get {
				return minWidth;
			}
			set {
				minWidth = value;
				// MinWidth never drops below 12. A narrower current width is widened directly,
				// without raising the size-changed event.
				if (minWidth < 12) {
					minWidth = 12;
				}
				if (width < minWidth) {
					width = minWidth;
				}
			}
		}

		public bool ReadOnly {
			get {
				return readOnly;
			}
			set {
				readOnly = value;
				if (columnCollection != null) {
					columnCollection.RaiseSizeChangedEvent();
				}
				// Only a background that is still the default Window color is switched to Control.
				// Clearing ReadOnly later does not restore it.
				if (value && backColor == Color.FromKnownColor(KnownColor.Window)) {
					backColor = Color.FromKnownColor(KnownColor.Control);
				}
			}
		}

		public bool IndicateTruncatedContent {
			get;set;
		}

		public bool SelectionListOnly {
			get {
				return selectionListOnly;
			}
			set {
				selectionListOnly = value;
				// The two selection-list modes are mutually exclusive: turning one on clears the
				// other, while turning one off leaves the other alone.
				if (selectionListOnly) {
					checkedSelectionListOnly = false;
				}
			}
		}

		public bool CheckedSelectionListOnly {
			get {
				return checkedSelectionListOnly;
			}
			set {
				checkedSelectionListOnly = value;
				if (checkedSelectionListOnly) {
					selectionListOnly = false;
				}
			}
		}

		public IList SelectionList {
			get {
				return list;
			}
			set {
				list = value;
			}
		}

		internal void RaiseSizeChangedEvent() {
			columnCollection.RaiseSizeChangedEvent();
		}

		/// <summary>
		/// Sums the widths of the columns before this one in the collection. Widths 40, 60 and 30
		/// give the third column a left of 100.
		/// </summary>
		internal int GetLeft() {
			int left = 0;
			foreach (Column c in columnCollection) {
				if (c == this) {
					break;
				}
				left += c.Width;
			}
			return left;
		}

	}//class Column
}
