' Shows audit trail entries in a grid, lets the user filter them by review state and date range,
' mark entries as reviewed, and print or design a report of the loaded rows through the List &
' Label engine held in LL. The constructor stores permissions and services, loads the report
' descriptor with getATReport, and calls reloadGrid. reloadGrid counts rows, may set the date
' range and warn above 50000 rows, copies the fetched rows into _rowList, and SortDataGrid binds
' that list to the grid. The fixed grid column indexes (0, 1, 4 to 21) are shared by sorting,
' column layout, the review toggle and printing, so they must stay in step.
Imports ValleRo
Imports ValleRo.AuditTrail
Imports ValleRo.BxData
Imports BrideLia
Imports TalbedexLang
Imports combit.ListLabel20

Partial Public Class frmAuditTrail

    ''' <summary>
    ''' Builds the form in view mode: Edit is enabled by permission, while Save, Cancel and Review
    ''' All stay off until Edit is pressed. A zero iSelectedID lets the user pick a date range; any
    ''' other value locks the date controls. The ID is passed to every count and fetch call, and the
    ''' report descriptor is loaded before the first grid load.
    ''' </summary>
    Public Sub New(ByVal auditTrailServices As IAuditTrailServices, _
                   ByVal bEditAllowed As Boolean, _
                   ByVal iSelectedID As Integer, _
                   ByVal bPrintATAllowed As Boolean, _
                   ByVal bReportDesignAllowed As Boolean, _
                   ByVal session As IDataConnection, _
                   ByVal appSettings As AppSettings)
        ' Runs designer initialisation and the translated captions and column names first, so
        ' every control and _columnNames entry exists before anything below touches them.
        Me.New()

        ' While this is True, DataBindingComplete draws a descending glyph on column 1 to match
        ' the starting sort; the first header click clears it.
        _gridTrailInitialSort = True

        ' Starting sort is grid column 1, which SortDataGrid orders by Code; with the descending
        ' direction below, the highest codes come first.
        _sortedBy = 1

        _sortDirection = ComponentModel.ListSortDirection.Descending


        ' reloadGrid reads _rowList.Count before it fetches anything, so the list must exist
        ' before the first load.
        _rowList = New List(Of AuditLogUtc)

        _EditAllowed = bEditAllowed
        _PrintATAllowed = bPrintATAllowed
        _bReportDesignAllowed = bReportDesignAllowed
        _iSelectedID = iSelectedID
        _session = session
        _appSettings = appSettings
        ' getATReport on the next step depends on this service, so it has to be created first.
        _reportLayoutServices = New BrideLia.ReportLayout(_session)
        'Set Print Report
        getATReport()


        ' With a nonzero ID the date pickers, Go button and row counter are disabled or hidden, so
        ' the range cannot be changed; the pickers' current values are still passed to every count
        ' and fetch.
        If iSelectedID = 0 Then
            lblDisplayRows.Enabled = True
            Label1.Enabled = True
            dtFromDate.Enabled = True
            dtToDate.Enabled = True
            butGo.Enabled = True
            lblRows.Visible = True
        Else
            lblDisplayRows.Enabled = False
            Label1.Enabled = False
            dtFromDate.Enabled = False
            dtToDate.Enabled = False
            butGo.Enabled = False
            lblRows.Visible = False
        End If

        toolBarEdit.Enabled = _EditAllowed
        toolBarPrint.Enabled = _PrintATAllowed
        mnuDesign.Enabled = _bReportDesignAllowed
        ' Assigned before reloadGrid, which returns without loading anything while this service is
        ' Nothing.
        _auditTrailServices = auditTrailServices


        ' reloadGrid throws NotSupportedException unless one of the three display items is
        ' checked, so a mode must be chosen before the first load.
        Me.mnuDisplayNotReviewed.Checked = True
        ' Passing True makes reloadGrid call setToFrom, which sets the initial date range from the
        ' total row count.
        reloadGrid(True)
        Me.toolBarCancel.Enabled = False
        Me.toolBarSave.Enabled = False
        Me.toolBarReviewAll.Enabled = False
        Me.gridTrail.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Designer-facing constructor: builds the controls, points help at the application's help
    ''' file, and sets every caption through LangMan with the English text as fallback. It also
    ''' fills _columnNames, whose keys are looked up both for grid headers and for report title
    ''' fields, so a key must exist here or those lookups throw.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        HelpProvider1.HelpNamespace = Helpers.GenerateHelpFilePath(Application.StartupPath)

        Me.Text = LangMan.GetFormText("frmAuditTrail", "frmAuditTrailCaption", "Audit Trail")
        Me.toolBarNew.Text = LangMan.GetButtonText("tbutNew", "New")
        Me.toolBarDelete.Text = LangMan.GetButtonText("tbutDelete", "Delete")
        Me.toolBarPrint.Text = LangMan.GetButtonText("tbutPrint", "Print")
        Me.toolBarEdit.Text = LangMan.GetButtonText("tbutEdit", "Edit")
        Me.toolBarCancel.Text = LangMan.GetButtonText("tbutCancel", "Cancel")
        Me.toolBarSave.Text = LangMan.GetButtonText("tbutSave", "Save")
        Me.toolBarClose.Text = LangMan.GetButtonText("tbutClose", "Close")
        toolBarClose.ToolTipText = LangMan.GetToolTipText("tbutClose", "Close window")
        Me.toolbarHelp.Text = LangMan.GetButtonText("tbutHelp", "Help")
        Me.toolBarReviewAll.Text = LangMan.GetFormText("frmAuditTrail", "toolBarReviewAll", "Review All")
        Me.toolBarReviewAll.ToolTipText = LangMan.GetFormText("frmAuditTrail", "toolBarReviewAllToolTip", "Mark all as reviewed")
        Me.toolBarDisplay.Text = LangMan.GetFormText("frmAuditTrail", "toolBarDisplay", "Display")
        Me.mnuDisplayNotReviewed.Text = LangMan.GetFormText("frmAuditTrail", "mnuDisplayNotReviewed", "Not Reviewed")
        Me.mnuDisplayReviewed.Text = LangMan.GetFormText("frmAuditTrail", "mnuDisplayReviewed", "Reviewed")
        Me.mnuDisplayAll.Text = LangMan.GetFormText("frmAuditTrail", "mnuDisplayAll", "All")
        Me.butGo.Text = LangMan.GetFormText("frmAuditTrail", "butGo", "Go")
        Me.lblDisplayRows.Text = LangMan.GetFormText("frmAuditTrail", "DisplayATDateRange", "Display AT within date range")
        ' Starts equal to the Not Reviewed caption because that mode is checked by default; the
        ' display handlers keep it in sync, and it is printed as the Display variable.
        Me.lblDisplay.Text = Me.mnuDisplayNotReviewed.Text
        Me.mnuPrint.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentPrint", "&Print...")
        Me.mnuDesign.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentDesign", "&Design...")
        Me.mnuPrintPreview.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentPrintPreview", "&Print Preview...")

        ' Dictionary.Add throws on a duplicate key, so each key may appear once; the same keys are
        ' read in gridTrail_DataBindingComplete and LL_DefineFields.
        _columnNames.Add("AT", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn12", "AT  "))
        _columnNames.Add("Time", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn1", "Time"))
        _columnNames.Add("Object", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn2", "Object"))
        _columnNames.Add("Object Ref", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn3", "Object Ref"))
        _columnNames.Add("Value Before", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn5", "Value Before"))
        _columnNames.Add("Value After", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn4", "Value After"))
        _columnNames.Add("Field", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn6", "Field"))
        _columnNames.Add("Action", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn7", "Action"))
        _columnNames.Add("Description", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn8", "Description"))
        _columnNames.Add("User ID", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn9", "User ID"))
        _columnNames.Add("User Name", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn10", "User Name"))
        _columnNames.Add("User Title", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn11", "User Title"))
        _columnNames.Add("Reviewed By", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn13", "Reviewed By:"))
        _columnNames.Add("Reviewed", LangMan.GetFormText("frmAuditTrail", "DataGridBoolColumn1", "Reviewed"))
        _columnNames.Add("ELVILIX Version", LangMan.GetFormText("frmAuditTrail", "DataGridTextBoxColumn14", "ELVILIX Version"))

    End Sub

    ''' <summary>
    ''' Chooses the new sort direction and clears glyphs. Clicking the column already sorted
    ''' ascending flips it to descending; any other click sorts ascending and removes the old
    ''' column's glyph. Example: sorted by column 4 ascending, clicking 4 gives descending, then
    ''' clicking 4 again gives ascending.
    ''' </summary>
    Private Sub gridTrail_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridTrail.ColumnHeaderMouseClick
        Dim newColumn As DataGridViewColumn = gridTrail.Columns(e.ColumnIndex)
        ' _sortedBy holds the grid column index of the current sort, starting at 1.
        Dim oldColumn As DataGridViewColumn = gridTrail.Columns(_sortedBy)
        ' The starting glyph on column 1 was drawn by DataBindingComplete, not by a sort, so it is
        ' cleared once here on the first click.
        If _gridTrailInitialSort Then
            gridTrail.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.None
            _gridTrailInitialSort = False
        End If
        If (oldColumn.Index = newColumn.Index) AndAlso _sortDirection = ComponentModel.ListSortDirection.Ascending Then
            _sortDirection = ComponentModel.ListSortDirection.Descending
        Else
            _sortDirection = ComponentModel.ListSortDirection.Ascending
            oldColumn.HeaderCell.SortGlyphDirection = SortOrder.None

        End If
        ' SortDataGrid reads the direction from the _sortDirection field, so the field must be set
        ' before this call.
        SortDataGrid(e.ColumnIndex, _sortDirection)
    End Sub

    ''' <summary>
    ''' Reorders _rowList by the property behind the clicked column and rebinds it to the grid.
    ''' Column indexes with no case (the hidden 2, 3, 10, 12, 17, 18 and 20) leave the order
    ''' unchanged but still record _sortedBy and set the glyph. LINQ OrderBy is stable, so equal
    ''' keys keep their earlier order; sorting by Time and then by Object keeps entries of each
    ''' object in time order.
    ''' </summary>
    Private Sub SortDataGrid(ByVal columnIndex As Integer, ByVal sortDirection As ComponentModel.ListSortDirection)
        Dim column As DataGridViewColumn = gridTrail.Columns(columnIndex)
        ' Rebinding fires DataBindingComplete, which resets every column to its fixed width, so
        ' the user's widths are saved here and put back at the end.
        StoreCellWidths()
        ' The direction tested is the _sortDirection field; callers set it before calling.
        If _sortDirection = ComponentModel.ListSortDirection.Ascending Then
            _sortedBy = columnIndex

            ' Each case maps a grid column index to the AuditLogUtc property shown in that column,
            ' for example 13 to ValueAfter and 14 to ValueBefore.
            Select Case columnIndex
                Case 0
                    If _appSettings.GeneralSettings.ShowUTCOffset Then
                        ' With UTC offsets shown, rows are ordered by their stored UTC time rather
                        ' than by local clock time. Rows logged under different offsets then still
                        ' sort chronologically. A row without a stored UTC time (MinValue) falls
                        ' back to its local time converted on this machine.
                        Me._rowList = _rowList.OrderBy(Function(x)
                                                           Return If(x.UtcDate = DateTime.MinValue, x.Date.ToUniversalTime(), x.UtcDate)
                                                       End Function).ToList()
                    Else
                        ' Without UTC offsets shown, local times are compared directly.
                        Me._rowList = _rowList.OrderBy(Function(x)
                                                           Return x.Date
                                                       End Function).ToList()
                    End If

                Case 1
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.Code
                                                   End Function).ToList()
                Case 4
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ObjectName
                                                   End Function).ToList()
                Case 5
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ObjectRef
                                                   End Function).ToList()
                Case 6
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.UserId
                                                   End Function).ToList()
                Case 7
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.UserName
                                                   End Function).ToList()
                Case 8
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.UserTitle
                                                   End Function).ToList()
                Case 9
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ChangeAction
                                                   End Function).ToList()

                Case 11
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.Field
                                                   End Function).ToList()
                Case 13
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ValueAfter
                                                   End Function).ToList()
                Case 14
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ValueBefore
                                                   End Function).ToList()
                Case 15
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ChangeDescription
                                                   End Function).ToList()
                Case 16
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.Reviewed
                                                   End Function).ToList()
                Case 19
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ReviewedDate
                                                   End Function).ToList()
                Case 21
                    Me._rowList = _rowList.OrderBy(Function(x)
                                                       Return x.ApplicationVersion
                                                   End Function).ToList()
            End Select
            ' Assigning the new list instance rebinds the grid, so the rows appear in the new
            ' order.
            gridTrail.DataSource = _rowList
        Else
            ' Mirrors the ascending branch with OrderByDescending, key for key.
            _sortedBy = columnIndex
            Select Case columnIndex
                Case 0
                    If _appSettings.GeneralSettings.ShowUTCOffset Then
                        Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                     Return If(x.UtcDate = DateTime.MinValue, x.Date.ToUniversalTime(), x.UtcDate)
                                                                 End Function).ToList()
                    Else
                        Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                     Return x.Date
                                                                 End Function).ToList()
                    End If

                Case 1
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.Code
                                                             End Function).ToList()
                Case 4
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ObjectName
                                                             End Function).ToList()
                Case 5
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ObjectRef
                                                             End Function).ToList()
                Case 6
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.UserId
                                                             End Function).ToList()
                Case 7
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.UserName
                                                             End Function).ToList()
                Case 8
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.UserTitle
                                                             End Function).ToList()
                Case 9
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ChangeAction
                                                             End Function).ToList()

                Case 11
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.Field
                                                             End Function).ToList()
                Case 13
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ValueAfter
                                                             End Function).ToList()
                Case 14
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ValueBefore
                                                             End Function).ToList()
                Case 15
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ChangeDescription
                                                             End Function).ToList()
                Case 16
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.Reviewed
                                                             End Function).ToList()
                Case 19
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ReviewedDate
                                                             End Function).ToList()
                Case 21
                    Me._rowList = _rowList.OrderByDescending(Function(x)
                                                                 Return x.ApplicationVersion
                                                             End Function).ToList()
            End Select
            gridTrail.DataSource = _rowList
        End If
        ' Only the sorted column gets a glyph; the previous column's glyph was cleared by the
        ' header click handler.
        gridTrail.Columns(columnIndex).HeaderCell.SortGlyphDirection = If(_sortDirection = ComponentModel.ListSortDirection.Ascending, SortOrder.Ascending, SortOrder.Descending)

        ' Puts back the widths saved before rebinding, undoing the fixed widths
        ' DataBindingComplete just applied.
        RestoreCellWidths()
    End Sub

    Private Sub StoreCellWidths()
        ' Replaces the array with one width per current column, in column index order.
        _columnWidths = gridTrail.Columns.Cast(Of DataGridViewColumn).Select(Function(x) x.Width).ToArray()
    End Sub

    Private Sub RestoreCellWidths()
        ' Assumes the grid has at least as many columns as were stored; both calls bracket one
        ' rebinding of the same list type.
        For i As Integer = 0 To _columnWidths.Count - 1
            gridTrail.Columns(i).Width = _columnWidths(i)
        Next
    End Sub

    ''' <summary>
    ''' Runs after every DataSource assignment, so the layout below is applied again after each load
    ''' and each sort. It hides columns 2, 3, 10, 12, 17, 18 and 20, sets the visible order through
    ''' DisplayIndex rather than bound order, and gives each shown column a header from _columnNames
    ''' and a fixed width.
    ''' </summary>
    Private Sub gridTrail_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) _
        Handles gridTrail.DataBindingComplete


        For Each column As DataGridViewColumn In gridTrail.Columns
            ' With programmatic sort mode the grid raises header clicks and shows glyphs but never
            ' sorts by itself; gridTrail_ColumnHeaderMouseClick sorts _rowList instead.
            column.SortMode = DataGridViewColumnSortMode.Programmatic
        Next

        With gridTrail.Columns
            ' These hidden columns have no sort case in SortDataGrid and are not read by
            ' LL_DefineFields.
            .Item(10).Visible = False
            .Item(12).Visible = False
            .Item(20).Visible = False
            .Item(2).Visible = False
            .Item(3).Visible = False
            .Item(17).Visible = False
            .Item(18).Visible = False


            ' The AT code, bound at index 1, is moved to the first display position, ahead of the
            ' time at index 0.
            .Item(1).DisplayIndex = 0
            .Item(1).HeaderText = _columnNames("AT")
            .Item(1).ReadOnly = True
            .Item(1).Width = 50
            .Item(1).DefaultCellStyle.Format = ""
            .Item(1).DefaultCellStyle.FormatProvider = Nothing


            .Item(0).DisplayIndex = 1
            .Item(0).HeaderText = _columnNames("Time")
            .Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Item(0).ReadOnly = True
            .Item(0).Width = 200
            .Item(0).DefaultCellStyle.Format = ""
            .Item(0).DefaultCellStyle.FormatProvider = Nothing

            .Item(4).DisplayIndex = 2
            .Item(4).HeaderText = _columnNames("Object")
            .Item(4).ReadOnly = True
            .Item(4).Width = 75
            .Item(4).DefaultCellStyle.Format = ""
            .Item(4).DefaultCellStyle.FormatProvider = Nothing


            .Item(5).DisplayIndex = 3
            .Item(5).HeaderText = _columnNames("Object Ref")
            .Item(5).ReadOnly = True
            .Item(5).Width = 120
            .Item(5).DefaultCellStyle.Format = ""
            .Item(5).DefaultCellStyle.FormatProvider = Nothing

            .Item(14).DisplayIndex = 4
            .Item(14).HeaderText = _columnNames("Value Before")
            .Item(14).ReadOnly = True
            .Item(14).Width = 80
            .Item(14).DefaultCellStyle.Format = ""
            .Item(14).DefaultCellStyle.FormatProvider = Nothing


            .Item(13).DisplayIndex = 5
            .Item(13).HeaderText = _columnNames("Value After")
            .Item(13).ReadOnly = True
            .Item(13).Width = 80
            .Item(13).DefaultCellStyle.Format = ""
            .Item(13).DefaultCellStyle.FormatProvider = Nothing


            .Item(11).DisplayIndex = 6
            .Item(11).HeaderText = _columnNames("Field")
            .Item(11).ReadOnly = True
            .Item(11).Width = 110
            .Item(11).DefaultCellStyle.Format = ""
            .Item(11).DefaultCellStyle.FormatProvider = Nothing


            .Item(9).DisplayIndex = 7
            .Item(9).HeaderText = _columnNames("Action")
            .Item(9).ReadOnly = True
            .Item(9).Width = 60
            .Item(9).DefaultCellStyle.Format = ""
            .Item(9).DefaultCellStyle.FormatProvider = Nothing

            .Item(15).DisplayIndex = 8
            .Item(15).HeaderText = _columnNames("Description")
            .Item(15).ReadOnly = True
            .Item(15).Width = 90
            .Item(15).DefaultCellStyle.Format = ""
            .Item(15).DefaultCellStyle.FormatProvider = Nothing

            .Item(6).DisplayIndex = 9
            .Item(6).HeaderText = _columnNames("User ID")
            .Item(6).ReadOnly = True
            .Item(6).Width = 75
            .Item(6).DefaultCellStyle.Format = ""
            .Item(6).DefaultCellStyle.FormatProvider = Nothing


            .Item(7).DisplayIndex = 10
            .Item(7).HeaderText = _columnNames("User Name")
            .Item(7).ReadOnly = True
            .Item(7).Width = 75
            .Item(7).DefaultCellStyle.Format = ""
            .Item(7).DefaultCellStyle.FormatProvider = Nothing

            .Item(8).DisplayIndex = 11
            .Item(8).HeaderText = _columnNames("User Title")
            .Item(8).ReadOnly = True
            .Item(8).Width = 100
            .Item(8).DefaultCellStyle.Format = ""
            .Item(8).DefaultCellStyle.FormatProvider = Nothing

            .Item(16).DisplayIndex = 12
            ' Reviewed is the one visible column left writable here; whether it can be changed
            ' also depends on gridTrail.ReadOnly and on reloadGrid's per-mode setting.
            .Item(16).ReadOnly = False
            .Item(16).HeaderText = _columnNames("Reviewed")
            .Item(16).Width = 75
            ' A null Reviewed value is drawn as an unchecked box.
            .Item(16).DefaultCellStyle.NullValue = False


            .Item(19).DisplayIndex = 13
            .Item(19).HeaderText = _columnNames("Reviewed By")
            .Item(19).ReadOnly = True
            .Item(19).Width = 150
            .Item(19).DefaultCellStyle.Format = ""
            .Item(19).DefaultCellStyle.FormatProvider = Nothing

            .Item(21).DisplayIndex = 14
            .Item(21).HeaderText = _columnNames("ELVILIX Version")
            .Item(21).ReadOnly = True
            .Item(21).Width = 100
            .Item(21).DefaultCellStyle.Format = ""
            .Item(21).DefaultCellStyle.FormatProvider = Nothing

            ' Matches the starting sort of column 1 descending until the first header click clears
            ' this flag.
            If _gridTrailInitialSort Then
                gridTrail.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.Descending
            End If
        End With

    End Sub

    ''' <summary>
    ''' Set by the public constructor; reloadGrid returns early while it is Nothing.
    ''' </summary>
    Dim _auditTrailServices As IAuditTrailServices
    ''' <summary>
    ''' The collection from the last GetAuditTrail call; it is cleared before each reload, and
    ''' setSelectedRow searches it by position.
    ''' </summary>
    Dim _auditTrail As AuditLogRowCollection
    Dim _EditAllowed As Boolean
    Dim _PrintATAllowed As Boolean
    Dim _bReportDesignAllowed As Boolean
    ''' <summary>
    ''' True only while butGo_Click runs, so reloadGrid skips its own date reset, row check and
    ''' range count, which butGo_Click has already done.
    ''' </summary>
    Dim _GOSelected As Boolean = False

    ''' <summary>
    ''' Passed to every count and fetch call; zero also enables the date controls.
    ''' </summary>
    Dim _iSelectedID As Integer
    Dim _reportLayoutServices As IReportLayoutServices
    ''' <summary>
    ''' Passed to the define handlers before a layout is opened or designed; _defineElements is
    ''' passed during the real print run, and the two differ only in their second constructor
    ''' argument.
    ''' </summary>
    Dim _defineDummyElements As New DefineElementsEventArgs(0, True, 0, False, False)
    Dim _defineElements As New DefineElementsEventArgs(0, False, 0, False, False)
    Dim _session As IDataConnection
    ''' <summary>
    ''' Code of the stored layout from GetReportCode; Design treats 0 as having no stored layout and
    ''' creates a new one.
    ''' </summary>
    Dim _reportCode As Integer
    ''' <summary>
    ''' Rebuilt by every getATReport call; a Code of 0 makes PrintObjects stop with a missing-layout
    ''' message.
    ''' </summary>
    Dim _report As ReportItem
    Dim _appSettings As AppSettings

    ''' <summary>
    ''' Lower bound of the date range passed to CountATRowsWithDate and GetAuditTrail. The setter
    ''' turns a Nothing date into one month before now.
    ''' </summary>
    Public Property FromDate() As Date
        Get
            If IsDate(dtFromDate.Value) = True Then
                Return dtFromDate.Value
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If value <> Nothing Then
                dtFromDate.Value = value
            Else
                dtFromDate.Value = DateTime.Now.AddMonths(-1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Upper bound of the date range, paired with FromDate in every dated count and fetch;
    ''' setToFrom sets it to the current time.
    ''' </summary>
    Public Property ToDate() As Date
        Get
            If IsDate(dtToDate.Value) = True Then
                Return dtToDate.Value
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If value <> Nothing Then
                dtToDate.Value = value
            Else
                dtToDate.Value = DateTime.Now.AddMonths(-1)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The grid's data source; sorting, review marking, print enabling and the printed row count
    ''' all read it.
    ''' </summary>
    Private _rowList As List(Of AuditLogUtc)
    Private _sortedBy As Integer
    Private _sortDirection As ComponentModel.ListSortDirection
    ''' <summary>
    ''' Declared with 23 slots; StoreCellWidths replaces it with an array sized to the actual column
    ''' count.
    ''' </summary>
    Private _columnWidths(22) As Integer
    ''' <summary>
    ''' Translated column captions keyed by the English names, filled once in the designer
    ''' constructor.
    ''' </summary>
    Private _columnNames As New Dictionary(Of String, String)
    Private _gridTrailInitialSort As Boolean

    ''' <summary>
    ''' Copy of an audit row with an extra UtcTimeString holding the time formatted by reloadGrid.
    ''' The grid generates its columns from this type, so the fixed column indexes used across the
    ''' form depend on its bound properties.
    ''' </summary>
    Private Class AuditLogUtc
        Inherits AuditLogRow

        Property UtcTimeString As String

    End Class

    ''' <summary>
    ''' Marks every loaded row as reviewed in memory only; nothing reaches the database until Save
    ''' passes getReviewed to SetReviewed. The re-sort rebinds the list so the checkboxes redraw,
    ''' and Cancel reloads to drop the marks.
    ''' </summary>
    Private Sub ReviewAll()
        For Each row As AuditLogUtc In _rowList
            row.Reviewed = True
        Next
        SortDataGrid(_sortedBy, _sortDirection)
    End Sub

    Private Function getReviewed() As Integer()

        ' Collects the codes of rows whose Reviewed flag is set. Example: loaded codes 7, 8 and 9
        ' with only 8 ticked give {8}.
        Return _rowList.Where(Function(x) x.Reviewed).Select(Function(x) x.Code).ToArray

    End Function

    ''' <summary>
    ''' Reloads the grid for the checked display mode. It sets the Reviewed column's read-only
    ''' state, counts all rows, and, unless Go started it, may reset the dates, checks the range
    ''' count and counts rows in range. It then fetches rows, copies them into a new _rowList and
    ''' re-sorts. The counter label shows rows in range over total rows, for example (1200/54000).
    ''' </summary>
    Private Sub reloadGrid(Optional ByVal ATstart As Boolean = False)
        Dim displayState As ValtaRa.Constants.AuditTrailStates

        Try
            'change cursor to waitcursor
            Me.Cursor = Cursors.WaitCursor

            ' Returning here still runs the Finally block, so the cursor is restored.
            If _auditTrailServices Is Nothing Then : Return : End If
            If Not _auditTrail Is Nothing Then
                _auditTrail.Clear()
            End If

            If Me.mnuDisplayNotReviewed.Checked = True Then
                ' The column is touched only when the previous load had rows, so the grid has been
                ' bound and column 16 exists.
                If _rowList.Count > 0 Then
                    gridTrail.Columns(16).ReadOnly = False
                End If
                displayState = ValtaRa.Constants.AuditTrailStates.NotReviewed 'Not Reviewed
                ' Review All follows Save, which is enabled only while editing, so it can be used
                ' only in edit mode.
                toolBarReviewAll.Enabled = toolBarSave.Enabled
            ElseIf Me.mnuDisplayReviewed.Checked = True Then
                If _rowList.Count > 0 Then
                    gridTrail.Columns(16).ReadOnly = True
                End If
                displayState = ValtaRa.Constants.AuditTrailStates.REVIEWED 'Reviewed
                toolBarReviewAll.Enabled = False
            ElseIf Me.mnuDisplayAll.Checked = True Then
                If _rowList.Count > 0 Then
                    gridTrail.Columns(16).ReadOnly = True
                End If
                displayState = ValtaRa.Constants.AuditTrailStates.All 'All
                toolBarReviewAll.Enabled = toolBarSave.Enabled
            Else
                ' Reached when no display item is checked.
                Throw New NotSupportedException
            End If

            'Count all rows in Audit Trail
            ATAllRows = _auditTrailServices.CountATRows(displayState, _iSelectedID)
            ' When Go started the reload, butGo_Click has already checked the count and set
            ' ATCurrentRows, so this block is skipped and the label shows that count.
            If _GOSelected = False Then
                'Limitna e mos merren me shume se 50000 qe te mos nxirret gabimi OOM. 
                If ATstart Then
                    ' Only the first load sets the date range; later loads keep whatever the user
                    ' picked.
                    setToFrom(ATAllRows)
                End If   'reset Dates at AT start

                checkRowsCount() 'check rows count with selected Dates

                ' The user answered No to the large-selection warning: the reload stops before
                ' fetching, and the flag is reset for the next check.
                If cancelAT Then
                    cancelAT = False
                    Me.Cursor = Cursors.Default
                    Return
                End If

                ' Number of rows that fall inside the chosen range for this mode and ID.
                ATCurrentRows = _auditTrailServices.CountATRowsWithDate(displayState, _iSelectedID, FromDate, ToDate) 'effective AT rows
            End If
            'display AT rows from total rows
            lblRows.Text = "(" + ATCurrentRows.ToString() + "/" + ATAllRows.ToString() + ")"


            ' Fetches with the same mode, ID and date range that were just counted.
            _auditTrail = _auditTrailServices.GetAuditTrail(displayState, _iSelectedID, FromDate, ToDate)

            ' A new list on every load, with each row copied field by field into AuditLogUtc so
            ' the grid can also show the formatted UtcTimeString.
            _rowList = New List(Of AuditLogUtc)
            Dim row As AuditLogRow
            For Each row In _auditTrail
                Dim audit As AuditLogUtc = New AuditLogUtc()
                audit.ChangeAction = row.ChangeAction
                audit.ChangeDescription = row.ChangeDescription
                audit.Code = row.Code
                audit.Date = row.Date
                audit.UtcDate = row.UtcDate
                ' Formatted by DateTimeHandler from the local and UTC times, according to the
                ' ShowUTCOffset setting.
                audit.UtcTimeString = DateTimeHandler.ShowDateTimeWithUTCOffset(row.Date, row.UtcDate, _appSettings.GeneralSettings.ShowUTCOffset)
                audit.ElectronicSignature = row.ElectronicSignature
                audit.Field = row.Field
                audit.FriendField = row.FriendField
                audit.ObjectName = row.ObjectName
                audit.ObjectRef = row.ObjectRef
                audit.Reviewed = row.Reviewed
                audit.ReviewedDate = row.ReviewedDate
                audit.ReviewedUserName = row.ReviewedUserName
                audit.Table = row.Table
                audit.UserId = row.UserId
                audit.UserName = row.UserName
                audit.UserTitle = row.UserTitle
                audit.ValueAfter = row.ValueAfter
                audit.ValueBefore = row.ValueBefore
                audit.ApplicationVersion = row.ApplicationVersion
                _rowList.Add(audit)
            Next

            ' Only the first load binds here, so the columns exist before SortDataGrid reads
            ' widths and sets a glyph; later loads are bound by SortDataGrid.
            If gridTrail.Columns.Count = 0 Then
                gridTrail.DataSource = _rowList
                gridTrail.Refresh()
            End If

            ' Reapplies the current column and direction to the new rows, which also binds them to
            ' the grid.
            SortDataGrid(_sortedBy, _sortDirection)
        Catch e As Exception
            ' The exception is passed on to the caller after the Finally block restores the
            ' cursor.
            Throw e
        Finally
            'change cursor back
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    'check Dates from/to
    Private Sub setToFrom(ByVal AtCount As Integer)
        ' With more than 50000 total rows the range starts as the last month up to now. Otherwise
        ' it runs from the date of the row whose code getMinMaxATCode(True) returns up to now.
        ' Example: 120000 rows give a one-month range.
        If AtCount > 50000 Then
            Me.ToDate = DateTime.Now
            Me.FromDate = DateTime.Now.AddMonths(-1)
        Else
            Me.ToDate = DateTime.Now
            Me.FromDate = _auditTrailServices.GetRowDate(_auditTrailServices.getMinMaxATCode(True))

        End If
    End Sub

    ''' <summary>
    ''' Parent control handed to Help.ShowHelp by the Help toolbar button.
    ''' </summary>
    Private helpOwner As New Control

    ''' <summary>
    ''' Drives the edit cycle. Edit reloads, enables Save, Cancel and Review All, locks the Display
    ''' menu and makes the grid writable. Save and Cancel reload and return to view mode, and Save
    ''' first stores the ticked rows. Close and Help act directly.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        If e.Button Is Me.toolBarSave Then
            ' Clearing the selection and current cell ends any pending checkbox edit, so the tick
            ' reaches _rowList before getReviewed reads it.
            If gridTrail.DisplayedRowCount(True) > 0 Then
                gridTrail.ClearSelection()
                gridTrail.CurrentCell = Nothing
            End If
            If Me.mnuDisplayNotReviewed.Checked Then
                ' Rows are stored as reviewed only in Not Reviewed mode; in the other modes Save
                ' just reloads.
                _auditTrailServices.SetReviewed(getReviewed)
            End If
            ' Reloads the stored state, so rows just marked drop out of the Not Reviewed view.
            reloadGrid()
            toolBarEdit.Enabled = _EditAllowed
            toolBarCancel.Enabled = False
            toolBarSave.Enabled = False
            toolBarReviewAll.Enabled = False
            Me.toolBarDisplay.Enabled = True
            gridTrail.ReadOnly = True
        ElseIf e.Button Is Me.toolBarCancel Then
            ' Reloading replaces _rowList with stored data, which discards unsaved ticks.
            gridTrail.Refresh()
            reloadGrid()
            toolBarEdit.Enabled = _EditAllowed
            toolBarCancel.Enabled = False
            toolBarSave.Enabled = False
            toolBarReviewAll.Enabled = False
            Me.toolBarDisplay.Enabled = True
            gridTrail.ReadOnly = True
        ElseIf e.Button Is Me.toolBarReviewAll Then
            ReviewAll()
        ElseIf e.Button Is Me.toolBarEdit Then
            ' Edit starts from freshly loaded data, and the Display menu is locked so the mode
            ' cannot change mid-edit.
            reloadGrid(False)
            toolBarEdit.Enabled = False
            toolBarCancel.Enabled = True
            toolBarSave.Enabled = True
            toolBarReviewAll.Enabled = True
            Me.toolBarDisplay.Enabled = False
            gridTrail.ReadOnly = False
        ElseIf e.Button Is Me.toolBarClose Then
            Close()
        Else
            If e.Button Is Me.toolbarHelp Then
                Help.ShowHelp(helpOwner, Helpers.GenerateHelpFilePath(Application.StartupPath), HelpProvider1.GetHelpKeyword(Me))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three display handlers keep exactly one item checked, because reloadGrid picks the first
    ''' checked one and throws when none is. Only Not Reviewed re-enables Edit, so marking happens
    ''' only in that mode.
    ''' </summary>
    Private Sub mnuDisplayNotReviewed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayNotReviewed.Click
        Me.mnuDisplayNotReviewed.Checked = True
        Me.mnuDisplayReviewed.Checked = False
        Me.mnuDisplayAll.Checked = False
        Me.toolBarReviewAll.Enabled = True
        toolBarEdit.Enabled = _EditAllowed
        lblDisplay.Text = Me.mnuDisplayNotReviewed.Text
        reloadGrid()
    End Sub

    Private Sub mnuDisplayReviewed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayReviewed.Click
        Me.mnuDisplayNotReviewed.Checked = False
        Me.mnuDisplayAll.Checked = False
        Me.mnuDisplayReviewed.Checked = True
        Me.toolBarReviewAll.Enabled = False
        toolBarEdit.Enabled = False
        lblDisplay.Text = Me.mnuDisplayReviewed.Text
        reloadGrid()
    End Sub

    Private Sub mnuDisplayAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayAll.Click
        Me.mnuDisplayNotReviewed.Checked = False
        Me.mnuDisplayReviewed.Checked = False
        Me.mnuDisplayAll.Checked = True
        Me.toolBarReviewAll.Enabled = False
        toolBarEdit.Enabled = False
        lblDisplay.Text = Me.mnuDisplayAll.Text
        reloadGrid()
    End Sub

    ''' <summary>
    ''' Adds the device ID to the caption and selects the row whose Code equals id, using the row's
    ''' position within _auditTrail as the grid row index. If the current view has no such row, it
    ''' switches to All, reloads and searches once more; if the row is still missing, nothing is
    ''' selected.
    ''' </summary>
    Public Sub setSelectedRow(ByVal id As Integer)
        Me.Text = Me.Text + " (" + _auditTrailServices.PosDevID + ")"
        Dim index As Integer = 0
        For Each row As AuditLogRow In _auditTrail
            If row.Code = id Then
                gridTrail.Rows(index).Selected = True
                Return
            End If
            index += 1
        Next

        Me.mnuDisplayNotReviewed.Checked = False
        Me.mnuDisplayReviewed.Checked = False
        Me.mnuDisplayAll.Checked = True
        reloadGrid()

        index = 0
        For Each row As AuditLogRow In _auditTrail
            If row.Code = id Then
                gridTrail.Rows(index).Selected = True
                Return
            End If
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Total rows for the mode and ID, without the date range.
    ''' </summary>
    Dim ATAllRows As Integer
    ''' <summary>
    ''' Rows inside the date range; set by reloadGrid or checkRowsCount and shown in lblRows.
    ''' </summary>
    Dim ATCurrentRows As Integer
    ''' <summary>
    ''' Set by checkRowsCount when the user declines a large selection, and reset by whichever
    ''' caller acts on it.
    ''' </summary>
    Dim cancelAT As Boolean = False
    ''' <summary>
    ''' Layout text for an extra grey Arial text object reading LIMITED DEMO; PrintObjects inserts
    ''' it into the layout data when the database is a limited demo.
    ''' </summary>
    Dim limitedDemo As String = "[Object]" & vbCrLf &
        " ObjectID=1" & vbCrLf &
        " ObjectName=Text" & vbCrLf &
        " Locked=FALSE" & vbCrLf &
        " LinkID=13" & vbCrLf &
        " LinkToID=0" & vbCrLf &
        " LinkMode=32" & vbCrLf &
        " LinkTest=-22792" & vbCrLf &
        " LayerID=0" & vbCrLf &
        " GroupID=0" & vbCrLf &
        " Identifier=" & vbCrLf &
        " Condition=True" & vbCrLf &
        " UserLocked=False" & vbCrLf &
        " WrapBefore=False" & vbCrLf &
        " Position/Left=7000" & vbCrLf &
        " Position/Top=25000" & vbCrLf &
        " Position/Width=197000" & vbCrLf &
        " Position/Height=32000" & vbCrLf &
        " Direction=0" & vbCrLf &
        " bFill=False" & vbCrLf &
        " BkColor=RGB(0,0,0)" & vbCrLf &
        " Frame/Layout=0" & vbCrLf &
        " Frame/Left/Line=False" & vbCrLf &
        " Frame/Top/Line=False" & vbCrLf &
        " Frame/Right/Line=False" & vbCrLf &
        " Frame/Bottom/Line=False" & vbCrLf &
        " bPageWrap=False" & vbCrLf &
        " bBottomAligned=False" & vbCrLf &
        " [@Lines]" & vbCrLf &
        "  {" & vbCrLf &
        "   [Lines]" & vbCrLf &
        "   {" & vbCrLf &
        "    [Line]" & vbCrLf &
        "    {" & vbCrLf &
        "     [Font]" & vbCrLf &
        "      {" & vbCrLf &
        "       Default=False" & vbCrLf &
        "       FaceName=""Arial""" & vbCrLf &
        "       GdiCharSet=0" & vbCrLf &
        "       Size=72" & vbCrLf &
        "       Width=0" & vbCrLf &
        "       Bold=False" & vbCrLf &
        "       Italic=False" & vbCrLf &
        "       Underline=False" & vbCrLf &
        "       Strikeout=False" & vbCrLf &
        "       Color=RGB(192,192,192)" & vbCrLf &
        "       PitchAndFamily=34" & vbCrLf &
        "       OutPrecision=3" & vbCrLf &
        "      }" & vbCrLf &
        "     Align=0" & vbCrLf &
        "     Adjusted=False" & vbCrLf &
        "     Uneraseable=False" & vbCrLf &
        "     LineWrap=1" & vbCrLf &
        "     PageWrapAllowed=True" & vbCrLf &
        "     SpaceOptimization=True" & vbCrLf &
        "     Spacing.Paragraph=0" & vbCrLf &
        "     Spacing.Line=0" & vbCrLf &
        "     OutputFormatter=" & vbCrLf &
        "     Text=""LIMITED DEMO""" & vbCrLf &
        "     Tab=0" & vbCrLf &
        "     TabAlign=0" & vbCrLf &
        "    }" & vbCrLf &
        "  }" & vbCrLf &
        " }" & vbCrLf


    ''' <summary>
    ''' Toggles the Reviewed checkbox with a single click on column 16 while the Edit button is
    ''' disabled and Not Reviewed is shown, without first entering edit mode on the cell.
    ''' </summary>
    Private Sub gridTrail_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridTrail.CellMouseUp
        If Not (Me.toolBarEdit.Enabled) And _
           Me.mnuDisplayNotReviewed.Checked AndAlso _
           gridTrail.CurrentCell.ColumnIndex = 16 Then 'Enabled only for Column "Review"

            Try
                ' If the value cannot be converted to a Boolean, the exception is ignored and the
                ' cell keeps its value.
                gridTrail.CurrentCell.Value = Not CBool(gridTrail.CurrentCell.Value)

            Catch ex As Exception
            End Try
            ' Redraws the cell so the toggled box shows at once.
            gridTrail.RefreshEdit()
        End If
    End Sub

    ''' <summary>
    ''' Runs checkRowsCount first, so a large selection can be declined before anything is fetched.
    ''' _GOSelected makes reloadGrid reuse that check instead of repeating it, and the Finally block
    ''' clears the flag so later reloads do their own check.
    ''' </summary>
    Private Sub butGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGo.Click
        Try
            'change cursor to waitcursor
            Me.Cursor = Cursors.WaitCursor
            _GOSelected = True
            'Limitna e mos merren me shume se 50000 qe te mos nxirret gabimi OOM. 
            checkRowsCount()
            If Not (cancelAT) Then
                reloadGrid()
            Else
                cancelAT = False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            _GOSelected = False
            'change cursor back
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    'check rows number with date from/to
    Private Sub checkRowsCount()
        ' Counts rows in the chosen date range for the current mode into ATCurrentRows. Above
        ' 50000 it asks whether to go on, and a No sets cancelAT for the caller to act on.
        ' Example: 60000 rows bring up the warning with the count passed as the message argument.
        Dim displayState As ValtaRa.Constants.AuditTrailStates

        If Me.mnuDisplayNotReviewed.Checked = True Then
            displayState = ValtaRa.Constants.AuditTrailStates.NotReviewed 'Not Reviewed
        ElseIf Me.mnuDisplayReviewed.Checked = True Then
            displayState = ValtaRa.Constants.AuditTrailStates.REVIEWED 'Reviewed
        ElseIf Me.mnuDisplayAll.Checked = True Then
            displayState = ValtaRa.Constants.AuditTrailStates.All 'All
        End If
        ATCurrentRows = _auditTrailServices.CountATRowsWithDate(displayState, _iSelectedID, FromDate, ToDate)
        If ATCurrentRows > 50000 Then  'we have more than 50000 rows

            Dim dialogcaption As String = LangMan.GetFormText("frmAuditTrail", "frmAuditTrailCaption", "Audit Trail")
            If MessageBox.Show(LangMan.GetDialogText("ATRowLimit", _
                                                     "Audit Trail selection contains %1 rows, it is recommended that you change the date range so that the result doesn't contain more than 50000 rows. Press Yes to continue anyway or No to change the Audit Trail date range.", ATCurrentRows.ToString), _
                            dialogcaption, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                cancelAT = True
            End If
        End If
    End Sub

    Sub SetGOButtonState()
        'If dates are selected, the Go button should be enabled
        If (dtFromDate.Text.Length = 0 Or IsDate(dtFromDate.Text)) _
                AndAlso (dtToDate.Text.Length = 0 Or IsDate(dtToDate.Text)) Then
            butGo.Enabled = True
        Else
            butGo.Enabled = False
        End If
    End Sub

    Private Sub DtFromDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                        Handles dtFromDate.TextChanged
        SetGOButtonState()
    End Sub

    Private Sub DtToDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                    Handles dtToDate.TextChanged
        SetGOButtonState()
    End Sub


    Private Sub cmenuPrintAT_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenuPrintAT.Popup
        ' Print and Print Preview are enabled only when rows are loaded; PrintObjects also checks
        ' this before printing.
        mnuPrint.Enabled = _rowList.Count > 0
        mnuPrintPreview.Enabled = mnuPrint.Enabled
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        PrintObjects(False)
    End Sub

    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        PrintObjects(True)
    End Sub

    Private Sub mnuDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDesign.Click
        ' Opens the designer on the current layout, using the file name and description that
        ' getATReport last stored.
        Design(False, _report.Filename, _report.Description)
    End Sub


    ''' <summary>
    ''' Loads the first listed audit trail layout and its code into _report. When none is listed, it
    ''' builds a default descriptor named after the translated report name plus .lst with code 0.
    ''' Example: an empty list gives Code 0, so PrintObjects reports missing layouts and Design
    ''' starts a new layout.
    ''' </summary>
    Private Sub getATReport()
        Dim arrATReports() As ReportItem = _reportLayoutServices.GetAuditTrailList  'For Audit Trial reports

        If arrATReports.Length = 0 Then
            _report = New ReportItem(LangMan.GetuniversalText("AuditTrailReport", "AuditTrailReport") & ".lst", _
                                                     LangMan.GetuniversalText("ATReportDescription", "Report for printing Audit Trail."), _
                                                     0, _
                                                     LangMan.GetuniversalText("AuditTrailReport", "AuditTrailReport") & ".lst")

        Else
            _reportCode = _reportLayoutServices.GetReportCode(arrATReports(0).Filename.ToString, ReportTypes.AUDITTRAIL)
            _report = New ReportItem(arrATReports(0).Filename.ToString, _
                                                                arrATReports(0).Description.ToString, _
                                                                _reportCode, _
                                                                arrATReports(0).Filename.ToString)
        End If

    End Sub


    ''' <summary>
    ''' Prints or previews the loaded rows. It writes the stored layout to a temp file, declares
    ''' dummy elements, starts a job with a progress box, then declares the real variables and
    ''' fields, which sends each row. A failure shows the message, ends an open job and deletes the
    ''' temp file.
    ''' </summary>
    Sub PrintObjects(ByVal preview As Boolean)
        If _rowList.Count > 0 Then
            ' File.Open with CreateNew below throws if this file exists, so a leftover file is
            ' deleted first.
            Dim temporaryFileName As String = System.IO.Path.GetTempPath() + "layout.lst"
            Dim failed As Boolean = False
            LL.Core.LlSetOption(LlOption.LL_OPTION_CODEPAGE, Globalization.CultureInfo.CurrentCulture.LCID)
            Try
                If System.IO.File.Exists(temporaryFileName) Then
                    System.IO.File.Delete(temporaryFileName)
                End If

                ' Declares element names before the layout is opened, using the dummy arguments.
                LL_DefineVariables(LL, _defineDummyElements)
                LL_DefineFields(LL, _defineDummyElements)

                ' Re-reads the layout so one imported since the form opened is used.
                getATReport()

                If _report.Code = 0 Then
                    Dim header As String = LangMan.GetuniversalText("Report_layout_missing_header", "Report Layouts missing")
                    MessageBox.Show(LangMan.GetDialogText("Report_layout_missing", "There are no report layouts available for this report type in this database. Import them from the ELVILIX installation source by using menu commands: File, Import, Document Layouts..."), header, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                ' Get the report
                Dim fs As System.IO.StreamWriter

                Dim data As String = _reportLayoutServices.GetFileData(False, _report)
                If Connection.LimitedDemoVersionDb Then
                    ' InStrRev returns a 1-based position while Insert takes a 0-based index.
                    ' Example: if the last "[Object]" starts at character 501, the demo object is
                    ' inserted at index 500, just before it.
                    Dim position As Integer = InStrRev(data, "[Object]", , CompareMethod.Binary)
                    data = data.Insert(position - 1, limitedDemo)
                End If
                ' Written with the system default encoding, matching how Design writes and reads
                ' layout files.
                fs = New System.IO.StreamWriter(System.IO.File.Open(temporaryFileName, IO.FileMode.CreateNew), System.Text.Encoding.Default)
                fs.Write(data)
                fs.Flush()
                fs.Close()

                ' Preview sends the job to the preview destination; a normal print shows the
                ' engine's options dialog, where the user can pick a destination.
                If preview Then
                    LL.Core.LlPrintWithBoxStart(LlProject.List, temporaryFileName, LlPrintMode.Preview, LlBoxType.NormalWait, Me.Handle, LangMan.GetuniversalText("PrintingPreview", "Printing to Preview"))
                    LL.Core.LlPrintSetOptionString(LlPrintOptionString.Export, "PRV")
                Else
                    LL.Core.LlPrintWithBoxStart(LlProject.List, temporaryFileName, LlPrintMode.Export, LlBoxType.NormalWait, Me.Handle, LangMan.GetuniversalText("Printing", "Printing"))
                    LL.Core.LlPrintOptionsDialog(Me.Handle, "")
                End If
                ' From here a job is open, so the Catch must end it; the flag is cleared once
                ' LlPrintEnd succeeds.
                failed = True

                ' The destination is read before printing; when it is 2, the preview file is shown
                ' and then its files removed.
                Dim exportFilter As Integer = LL.Core.LlPrintGetOption(LlPrintOption.PrintDlgDest)
                LL_DefineVariables(LL, _defineElements)
                LL.Core.LlPrint()
                LL.Core.LlPrintSetBoxText(LangMan.GetuniversalText("Printing", "Printing") + "...", 10)
                LL_DefineFields(LL, _defineElements)
                LL.Core.LlPrintEnd(0)
                failed = False
                If exportFilter = 2 Then
                    LL.Core.LlPreviewDisplay(temporaryFileName, "", Me.Handle)
                    LL.Core.LlPreviewDeleteFiles(temporaryFileName, "")
                End If

                If System.IO.File.Exists(temporaryFileName) Then
                    System.IO.File.Delete(temporaryFileName)
                End If
            Catch ex As System.Exception
                MessageBox.Show(ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' A job is ended here only if it was started and the user did not abort it.
                If failed And Not TypeOf (ex) Is LL_User_Aborted_Exception Then
                    LL.Core.LlPrintEnd(0)
                    failed = False
                End If
                ' Cleanup errors are ignored so they cannot hide the message already shown.
                Try
                    If System.IO.File.Exists(temporaryFileName) Then
                        System.IO.File.Delete(temporaryFileName)
                    End If
                Catch
                End Try
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Lets the user design the audit trail layout. It writes the stored layout to a temp file and
    ''' notes the file's write time, then opens the designer on it. If the layout is new or the file
    ''' changed, it reads the file back and inserts or updates it in the database. With no stored
    ''' layout, or if writing the file fails, it works as a new layout.
    ''' </summary>
    Sub Design(ByVal bNew As Boolean, Optional ByVal LayoutName As String = "", Optional ByVal Layoutdescription As String = "")

        Dim oldWriteTime As Date
        Dim bDataWrite As String
        Try

            ' For a limited demo database two designer actions are added to the prohibited list
            ' before the designer opens.
            If Connection.LimitedDemoVersionDb Then
                LL.DesignerWorkspace.ProhibitedActions.Add(CType(514, LlDesignerAction))
                LL.DesignerWorkspace.ProhibitedActions.Add(CType(515, LlDesignerAction))
            End If

            LL.Core.LlSetOption(LlOption.LL_OPTION_CODEPAGE, Globalization.CultureInfo.CurrentCulture.LCID)

            'Write First the layout to file then the design and then read it back to database 
            'if layout changes 
            Me.Cursor = Cursors.WaitCursor
            Dim temporaryFileName As String
            ' The temp file is named after the layout; mnuDesign passes _report.Filename.
            If LayoutName <> "" Then
                temporaryFileName = System.IO.Path.GetTempPath() + LayoutName

            Else
                temporaryFileName = System.IO.Path.GetTempPath() + "tempfile.lst"
            End If
            ' Deleted because the write below opens the file with CreateNew.
            If System.IO.File.Exists(temporaryFileName) Then
                System.IO.File.Delete(temporaryFileName)
            End If
            ' Refreshes _report and _reportCode, which decide below whether the layout is new.
            getATReport()
            If Not bNew Then

                Try
                    ' Exit Try skips writing the file, so the designer starts on a fresh file.
                    If _reportCode = 0 Then
                        ' if no layout is defined, start with new as default
                        bNew = True
                        Exit Try
                    End If
                    Dim fs As System.IO.StreamWriter
                    bDataWrite = _reportLayoutServices.GetFileData(False, _report)

                    fs = New System.IO.StreamWriter(System.IO.File.Open(temporaryFileName, IO.FileMode.CreateNew), System.Text.Encoding.Default)


                    fs.Write(bDataWrite)
                    fs.Flush()
                    fs.Close()
                    'Get last write time of file to compare if data has changed
                    oldWriteTime = System.IO.File.GetLastWriteTime(temporaryFileName)
                Catch
                    ' Any failure while writing the temp file falls back to designing a new
                    ' layout.
                    bNew = True
                End Try
            End If

            ' to define preview project always use project LL_PROJECT_LIST
            LL.Core.LlSetOption(LlOption.SortVariables, -1)
            ' Declares the dummy variables and fields so the designer can offer their names.
            LL_DefineVariables(LL, _defineDummyElements)
            LL_DefineFields(LL, _defineDummyElements)
            If bNew Then
                ' FileAlsoNew lets the designer create the file when it does not exist yet.
                LL.Core.LlDefineLayout(Me.Handle, "Report", LlProject.List Or LlProject.FileAlsoNew, temporaryFileName)
            Else
                LL.Core.LlDefineLayout(Me.Handle, "Report", LlProject.List, temporaryFileName)
            End If
            LL.Core.LlSetOption(LlOption.SortVariables, -1)
            Me.Cursor = Cursors.Default

            ' Save layout into database
            If System.IO.File.Exists(temporaryFileName) Then

                ' The stored file name is "CBO-", the report type, "-" and the layout name with
                ' special characters removed.
                Dim _reportItem As New ReportItem(LayoutName, _
                                                Layoutdescription, _
                                                _reportCode, _
                                                "CBO-" & ReportTypes.AUDITTRAIL & "-" & Helpers.RemoveSpecialCharacters(LayoutName))


                ' An unchanged file keeps its first write time, so closing the designer without
                ' saving writes nothing back.
                If bNew Or oldWriteTime <> System.IO.File.GetLastWriteTime(temporaryFileName) Then


                    Dim bFileData As String

                    ' Read with the same default encoding used to write it.
                    Dim fs As New System.IO.StreamReader(temporaryFileName, System.Text.Encoding.Default)
                    bFileData = fs.ReadToEnd
                    fs.Close()

                    'Store Layout in database 
                    If bNew Then
                        ' If inserting the new layout fails, the message names the temp path and
                        ' the method returns before the final delete, so the file stays in the
                        ' temp directory.
                        Try
                            _reportLayoutServices.InsertReport(False, _reportItem, ReportTypes.AUDITTRAIL, bFileData)
                        Catch
                            Dim msg1 As String = TalbedexLang.LangMan.GetDialogText("print_error_saving", "Error saving new layout, ")
                            Dim msg2 As String = TalbedexLang.LangMan.GetDialogText("print_error_saving2", " saved in temp-directory")
                            MessageBox.Show(msg1 + temporaryFileName + msg2)
                            Return
                        End Try
                    Else
                        ' An existing layout is updated in place under its current code.
                        _reportLayoutServices.PutFileData(False, _reportItem, bFileData)


                    End If


                End If


            End If
            If System.IO.File.Exists(temporaryFileName) Then
                System.IO.File.Delete(temporaryFileName)
            End If
        Catch ex As System.Exception
            ' Any other failure resets the cursor and shows the message, and the temp file is not
            ' deleted.
            Me.Cursor = Cursors.Default
            MessageBox.Show("Information: " + ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub


    ''' <summary>
    ''' Runs both when called directly and as the DefineVariables handler. _session must be a
    ''' BrideLia.Session, or the cast for the user ID throws.
    ''' </summary>
    Sub LL_DefineVariables(ByVal sender As Object, ByVal e As combit.ListLabel20.DefineElementsEventArgs) Handles LL.DefineVariables
        ' Title text for the report header comes from fixed paths in the language file.
        LL.Variables.Add("Display_Title", LangMan.GetTextFromPath("/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblATDisplay"))
        LL.Variables.Add("Date_From_Title", LangMan.GetTextFromPath("/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblATDateFrom"))
        LL.Variables.Add("Date_To_Title", LangMan.GetTextFromPath("/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblATDateTo"))
        LL.Variables.Add("Rows_Title", LangMan.GetTextFromPath("/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblATRows"))
        ' The display mode caption and the picker texts are passed as shown on the form.
        LL.Variables.Add("Display", Me.lblDisplay.Text)
        LL.Variables.Add("Date_From", Me.dtFromDate.Text)
        LL.Variables.Add("Date_To", Me.dtToDate.Text)

        ' Rows is the number of loaded rows, not the total in the database.
        LL.Variables.Add("Rows", _rowList.Count.ToString)
        ' Replaced by the result of getSystemData, which fills it with RecordObj entries.
        Dim listTable As ArrayList = New ArrayList()
        ''Standard Report Date

        listTable = New ReportServices(_appSettings).getSystemData(listTable, CType(_session, BrideLia.Session).User.UserID, _session, False, New ArrayList())
        Dim i As Integer = 0
        For i = 0 To listTable.Count - 1
            ' Each RecordObj becomes a variable named Table.Field holding its value as text.
            LL.Variables.Add(CType(listTable.Item(i), RecordObj).Table + "." + CType(listTable.Item(i), RecordObj).Field, CType(listTable.Item(i), RecordObj).Value.ToString())
        Next

        LL_DefineLanguageVariables(sender, e)

    End Sub
    ''' <summary>
    ''' Declares column titles, then one field set per row, pushing each set to the engine outside
    ''' design mode. With no rows it declares one placeholder row of "-VALUE-" so the layout still
    ''' sees every field. Values are read from grid cells in row order, so the printed order follows
    ''' the current sort.
    ''' </summary>
    Sub LL_DefineFields(ByVal sender As Object, ByVal e As combit.ListLabel20.DefineElementsEventArgs) Handles LL.DefineFields
        'add title to fields
        LL.Fields.Add("AT_Data.AT_Code_Title", _columnNames("AT"))
        LL.Fields.Add("AT_Data.Time_Title", _columnNames("Time"))
        LL.Fields.Add("AT_Data.Object_Title", _columnNames("Object"))
        LL.Fields.Add("AT_Data.Object_Ref_Title", _columnNames("Object Ref"))
        LL.Fields.Add("AT_Data.Value_Before_Title", _columnNames("Value Before"))
        LL.Fields.Add("AT_Data.Value_After_Title", _columnNames("Value After"))
        LL.Fields.Add("AT_Data.Field_Title", _columnNames("Field"))
        LL.Fields.Add("AT_Data.Action_Title", _columnNames("Action"))
        LL.Fields.Add("AT_Data.Description_Title", _columnNames("Description"))
        LL.Fields.Add("AT_Data.User_ID_Title", _columnNames("User ID"))
        LL.Fields.Add("AT_Data.User_Name_Title", _columnNames("User Name"))
        LL.Fields.Add("AT_Data.User_title_Title", _columnNames("User Title"))
        LL.Fields.Add("AT_Data.Reviewed_By_Title", _columnNames("Reviewed By"))
        LL.Fields.Add("AT_Data.Reviewed_Title", _columnNames("Reviewed"))
        LL.Fields.Add("AT_Data.ELVILIX_Version_Title", _columnNames("ELVILIX Version"))

        Dim i As Integer
        Dim perc As Double = 0


        If _rowList.Count = 0 Then
            Dim valdefault As String = "-VALUE-"
            LL.Fields.Add("AT_Data.AT_Code", "0")
            LL.Fields.Add("AT_Data.Time", DateAndTime.Now.ToString)
            LL.Fields.Add("AT_Data.Object", valdefault)
            LL.Fields.Add("AT_Data.Object_Ref", valdefault)
            LL.Fields.Add("AT_Data.Value_Before", valdefault)
            LL.Fields.Add("AT_Data.Value_After", valdefault)
            LL.Fields.Add("AT_Data.Field", valdefault)
            LL.Fields.Add("AT_Data.Action", valdefault)
            LL.Fields.Add("AT_Data.Description", valdefault)
            LL.Fields.Add("AT_Data.User_ID", valdefault)
            LL.Fields.Add("AT_Data.User_Name", valdefault)
            LL.Fields.Add("AT_Data.User_title", valdefault)
            LL.Fields.Add("AT_Data.Reviewed", "False", LlFieldType.Boolean)
            LL.Fields.Add("AT_Data.Reviewed_By", valdefault)
            LL.Fields.Add("AT_Data.ELVILIX_Version", valdefault)
            ' Outside design mode the placeholder row is printed once and the progress box is set
            ' to 100.
            If Not e.IsDesignMode Then
                Try
                    Dim x As Integer = LL.Core.LlPrintFields()
                    ' LL_WRN_REPEAT_DATA means the row did not fit on the page, so LlPrint starts
                    ' a new page and the fields are printed again.
                    If x = combit.ListLabel20.Constants.LL_WRN_REPEAT_DATA Then
                        LL.Core.LlPrint()
                        LL.Core.LlPrintFields()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                LL.Core.LlPrintSetBoxText(LangMan.GetuniversalText("Printing", "Printing") + "...", 100)

            End If

        Else
            ' Rows are read from the grid by index, so the row order and text match what the grid
            ' shows.
            For i = 0 To _rowList.Count - 1
                LL.Fields.Add("AT_Data.AT_Code", gridTrail.Item(1, i).Value.ToString)
                LL.Fields.Add("AT_Data.Time", gridTrail.Item(0, i).Value.ToString)
                LL.Fields.Add("AT_Data.Object", gridTrail.Item(4, i).Value.ToString)

                LL.Fields.Add("AT_Data.Object_Ref", gridTrail.Item(5, i).Value.ToString)

                LL.Fields.Add("AT_Data.Value_Before", gridTrail.Item(14, i).Value.ToString)

                LL.Fields.Add("AT_Data.Value_After", gridTrail.Item(13, i).Value.ToString)

                LL.Fields.Add("AT_Data.Field", gridTrail.Item(11, i).Value.ToString)

                LL.Fields.Add("AT_Data.Action", gridTrail.Item(9, i).Value.ToString)

                LL.Fields.Add("AT_Data.Description", gridTrail.Item(15, i).Value.ToString)

                LL.Fields.Add("AT_Data.User_ID", gridTrail.Item(6, i).Value.ToString)


                LL.Fields.Add("AT_Data.User_Name", gridTrail.Item(7, i).Value.ToString)

                LL.Fields.Add("AT_Data.User_title", gridTrail.Item(8, i).Value.ToString)

                ' The checkbox value is passed as "True" or "False" text typed as Boolean.
                LL.Fields.Add("AT_Data.Reviewed", gridTrail.Item(16, i).Value.ToString, LlFieldType.Boolean)
                LL.Fields.Add("AT_Data.Reviewed_By", gridTrail.Item(19, i).Value.ToString)

                LL.Fields.Add("AT_Data.ELVILIX_Version", gridTrail.Item(21, i).Value.ToString)
                If Not e.IsDesignMode Then
                    Try
                        Dim x As Integer = LL.Core.LlPrintFields()
                        If x = combit.ListLabel20.Constants.LL_WRN_REPEAT_DATA Then
                            LL.Core.LlPrint()
                            LL.Core.LlPrintFields()
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    ' Progress percentage uses floating division. Example: i = 1 of 3 rows gives
                    ' 33.33, shown as 33; i = 125 of 250 gives 50.
                    perc = (i / _rowList.Count) * 100
                    LL.Core.LlPrintSetBoxText(LangMan.GetuniversalText("Printing", "Printing") + "...", CInt(perc))
                End If

            Next
        End If

        ' After the data rows, the language file entries are added as fields too.
        LL_DefineLanguageFields(sender, e)
    End Sub


    ''' <summary>
    ''' Walks LangMan.xmlDoc four levels deep and registers every node with a text attribute as a
    ''' report variable. Section names go into the variable name; for example, item A in section S
    ''' becomes "Language File.S.A", and its child B becomes "Language File.S.A.B". When an item's
    ''' parent is named DIALOGS, MENU or TOOLTIPS, Exit For leaves that section's loop, so nothing
    ''' from it is added. Exceptions from Add are ignored, so one bad entry does not stop the walk.
    ''' </summary>
    Sub LL_DefineLanguageVariables(ByVal sender As Object, ByVal e As combit.ListLabel20.DefineElementsEventArgs) Handles LL.DefineVariables
        Dim xmlDoc As Xml.XmlDocument = TalbedexLang.LangMan.xmlDoc
        Dim i As Integer = 0
        For i = 0 To xmlDoc.ChildNodes.Count - 1
            Dim j As Integer = 0
            For j = 0 To xmlDoc.ChildNodes(i).ChildNodes.Count - 1

                Dim pageName As String = xmlDoc.ChildNodes(i).ChildNodes(j).Name
                Dim k As Integer = 0

                For k = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes.Count - 1
                    Dim obj As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name

                    If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "DIALOGS" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "MENU" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "TOOLTIPS" Then
                        Exit For
                    Else
                        If (xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text") IsNot Nothing) Then
                            Try
                                LL.Variables.Add("Language File." + pageName.ToString() + "." + xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text").Value)
                            Catch
                            End Try
                        End If
                        Dim l As Integer = 0
                        For l = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes.Count - 1
                            Dim objName As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name
                            If (xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text") IsNot Nothing) Then
                                Try
                                    LL.Variables.Add("Language File." + pageName.ToString() + "." + obj.ToString() + "." + xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text").Value)
                                Catch
                                End Try

                            End If
                            Dim m As Integer = 0
                            For m = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes.Count - 1
                                If (xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text") IsNot Nothing) Then
                                    Try
                                        LL.Variables.Add("Language File." + pageName.ToString() + "." + obj.ToString() + "." + objName.ToString() + xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text").Value)
                                    Catch
                                    End Try
                                End If
                            Next
                        Next
                    End If
                Next
            Next
        Next

    End Sub
    ''' <summary>
    ''' Registers the same language file entries as LL_DefineLanguageVariables, but as report
    ''' fields; it walks the same way, names entries the same way and skips the same sections, so a
    ''' change to one walk should be mirrored in the other.
    ''' </summary>
    Sub LL_DefineLanguageFields(ByVal sender As Object, ByVal e As combit.ListLabel20.DefineElementsEventArgs) Handles LL.DefineFields

        Dim xmlDoc As Xml.XmlDocument = TalbedexLang.LangMan.xmlDoc
        Dim i As Integer = 0
        For i = 0 To xmlDoc.ChildNodes.Count - 1
            Dim j As Integer = 0
            For j = 0 To xmlDoc.ChildNodes(i).ChildNodes.Count - 1

                Dim pageName As String = xmlDoc.ChildNodes(i).ChildNodes(j).Name
                Dim k As Integer = 0

                For k = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes.Count - 1
                    Dim obj As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name

                    If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "DIALOGS" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "MENU" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "TOOLTIPS" Then
                        Exit For
                    Else
                        If (xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text") IsNot Nothing) Then
                            Try
                                LL.Fields.Add("Language File." + pageName.ToString() + "." + xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text").Value)
                            Catch
                            End Try
                        End If
                        Dim l As Integer = 0
                        For l = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes.Count - 1
                            Dim objName As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name
                            If (xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text") IsNot Nothing) Then
                                Try
                                    LL.Fields.Add("Language File." + pageName.ToString() + "." + obj.ToString() + "." + xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text").Value)
                                Catch
                                End Try
                            End If
                            Dim m As Integer = 0
                            For m = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes.Count - 1
                                If (xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text") IsNot Nothing) Then
                                    Try
                                        LL.Fields.Add("Language File." + pageName.ToString() + "." + obj.ToString() + "." + objName.ToString() + xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text").Value)
                                    Catch
                                    End Try
                                End If
                            Next
                        Next
                    End If
                Next
            Next
        Next


    End Sub


    Private Function getRowText(ByVal rowId As Object) As String
        ' Returns the text of the value, or an empty string for Nothing.
        If rowId IsNot Nothing Then
            Return rowId.ToString()
        Else
            Return ""
        End If
    End Function

End Class
