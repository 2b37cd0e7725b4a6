' A user control that lists the document links of one parent record in a grid bound to a private
' DataTable, and lets the user add stored files, file links or internet links and remove rows.
' BxUpdateFromSource loads links from DocumentLinkList into the table through BxPopulate, which
' also resets the pending add and delete lists, so the table becomes the working copy. Callers
' then use DocumentDataChanged to detect changes, and they collect new rows (DbCode 0) with
' GetAddDocumentLinkList, saved rows with GetUpdateDocumentLinkList and removed saved rows with
' GetDeleteDocumentLinkList. Every object built from the table takes parentCode and
' parentTypeCode, so callers must set those first. BeginEdit, CancelEdit and EndEdit lock or
' unlock the description column and refresh the button states.
Imports TalbedexLang

Namespace DataForm
Public Class DocumentLinkView

    ''' <summary>
    ''' Working table behind the grid. Its column order matches the IDX_ constants, and several
    ''' methods index it with the literals 0 to 5, so the order must not change.
    ''' </summary>
    Private dt As System.Data.DataTable
    ''' <summary>
    ''' Created empty by BxPopulate. GetAddDocumentLinkList appends the table's unsaved rows to it.
    ''' </summary>
    Private addDocumentLinkListArray As System.Collections.ArrayList
    ''' <summary>
    ''' Created empty by BxPopulate. butRemove_Click adds a DocumentLink for each removed row that
    ''' had a nonzero DbCode.
    ''' </summary>
    Private deleteDocumentLinkListArray As System.Collections.ArrayList

    ''' <summary>
    ''' Positions of the columns in dt and in the grid. They match because the grid generates its
    ''' columns from the bound table.
    ''' </summary>
    Const IDX_DESCRIPTION As Integer = 0
    Const IDX_NAME As Integer = 1
    Const IDX_FILEINDATABASE As Integer = 2
    Const IDX_SENDTOCALIBRATOR As Integer = 3
    Const IDX_DBCODE As Integer = 4
    Const IDX_FTDBCODE As Integer = 5

    ''' <summary>
    ''' Builds the six table columns with localized captions, binds the grid, then styles and sizes
    ''' the generated grid columns. DbCode and ftDbCode keep fixed names because they are never
    ''' shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        DocumentLinkList.Session = Talbedex.Session

        mnuFile.Text = LangMan.GetMenuText("mnuFile", "&File", LangMan.ReturnTextTypes.Universal)
        Me.mnuFileLink.Text = LangMan.GetMenuText("mnuFileLink", "&File Link", LangMan.ReturnTextTypes.Universal)
        Me.mnuInternetLink.Text = LangMan.GetMenuText("mnuInternetLink", "&Internet Link", LangMan.ReturnTextTypes.Universal)
        Me.DocumentGridView.Columns.Clear()
        dt = New System.Data.DataTable

        Dim strDocument, strName As System.Data.DataColumn
        Dim bFileInDatabase, bSendToCalibrator As System.Data.DataColumn

        strDocument = New System.Data.DataColumn(LangMan.GetFormText("DocumentLinkView", "colDocument", "Document description", LangMan.ReturnTextTypes.Universal), GetType(System.String))
        strDocument.MaxLength = 512
        ' Columns start read-only. BeginEdit unlocks only the description column, and
        ' CancelEdit and EndEdit lock it again.
        strDocument.ReadOnly = True
        dt.Columns.Add(strDocument)

        strName = New System.Data.DataColumn(LangMan.GetFormText("DocumentLinkView", "colName", "Name", LangMan.ReturnTextTypes.Universal), GetType(System.String))
        strName.MaxLength = 512
        strName.ReadOnly = True
        dt.Columns.Add(strName)

        bFileInDatabase = New System.Data.DataColumn(LangMan.GetFormText("DocumentLinkView", "colFileInDatabase", "File In Database", LangMan.ReturnTextTypes.Universal), GetType(System.Boolean))
        bFileInDatabase.ReadOnly = True
        dt.Columns.Add(bFileInDatabase)

        bSendToCalibrator = New System.Data.DataColumn(LangMan.GetFormText("DocumentLinkView", "colSendToCal", "Send To Calibrator", LangMan.ReturnTextTypes.Universal), GetType(System.Boolean))
        bSendToCalibrator.ReadOnly = True
        dt.Columns.Add(bSendToCalibrator)

        Dim dBDataColumn As DataColumn
        ' A DbCode of 0 marks a row that has not been saved yet. A nonzero value is the code of
        ' the stored link, and the delete, update and open logic read it.
        dBDataColumn = New DataColumn("DbCode", GetType(Integer))
        dBDataColumn.ReadOnly = True
        dt.Columns.Add(dBDataColumn)

        Dim ftDbDataColumn As DataColumn
        ' BxPopulate fills ftDbCode only when forceUpdateFromSource is on. It keeps the source
        ' link's code there so the stored file can still be fetched after DbCode is zeroed.
        ftDbDataColumn = New DataColumn("ftDbCode", GetType(Integer))
        ftDbDataColumn.ReadOnly = True
        dt.Columns.Add(ftDbDataColumn)

        ' Binding makes the grid create one column per table column, so the Columns(IDX_...) calls
        ' below depend on this line running first.
        Me.DocumentGridView.DataSource = dt

        Dim dcsDoc As System.Windows.Forms.DataGridViewCellStyle

        dcsDoc = New System.Windows.Forms.DataGridViewCellStyle
        dcsDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dcsDoc.ForeColor = System.Drawing.Color.Blue

        Me.DocumentGridView.Columns(IDX_NAME).DefaultCellStyle = dcsDoc

        ' Example: for a grid 450 wide, the description column gets 450 / 4.5 = 100 and the name
        ' column gets the rest, less the FileInDatabase column and 3. AddItem and the SizeChanged
        ' handler later use width / 5 instead.
        Me.DocumentGridView.Columns(IDX_DESCRIPTION).Width = CInt(DocumentGridView.Width / 4.5)
        Me.DocumentGridView.Columns(IDX_NAME).Width = DocumentGridView.Width - Me.DocumentGridView.Columns(IDX_DESCRIPTION).Width - Me.DocumentGridView.Columns(IDX_FILEINDATABASE).Width - 3

        ' These columns stay in the table, where the getter methods read them, but the user never
        ' sees them.
        Me.DocumentGridView.Columns(IDX_SENDTOCALIBRATOR).Visible = False
        Me.DocumentGridView.Columns(IDX_DBCODE).Visible = False
        Me.DocumentGridView.Columns(IDX_FTDBCODE).Visible = False

        For Each r As System.Windows.Forms.DataGridViewRow In DocumentGridView.Rows
            r.Height = 18
        Next

        ' Without a blank entry row, grid rows come only from AddItem and BxPopulate, so every row
        ' has all six values set.
        Me.DocumentGridView.AllowUserToAddRows = False

    End Sub

#Region " Business functions "

    Private _parentCode As Integer
    ''' <summary>
    ''' The setter also passes the value on to DocumentLinkList. The getter returns only the stored
    ''' field.
    ''' </summary>
    Property parentCode() As Integer
        Get
            parentCode = _parentCode
        End Get
        Set(ByVal Value As Integer)
            _parentCode = Value
            DocumentLinkList.parentCode = _parentCode
        End Set
    End Property

    Private _parentTypeCode As ValtaRa.Constants.ParentTypes
    ''' <summary>
    ''' As with parentCode, the setter keeps DocumentLinkList in step.
    ''' </summary>
    Property parentTypeCode() As ValtaRa.Constants.ParentTypes
        Get
            parentTypeCode = _parentTypeCode
        End Get
        Set(ByVal Value As ValtaRa.Constants.ParentTypes)
            _parentTypeCode = Value
            DocumentLinkList.ParentTypeCode = _parentTypeCode
        End Set
    End Property

    ''' <summary>
    ''' When True, BxUpdateFromSource reloads even while the host is editing. BxPopulate then turns
    ''' each loaded link into an unsaved row that remembers its old code in ftDbCode.
    ''' </summary>
    Private _forceUpdateFromSource As Boolean = False
    Property forceUpdateFromSource() As Boolean
        Get
            forceUpdateFromSource = _forceUpdateFromSource
        End Get
        Set(ByVal Value As Boolean)
            _forceUpdateFromSource = Value
        End Set
    End Property

