/*
 * Builds the grid from a caption bar, a cell pane and two hidden selection list boxes, all hosted
 * in one auto-scrolling panel. It forwards row, cell and selection-list notifications from
 * internal code to public events. The column collection created here is shared by the caption bar
 * and the pane. Its size-changed event repaints the pane, and the caption bar repaints itself. A
 * 1-pixel dock padding leaves room around the panel for the border drawn in OnPaint, and
 * BeginUpdate/EndUpdate bracket batched changes by toggling the collection's Updating flag.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;

namespace NorroRio {
	public class GridControl : UserControl {

		private ColumnCollection columns;
		internal Panel scrollPanel;
		internal CaptionBar captionBar;
		internal GridPane gridPane;
		private SelectListBox selectListBox;
		private SelectCheckedListBox selectCheckedListBox;
		private BorderStyle borderStyle = BorderStyle.None;

		public event ValidateEditEventDelegate ValidateEditEvent;
		public event SelectionListDropDownEventDelegate SelectionListDropDownEvent;
		public event SelectionListSelectEventDelegate SelectionListSelectEvent;
		public event ChangeCellEventDelegate BeforeChangeCellEvent;
		public event ChangeRowEventDelegate BeforeChangeRowEvent;
		public event BeforeAddNewRowEventDelegate BeforeAddNewRowEvent;
		public event AfterAddNewRowEventDelegate AfterAddNewRowEvent;
		public event SelectionListUpEventDelegate SelectionListUpEvent;
		public event LongTextDoubleClickedEventDelegate LongTextDoubleClickedEvent;

		public GridControl(){
			this.SetStyle(ControlStyles.Selectable, true);
			this.SetStyle(ControlStyles.ResizeRedraw, true);
			this.SetStyle(ControlStyles.DoubleBuffer, true);
			this.SetStyle(ControlStyles.UserPaint, true);
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			UpdateStyles();

			AutoScroll = false;

			// Layout is suspended while the children are created and added, then resumed without
			// an immediate layout pass.
			SuspendLayout();

			columns = new ColumnCollection(this);
			scrollPanel = new Panel();
			scrollPanel.Dock = DockStyle.Top;
			scrollPanel.AutoScroll = true;
			scrollPanel.BackColor = SystemColors.AppWorkspace;

			selectListBox = new SelectListBox(scrollPanel);
			selectListBox.Visible = false;

			selectCheckedListBox = new SelectCheckedListBox(scrollPanel);
			selectCheckedListBox.Visible = false;

			gridPane = new GridPane(columns, selectListBox, selectCheckedListBox, scrollPanel);
			gridPane.BackColor = SystemColors.Window;
			gridPane.CaptionAlign = HorizontalAlignment.Center;
			gridPane.Location = new System.Drawing.Point(0, 0);

			captionBar = new CaptionBar(columns);
			captionBar.Dock = DockStyle.Top;
			captionBar.BackColor = SystemColors.Control;
			// The caption bar starts one pixel taller than a grid row.
			captionBar.Height = gridPane.RowHeight + 1;

			columns.SizeChangedEvent+=new EventHandler(columns_SizeChanged);

			scrollPanel.Controls.Add(captionBar);
			scrollPanel.Controls.Add(selectListBox);
			scrollPanel.Controls.Add(selectCheckedListBox);
			scrollPanel.Controls.Add(gridPane);

			Controls.Add(scrollPanel);

			Name = "NorroRio";
			DockPadding.All = 1;
			ResumeLayout(false);

		}//Grid

		protected override void OnSizeChanged(EventArgs e) {
			base.OnSizeChanged (e);
			DoReSize();
		}

		/// <summary>
		/// Fits the panel inside the 1-pixel padding: a 300 by 200 control with the panel at Y 1
		/// gives 298 by 198.
		/// </summary>
		private void DoReSize() {
			if (scrollPanel != null) {
				scrollPanel.Size = new Size(Size.Width - 2, Size.Height - scrollPanel.Location.Y - 1);
			}
		}

		private void columns_SizeChanged(object sender, EventArgs e) {
			gridPane.Invalidate();
		}

		[Browsable(true)]
		public BorderStyle BorderStyle {
			get {
				return borderStyle;
			}
			// Only the stored style changes here; the border is drawn on the next paint.
			set {
				this.borderStyle = value;
				Invalidate();
			}
		}

		[Browsable(true)]
		public Color WorkSpaceColor {
			get {
				return scrollPanel.BackColor;
			}
			set {
				scrollPanel.BackColor = value;
			}
		}

		[Browsable(true)]
		public int CurrentRowCount {
			get {
				return(columns.CurrentRowCount);
			}
			set {
				columns.CurrentRowCount = value;
			}
		}

		[Browsable(true)]
		public int RowHeight {
			get {
				return gridPane.RowHeight;
			}
		}

		[Browsable(true)]
		public int CaptionHeight {
			get {
				return captionBar.Height;
			}
			// A new caption height is pushed to both list boxes' header offsets, the pane is moved
			// to sit just below the caption bar, and the panel is resized.
			set {
				if (captionBar.Height != value) {
					captionBar.Height = value;
					selectListBox.HeaderOffset = value;
					selectCheckedListBox.headerOffset = value;
					gridPane.Location = new System.Drawing.Point(0, captionBar.Height);
					DoReSize();
				}
			}
		}

		[Browsable(true)]
		public Boolean EditingEnabled {get;set;}


		public Color CaptionBackColor {
			get {
				return captionBar.BackColor;
			}
			// The control's own BackColor is set too, and it shows in the 1-pixel margin around
			// the panel.
			set {
				captionBar.BackColor = value;
				captionBar.Invalidate();
				BackColor = value;
				Invalidate();
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
		[Browsable(true)]
		public ColumnCollection Columns {
			get {
				return(columns);
			}
		}

		/// <summary>
		/// Hidden from the designer and redeclared as protected with only a getter, because the
		/// resize math assumes the 1-pixel padding set in the constructor.
		/// </summary>
		[Browsable(false)]
		protected new DockPaddingEdges DockPadding
		{
			get{return(base.DockPadding);}
		}

		/// <summary>
		/// While Updating is true the caption bar skips painting. EndUpdate clears the flag and
		/// invalidates both the bar and the pane.
		/// </summary>
		public void BeginUpdate() {
			columns.Updating = true;
		}

		public void EndUpdate() {
			columns.Updating = false;
			ForceRepaint();
		}

		public void ClearData() {
			ClearData(0);
		}

		public void CancelEdit() {
			gridPane.CancelEdit();
		}

		/// <summary>
		/// Saves and restores Updating instead of clearing it, so a call made inside
		/// BeginUpdate/EndUpdate stays batched. Each cell value is nulled, the active row is
		/// dropped and the row count is set; ClearData() uses 0.
		/// </summary>
		public void ClearData(int newRowCount) {
			bool updatingBackup;
			updatingBackup = this.columns.Updating;
			this.columns.Updating = true;
			foreach (Column c in columns) {
				foreach (Row r in c.Rows) {
					r.Value = null;
				}
			}
			gridPane.ActiveRow = null;
			// This raises the size-changed event only if the count actually changes.
			columns.CurrentRowCount = newRowCount;
			this.columns.Updating = updatingBackup;
		}

		/// <summary>
		/// Each On... raiser invokes its public event only when a handler is attached.
		/// </summary>
		internal void OnValidateEdit(ValidateEditEventArgs e) {
			if (ValidateEditEvent != null) {
				ValidateEditEvent(this, e);
			}
		}

		internal void OnSelectionListDropDown(GridEventArgs gea) {
			if (SelectionListDropDownEvent != null) {
				SelectionListDropDownEvent(this, gea);
			}
		}

		internal void OnSelectionListUp(GridEventArgs gea) {
			if (SelectionListUpEvent != null) {
				SelectionListUpEvent(this, gea);
			}
		}

		internal void OnSelectionListSelect(GridEventArgs gea) {
			if (SelectionListSelectEvent != null) {
				SelectionListSelectEvent(this, gea);
			}
		}

		internal void OnBeforeChangeCellEvent(GridEventArgs gea) {
			if (BeforeChangeCellEvent != null) {
				BeforeChangeCellEvent(this, gea);
			}
		}

		internal void OnBeforeChangeRowEvent(GridEventArgs gea) {
			if (BeforeChangeRowEvent != null) {
				BeforeChangeRowEvent(this, gea);
			}
		}

		/// <summary>
		/// AddNewRowEventArgs.Cancel starts true, so this returns false unless a handler sets
		/// Cancel to false.
		/// </summary>
		internal bool OnBeforeAddNewRow(AddNewRowEventArgs banrea) {
			if (BeforeAddNewRowEvent != null) {
				BeforeAddNewRowEvent(this, banrea);
			}
			return !banrea.Cancel;
		}

		internal void OnAfterAddNewRowEvent(GridEventArgs gea) {
			if (AfterAddNewRowEvent != null) {
				AfterAddNewRowEvent(this, gea);
			}
		}

		internal void OnLongTextDoubleClickedEvent(GridEventArgs gea) {
			if (LongTextDoubleClickedEvent != null) {
				LongTextDoubleClickedEvent(this, gea);
			}
		}

		private void ForceRepaint() {
			captionBar.Invalidate();
			gridPane.Invalidate();
		}

		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			PaintBorder(e.Graphics);
		}

		protected override void OnGotFocus(EventArgs e) {
			base.OnGotFocus (e);
			//if user clicks on the caption bar or any other empty area in the grid the gridPane takes the focus.
			gridPane.Focus();
		}


		private void PaintBorder(Graphics g) {
			// FixedSingle draws a dark rectangle, and Fixed3D adds light lines over its bottom and
			// right edges. Subtracting 1 from width and height keeps those lines inside the client
			// area.
			switch (borderStyle) {
				case BorderStyle.None:
					break;
				case BorderStyle.FixedSingle:
					using(Pen pen = new Pen(Color.FromKnownColor(KnownColor.ControlDarkDark), 1)) {
						g.DrawRectangle(pen, new Rectangle(0, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1));
					}
					break;
				case BorderStyle.Fixed3D:
					using(Pen pen = new Pen(Color.FromKnownColor(KnownColor.ControlDarkDark), 1)) {
						g.DrawRectangle(pen, new Rectangle(0, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1));
					}
					using(Pen pen = new Pen(Color.FromKnownColor(KnownColor.ControlLightLight), 1)) {
						g.DrawLine(pen, 0, ClientRectangle.Height - 1, ClientRectangle.Width - 1, ClientRectangle.Height - 1);
						g.DrawLine(pen, ClientRectangle.Width - 1, 0, ClientRectangle.Width - 1, ClientRectangle.Height - 1);
					}
					break;
				default:
					break;
			}
		}

		/// <summary>
		/// The child controls are disposed explicitly after the base disposal.
		/// </summary>
		protected override void Dispose(bool disposing) {
			base.Dispose (disposing);
			if (gridPane != null) {
				gridPane.Dispose();
			}
			if (selectListBox != null) {
				selectListBox.Dispose();
			}
			if (selectCheckedListBox != null) {
				selectCheckedListBox.Dispose();
			}
			if (captionBar != null) {
				captionBar.Dispose();
			}
			if (scrollPanel != null) {
				scrollPanel.Dispose();
			}
		}

	}
}