#Region "Support Contained data aware controls"
    Public Overrides Sub BxUpdateFromSource()

        ' The reload runs when forced, when the control is not hosted in a DtViewBase, or when
        ' that host is not in edit mode. In every other case, rows the user is editing stay
        ' untouched.
        If (_forceUpdateFromSource = True) _
        Or Not (TypeOf Me.Parent Is RenmeNia.DtViewBase) _
        Or (TypeOf Me.Parent Is RenmeNia.DtViewBase AndAlso Not CType(Me.Parent, RenmeNia.DtViewBase).BxEditActiveFlag) Then

            MyBase.BxUpdateFromSource()
            ' The base refresh runs first, and only then is the table rebuilt from
            ' DocumentLinkList's objects.
            BxPopulate(Me.DocumentLinkList.GetObjects())
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Clears the table and adds one row per object, each cast to DocumentLink. Replacing both
    ''' pending lists afterwards discards any earlier adds and removals.
    ''' </summary>
    Private Sub BxPopulate(ByVal bxObjects As ValleRo.RenleRo.Base())

        dt.Rows.Clear()
        For Each doc As ValleRo.RenleRo.DocumentLink In bxObjects
            Dim DbCodeSource As Integer = 0
            ' Example: a loaded link with DbCode 42 becomes a row with DbCode 0 and ftDbCode 42.
            ' The object's own DbCode is also set to 0.
            If _forceUpdateFromSource = True Then
                DbCodeSource = doc.DbCode
                doc.DbCode = 0
            End If
            AddItem(doc.Description, doc.Name, doc.FileStoredInDatabase, doc.SendToCalibrator, doc.DbCode, DbCodeSource)
        Next
        Me.addDocumentLinkListArray = New System.Collections.ArrayList
        Me.deleteDocumentLinkListArray = New System.Collections.ArrayList
    End Sub

    ''' <summary>
    ''' Compares the objects held by DocumentLinkList with objects rebuilt from the table. A
    ''' different count means changed. Otherwise the objects are compared pair by pair in order with
    ''' DocumentLink.Equals, so the first mismatch, including a reordering, reports a change.
    ''' </summary>
    Public Function DocumentDataChanged() As Boolean
        Dim b As Boolean = False
        Dim iIdx As Integer = 0
        Dim RenleRoInForm() As ValleRo.RenleRo.DocumentLink
        RenleRoInForm = CType(Me.DocumentLinkList.GetObjects, ValleRo.RenleRo.DocumentLink())
        Dim RenleRoInView() As ValleRo.RenleRo.DocumentLink
        RenleRoInView = Me.GetAllDocumentLinkListFromTable
        If RenleRoInForm.Length <> RenleRoInView.Length Then
            b = True
        Else
            For Each doc As ValleRo.RenleRo.DocumentLink In RenleRoInView
                If iIdx > RenleRoInForm.Length - 1 Or Not doc.Equals(RenleRoInForm(iIdx)) Then
                    b = True
                    Exit For
                End If
                iIdx += 1
            Next doc
        End If
        DocumentDataChanged = b
    End Function

    ''' <summary>
    ''' Joins the loaded names with a trailing separator, for example "a.pdf; b.doc; ". An empty
    ''' list gives "".
    ''' </summary>
    Public Function GetBeforeDocumentList() As String
        Dim s As String = ""
        Dim RenleRoInForm() As ValleRo.RenleRo.DocumentLink
        RenleRoInForm = CType(Me.DocumentLinkList.GetObjects, ValleRo.RenleRo.DocumentLink())
        For Each doc As ValleRo.RenleRo.DocumentLink In RenleRoInForm
            s = s + doc.Name + "; "
        Next
        Return s
    End Function

    ''' <summary>
    ''' Same format as GetBeforeDocumentList, but built from the current table rows, so the two
    ''' strings can be compared.
    ''' </summary>
    Public Function GetAfterDocumentList() As String
        Dim s As String = ""
        Dim RenleRoInView() As ValleRo.RenleRo.DocumentLink
        RenleRoInView = Me.GetAllDocumentLinkListFromTable
        For Each doc As ValleRo.RenleRo.DocumentLink In RenleRoInView
            s = s + doc.Name + "; "
        Next
        Return s
    End Function

    ''' <summary>
    ''' Opens the add menu at the button's right edge. The File entry, which stores the file
    ''' content, is enabled only when the session's general settings allow storing files in the
    ''' database.
    ''' </summary>
    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click

        Dim p As New System.Drawing.Point()
        p.X = butAdd.Location.X + butAdd.Width
        p.Y = butAdd.Location.Y
        mnuFile.Enabled = CType(Talbedex.Session, BrideLia.Session).AppSettings.GeneralSettings.AllowFileStoringInDatabase
        addMenu.Show(Me, p)
    End Sub

    Private Sub mnuFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.Click
        ' True marks the new row as stored in the database, so its content is read from disk when
        ' the additions are collected.
        Call getFile(True)
    End Sub

    Private Sub mnuFileLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileLink.Click
        ' False keeps only the path, so the row behaves as a link.
        Call getFile(False)
    End Sub

    Private Sub mnuInternetLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInternetLink.Click

        ' The dialog takes this control's Text as its title. On OK it adds an unsaved row with
        ' both flags False, so the URL is kept as the name and is never loaded as content.
        Dim oFrm As New frmInternetLink
        oFrm.Text = Me.Text
        oFrm.StartPosition = FormStartPosition.CenterParent
        If oFrm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            AddItem(oFrm.txtDescription.Text, oFrm.txtInternetLink.Text, False, False, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' The chosen full path goes into the name cell, and a description is derived from the file
    ''' name without its extension. For example, "C:\docs\SiteReport.pdf" gives the description
    ''' "Site Report".
    ''' </summary>
    Private Sub getFile(ByVal AddFileToDataBase As Boolean)

        OpenFileDialog1.Title = LangMan.GetuniversalText("select_file", "Select File")
        OpenFileDialog1.Filter = "All files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Dim s As String = ProcessFileNameToDescription(System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName))
            AddItem(s, OpenFileDialog1.FileName, AddFileToDataBase, False, 0, 0)
        End If

        ' AddFileToDataBase: determine if the file is stored in database or only the pointer (file link / internet link )
    End Sub

    Private Function ProcessFileNameToDescription(ByVal sFileName As String) As String

        'This function tries to make a document description from the file
        'e.g.
        '  "2008_01_31_TALBEDEX_QuotationGP"
        '  will become "2008 01 31 TALBEDEX Quotation GP"
        '  "High_Volume_Route"
        '  will become "High Volume Route"

        'If whole string is upper-cased, return as it is (presumably an acronym)
        If sFileName = sFileName.ToUpper Then
            Return sFileName
        End If

        'Replace underscores with spaces
        sFileName = sFileName.Replace("_", " ")

        Dim s As New System.Text.StringBuilder
        Dim sIdx As String

        ' On any exception, the name with underscores already replaced is returned as it is.
        Try
            'Add spaces before upper case letters
            For iIdx As Integer = 0 To sFileName.Length - 1
                sIdx = sFileName.Substring(iIdx, 1)
                ' A character counts as upper case when ToUpper leaves it unchanged and it is not
                ' a digit. No extra space is added when the previous character is already a space.
                If sIdx = sIdx.ToUpper And Not Char.IsDigit(sIdx(0)) Then
                    If iIdx > 0 Then
                        If sFileName.Substring(iIdx - 1, 1) <> " " Then
                            s.Append(" ")
                        End If
                    End If
                End If
                s.Append(sIdx)
            Next
        Catch ex As Exception
            Return sFileName
        End Try

        ' Trim removes spaces that came from leading or trailing underscores, for example "_Draft"
        ' becomes "Draft".
        Return s.ToString.Trim

    End Function

    ''' <summary>
    ''' Appends a row in the table's column order, then reapplies the grid styling, widths, hidden
    ''' columns and row heights, and refreshes the buttons because the row count changed.
    ''' </summary>
    Private Sub AddItem(ByVal sDescription As String, ByVal sName As String, ByVal bFileInDatabase As Boolean, ByVal bSendToCalibrator As Boolean, ByVal DbCode As Integer, ByVal ftDbCode As Integer)
        dt.Rows.Add(New Object() {sDescription, sName, bFileInDatabase, bSendToCalibrator, DbCode, ftDbCode})
        Me.DocumentGridView.DataSource = dt

        Dim dcsDoc As System.Windows.Forms.DataGridViewCellStyle
        dcsDoc = New System.Windows.Forms.DataGridViewCellStyle
        dcsDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dcsDoc.ForeColor = System.Drawing.Color.Blue

        ' The literal indexes here are the same positions as IDX_NAME, IDX_DESCRIPTION,
        ' IDX_FILEINDATABASE and so on.
        Me.DocumentGridView.Columns(1).DefaultCellStyle = dcsDoc
        Me.DocumentGridView.Columns(0).Width = CInt(DocumentGridView.Width / 5)

        Me.DocumentGridView.Columns(1).Width = DocumentGridView.Width - Me.DocumentGridView.Columns(0).Width - Me.DocumentGridView.Columns(2).Width - 3

        Me.DocumentGridView.Columns(3).Visible = False
        Me.DocumentGridView.Columns(4).Visible = False
        Me.DocumentGridView.Columns(5).Visible = False

        Me.DocumentGridView.AllowUserToAddRows = False

        For Each r As System.Windows.Forms.DataGridViewRow In DocumentGridView.Rows
            r.Height = 18
        Next
        Me.ConfigButtons()
    End Sub

    ''' <summary>
    ''' Rebuilds one DocumentLink per table row, in table order, carrying the current parent code
    ''' and type and the row's DbCode (0 for unsaved rows). No file content is loaded.
    ''' DocumentDataChanged and GetAfterDocumentList use the result.
    ''' </summary>
    Public Function GetAllDocumentLinkListFromTable() As ValleRo.RenleRo.DocumentLink()

        Dim oArray As New ArrayList

        For Each myRow As System.Data.DataRow In dt.Rows
            Dim renleRo As New ValleRo.RenleRo.DocumentLink("", CInt(myRow.Item(4)))
            renleRo.ParentCode = Me.parentCode
            renleRo.ParentType = Me.parentTypeCode
            renleRo.Name = myRow.Item(1).ToString
            renleRo.Description = myRow.Item(0).ToString
            renleRo.SendToCalibrator = CBool(myRow.Item(3))
            renleRo.FileStoredInDatabase = CBool(myRow.Item(2))
            oArray.Add(renleRo)
        Next

        Return CType(oArray.ToArray(GetType(ValleRo.RenleRo.DocumentLink)), ValleRo.RenleRo.DocumentLink())

    End Function

    ''' <summary>
    ''' Like GetAllDocumentLinkListFromTable, but it attaches every link to NewParentCode and fills
    ''' FileToStore for each row marked as stored in the database. An exception from a database or
    ''' disk read reaches the caller.
    ''' </summary>
    Public Function GetAllDocumentLinkListWithStoredFileFromTable(ByVal NewParentCode As Integer) As ValleRo.RenleRo.DocumentLink()

        Dim oArray As New ArrayList

        For Each myRow As System.Data.DataRow In dt.Rows
            Dim renleRo As New ValleRo.RenleRo.DocumentLink("", CInt(myRow.Item(4)))
            renleRo.ParentCode = NewParentCode
            renleRo.ParentType = Me.parentTypeCode
            renleRo.Name = myRow.Item(1).ToString
            renleRo.Description = myRow.Item(0).ToString
            renleRo.SendToCalibrator = CBool(myRow.Item(3))
            renleRo.FileStoredInDatabase = CBool(myRow.Item(2))

            If renleRo.FileStoredInDatabase = True Then
                ' Content is fetched by the row's DbCode, then by ftDbCode, else from the path in the name cell.
                If CInt(myRow.Item(4)) <> 0 Then
                    renleRo.FileToStore = Me.DocumentLinkList.GetDocumentFromDatabase(CInt(myRow.Item(4)))
                ElseIf CInt(myRow.Item(5)) <> 0 Then
                    renleRo.FileToStore = Me.DocumentLinkList.GetDocumentFromDatabase(CInt(myRow.Item(5)))
                Else
                    renleRo.FileToStore = Me.GetFileFromDisk(myRow.Item(1).ToString)
                End If
            End If
            oArray.Add(renleRo)
        Next

        Return CType(oArray.ToArray(GetType(ValleRo.RenleRo.DocumentLink)), ValleRo.RenleRo.DocumentLink())

    End Function

    ''' <summary>
    ''' Returns only rows that are already saved (nonzero DbCode), with their current description
    ''' and flags but without file content.
    ''' </summary>
    Public Function GetUpdateDocumentLinkList() As ValleRo.RenleRo.DocumentLink()

        Dim oArray As New ArrayList
        For Each myRow As System.Data.DataRow In dt.Rows
            If CInt(myRow.Item(4)) <> 0 Then
                Dim renleRo As New ValleRo.RenleRo.DocumentLink("", CInt(myRow.Item(4)))
                renleRo.ParentCode = Me.parentCode
                renleRo.ParentType = Me.parentTypeCode
                renleRo.Name = myRow.Item(1).ToString
                renleRo.Description = myRow.Item(0).ToString
                renleRo.SendToCalibrator = CBool(myRow.Item(3))
                renleRo.FileStoredInDatabase = CBool(myRow.Item(2))
                oArray.Add(renleRo)
            End If
        Next

        Return CType(oArray.ToArray(GetType(ValleRo.RenleRo.DocumentLink)), ValleRo.RenleRo.DocumentLink())

    End Function

    ''' <summary>
    ''' Turns every unsaved row (DbCode 0) into a new DocumentLink.
    ''' </summary>
    Private Sub AddDocumentLinkToAddArray()
        For Each myRow As System.Data.DataRow In dt.Rows
            If CInt(myRow.Item(4)) = 0 Then
                Dim newDocument As New ValleRo.RenleRo.DocumentLink("", 0)
                newDocument.ParentCode = Me.parentCode
                newDocument.ParentType = Me.parentTypeCode
                newDocument.Description = myRow.Item(0).ToString
                newDocument.SendToCalibrator = CBool(myRow.Item(3))

                ' Stored files get their content from the ftDbCode record if one is set, otherwise
                ' from the path. The name is cut to the bare file name, for example
                ' "C:\docs\a.pdf" becomes "a.pdf".
                If CBool(myRow.Item(2)) = True Then

                    If CInt(myRow.Item(5)) <> 0 Then
                        newDocument.FileToStore = Me.DocumentLinkList.GetDocumentFromDatabase(CInt(myRow.Item(5)))
                    Else
                        newDocument.FileToStore = Me.GetFileFromDisk(myRow.Item(1).ToString)
                    End If
                    newDocument.FileStoredInDatabase = True
                    newDocument.Name = System.IO.Path.GetFileName(myRow.Item(1).ToString)
                Else
                    ' Links keep the full path or URL as their name and carry no content.
                    newDocument.FileToStore = Nothing
                    newDocument.FileStoredInDatabase = False
                    newDocument.Name = myRow.Item(1).ToString
                End If
                Me.addDocumentLinkListArray.Add(newDocument)
            End If
        Next
    End Sub

    Public Function GetAddDocumentLinkList() As ValleRo.RenleRo.DocumentLink()

        ' The array is refilled from the table before it is returned. The Nothing branch can be
        ' reached only if BxPopulate has not yet created the list.
        Me.AddDocumentLinkToAddArray()

        If Me.addDocumentLinkListArray IsNot Nothing Then

            Return CType(Me.addDocumentLinkListArray.ToArray(GetType(ValleRo.RenleRo.DocumentLink)), ValleRo.RenleRo.DocumentLink())
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the saved links removed since the last BxPopulate, or Nothing if BxPopulate has not
    ''' run yet.
    ''' </summary>
    Public Function GetDeleteDocumentLinkList() As ValleRo.RenleRo.DocumentLink()

        If Me.deleteDocumentLinkListArray IsNot Nothing Then

            Return CType(Me.deleteDocumentLinkListArray.ToArray(GetType(ValleRo.RenleRo.DocumentLink)), ValleRo.RenleRo.DocumentLink())
        End If

        Return Nothing

    End Function

    Private Sub OpenDocument()
        ' A current row with a non-empty name cell is required. Otherwise the control beeps and
        ' refreshes its buttons.
        If Me.DocumentGridView.CurrentCell IsNot Nothing AndAlso Me.DocumentGridView.CurrentCell.RowIndex >= 0 AndAlso Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_NAME).Value.ToString <> "" Then
            Me.Cursor = Cursors.WaitCursor
            Dim byteFile As Byte() = Nothing
            ' For stored files, the content is fetched by DbCode first and by ftDbCode second.
            ' Rows with neither code get no bytes.
            If CBool(Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_FILEINDATABASE).Value) Then
                If CInt(Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_DBCODE).Value) <> 0 Then
                    byteFile = Me.DocumentLinkList.GetDocumentFromDatabase(CInt(Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_DBCODE).Value))
                ElseIf CInt(Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_FTDBCODE).Value) <> 0 Then
                    byteFile = Me.DocumentLinkList.GetDocumentFromDatabase(CInt(Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_FTDBCODE).Value))
                End If
            End If

            Dim objProc As New System.Diagnostics.Process
            Dim objSInfo As New System.Diagnostics.ProcessStartInfo

            ' When no content was obtained, the name cell itself, a path or a URL, is handed to
            ' the shell.
            If byteFile Is Nothing OrElse byteFile.Length <= 0 Then
                objSInfo.FileName = Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_NAME).Value.ToString
            Else
                ' Example: the name "C:\docs\a.pdf" becomes the temp folder plus "a.pdf". An
                ' existing temp file with that name is overwritten.
                Dim tempDir As String = System.IO.Path.GetTempPath() & System.IO.Path.GetFileName(Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_NAME).Value.ToString)
                StreamFileToDisk(byteFile, tempDir)
                objSInfo.FileName = tempDir
                byteFile = Nothing
            End If
            objSInfo.WindowStyle = ProcessWindowStyle.Normal
            ' With ErrorDialog set, the shell shows its own message if the file cannot be opened.
            ' Exceptions from Start end in the empty Catch, and the process object is disposed
            ' either way.
            objSInfo.ErrorDialog = True
            ' The cursor is restored before the process starts, so a slow launch does not leave
            ' the wait cursor showing.
            Me.Cursor = Cursors.Default
            Try
                With objProc
                    .StartInfo = objSInfo
                    .Start()
                End With
            Catch ex As Exception
            Finally
                objProc.Dispose()
            End Try
        Else
            Beep()
            ConfigButtons()
        End If
    End Sub

    Private Sub StreamFileToDisk(ByVal ByteArray As Byte(), ByVal tempDir As String)

        ' FileMode.Create truncates any existing file before the bytes are written.
        Dim stream As New System.IO.FileStream(tempDir, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim writer As New System.IO.BinaryWriter(stream)

        writer.Write(ByteArray)
        writer.Flush()
        writer.Close()
        stream.Close()
    End Sub

    ''' <summary>
    ''' Double-clicking a cell opens the current row, as the Open button does.
    ''' </summary>
    Private Sub DocumentGridView_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DocumentGridView.CellContentDoubleClick
        OpenDocument()
    End Sub

    Private Sub butOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOpen.Click
        OpenDocument()
    End Sub

    Private Sub ConfigButtons()
        ' Remove needs rows, a current cell, edit mode and session permission for one action code.
        ' Open needs only rows and a current cell, so it also works outside edit mode.
        Me.butRemove.Enabled = DocumentGridView.Rows.Count > 0 AndAlso Me.BxEditActiveFlag AndAlso CType(Talbedex.Session, BrideLia.Session).ActionAllowed(-553) AndAlso Me.DocumentGridView.CurrentCell IsNot Nothing
        Me.butOpen.Enabled = DocumentGridView.Rows.Count > 0 AndAlso Me.DocumentGridView.CurrentCell IsNot Nothing
        ' Add needs edit mode and permission for the other action code, regardless of row count.
        Me.butAdd.Enabled = Me.BxEditActiveFlag And CType(Talbedex.Session, BrideLia.Session).ActionAllowed(-552)
    End Sub

    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click
        If Me.DocumentGridView.CurrentCell IsNot Nothing Then
            ' Only the DbCode is read, before the row is removed. The grid is bound to dt, so
            ' removing the grid row also removes it from the table.
            Dim Link As New ValleRo.RenleRo.DocumentLink("", CInt(Me.DocumentGridView.Rows(Me.DocumentGridView.CurrentCell.RowIndex).Cells(IDX_DBCODE).Value))
            Me.DocumentGridView.Rows.RemoveAt(Me.DocumentGridView.CurrentCell.RowIndex)
            ' Unsaved rows simply disappear. Only saved rows need a delete request.
            If Link.DbCode <> 0 Then
                Me.deleteDocumentLinkListArray.Add(Link)
            End If
        End If
        ConfigButtons()
    End Sub

    Private Sub lstwDocuments_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ConfigButtons()
    End Sub

    Private Sub DocumentGridView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentGridView.SizeChanged
        ' Keeps the description column at one fifth of the width and gives the rest to the name
        ' column. For example, a width of 500 gives 100 for the description and 500 - 100 - column
        ' 2 - 3 for the name.
        Me.DocumentGridView.Columns(0).Width = CInt(DocumentGridView.Width / 5)
        Me.DocumentGridView.Columns(1).Width = DocumentGridView.Width - Me.DocumentGridView.Columns(0).Width - Me.DocumentGridView.Columns(2).Width - 3
    End Sub

    ''' <summary>
    ''' Unlocks only the description column, in both the table and the grid, and only when the
    ''' session allows either of the two action codes used in ConfigButtons. The column-count checks
    ''' prevent indexing before the columns exist.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ConfigButtons()
        If dt.Columns.Count > 0 AndAlso Me.DocumentGridView.Columns.Count > 0 AndAlso (CType(Talbedex.Session, BrideLia.Session).ActionAllowed(-552) Or CType(Talbedex.Session, BrideLia.Session).ActionAllowed(-553)) Then
            dt.Columns(0).ReadOnly = False
            Me.DocumentGridView.Columns(0).ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Cancelling relocks the description column in the grid and the table. The rows are not
    ''' reloaded.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        ConfigButtons()
        If dt.Columns.Count > 0 AndAlso Me.DocumentGridView.Columns.Count > 0 Then
            Me.DocumentGridView.Columns(0).ReadOnly = True
            dt.Columns(0).ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Ending the edit relocks the description column in the same way as CancelEdit.
    ''' </summary>
    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        ConfigButtons()
        If dt.Columns.Count > 0 AndAlso Me.DocumentGridView.Columns.Count > 0 Then
            Me.DocumentGridView.Columns(0).ReadOnly = True
            dt.Columns(0).ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the rows but leaves the pending add and delete lists as they are, then enters edit
    ''' mode for the new record.
    ''' </summary>
    Public Overrides Sub CreateNew()
        Me.dt.Rows.Clear()
        BeginEdit()
    End Sub

    Public Function GetFriendlyName() As String
        Return ToString()
    End Function

    ''' <summary>
    ''' Returns the localized caption that GetFriendlyName also uses.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("DocumentLinkView", "Document Links", LangMan.ReturnTextTypes.Universal)
    End Function

    ''' <summary>
    ''' Reads the whole file into one array sized from the stream length. A missing or locked file
    ''' raises an exception from the FileStream constructor.
    ''' </summary>
    Public Function GetFileFromDisk(ByVal filePath As String) As Byte()
        Dim stream As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim reader As New System.IO.BinaryReader(stream)
        Dim fileContent As Byte()
        fileContent = reader.ReadBytes(CInt(stream.Length))
        reader.Close()
        stream.Close()
        Return fileContent
    End Function

#End Region

End Class
End Namespace
