' Lets the user pick a stored report layout, print or preview it through List & Label, and open
' the List & Label designer to change an existing layout or create a new one. The constructor
' fills the layout combo box. When the form is first shown, InitializeVariables defines the dummy
' field set, keeps a copy of it in defaultFieldsArray and enables the buttons. PrintObjects and
' Design both copy the chosen layout's data into a temporary .lst file, reset recordArray, call
' LL_DefineFields and hand the file to the engine. Design also writes any saved changes back
' through reportLayoutServices. GetReportVariables loads the recordArray those passes use, and
' Dispose clears the report cache that the constructor also clears.
Imports System.IO
Imports ValleRo
Imports ValtaRa
Imports TalbedexLang
Imports combit.ListLabel20

Partial Public Class frmPrintReport
    Inherits EvdeVo.frmBase

#Region "Private Variables"
    Private _iProgress As Integer = 0
    Private _userId As String
    ''' <summary>
    ''' The dummy and the real element arguments differ only in their second constructor value. The
    ''' dummy set serves the designer and the first definition pass; the real set serves each list
    ''' item while printing.
    ''' </summary>
    Private _defineDummyElements As DefineElementsEventArgs = New DefineElementsEventArgs(0, True, 0, False, False)
    Private _defineElements As DefineElementsEventArgs = New DefineElementsEventArgs(0, False, 0, False, False)
    Private _showUTCOffset As Boolean
    ''' <summary>
    ''' Starts empty and changes only through SetUncertaintyDecimals.
    ''' </summary>
    Private _uncertaintyDecimals As String = ""
    ''' <summary>
    ''' Read once, when the form is constructed, so a later change to the global setting does not
    ''' reach an open dialog.
    ''' </summary>
    Private _bRoundAwayFromZero As Boolean = ValtaRa.Value.UseAwayFromZeroRounding
    Private components As System.ComponentModel.IContainer
#End Region

#Region "New & Dispose & InitializeComponent"
    ''' <summary>
    ''' InitializeComponent must run before any control is touched. The Design button stays disabled
    ''' until InitializeVariables has run from the Shown handler, so the designer never opens before
    ''' defaultFieldsArray exists.
    ''' </summary>
    Public Sub New(ByVal userID As String, ByVal session As ValleRo.IDataConnection, ByVal reportServices As ValleRo.IReportServices, ByVal reportLayoutServices As ValleRo.IReportLayoutServices, ByVal closedEventHandler As System.EventHandler, ByVal design As Boolean, ByVal showAverage As Boolean, ByVal bELVILIXLigthVersion As Boolean, ByVal showUTCOffset As Boolean)
        MyBase.New(session, reportServices, reportLayoutServices, closedEventHandler, design, showUTCOffset)

        Me.Cursor = Cursors.WaitCursor
        _userId = userID
        _showAverage = showAverage
        _showUTCOffset = showUTCOffset

        InitializeComponent()
        Me.butDesign.Enabled = False
        ' The cache is cleared here and again in Dispose, so each dialog starts with a fresh
        ' cache.
        reportServices.ClearCache()
        Try
            ' Invalid names are reset before the list is fetched and read afterwards, so the
            ' warning below refers to this population.
            reportLayoutServices.ClearInvalidLayoutNames()
            'Populate Layout names
            CboLayout.Items.AddRange(reportLayoutServices.GetReportList())
            'Check if invalid layout names exists
            If reportLayoutServices.GetInvalidLayoutNames <> "" Then
                ' The names are framed by blank lines because the text replaces the %1 placeholder
                ' inside a longer sentence.
                Dim Invalids As String = System.Environment.NewLine & System.Environment.NewLine & reportLayoutServices.GetInvalidLayoutNames & System.Environment.NewLine
                Dim sErrorMessage As String = LangMan.GetDialogText("list_population_error", "The Layout name(s): %1The Layout name(s) contains invalid characters and will not be displayed. Please, contact Northwind Help Desk (support@northwind.example).", Invalids)
                System.Windows.Forms.MessageBox.Show(sErrorMessage, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' The first layout is preselected. An empty list only triggers the notice outside
            ' design mode, because in design mode a new layout can still be created through
            ' Design.
            If CboLayout.Items.Count > 0 Then
                CboLayout.SelectedIndex = 0
            ElseIf Not design Then
                'Production Database
                'Only allow to design layouts
                Me.Cursor = Cursors.Default
                Dim Caption As String = LangMan.GetuniversalText("Report_layout_missing_header", "Report Layouts missing")
                Dim Msg As String = LangMan.GetDialogText("Report_layout_missing", "There are no report layouts available for this report type in this database. Import them from the ELVILIX installation source by using menu commands: File, Import, Document Layouts...")
                MessageBox.Show(Msg, Caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch
        End Try

        ' Reached even when filling the layouts threw, because the empty Catch above discards the
        ' error. The average-only box shows only when the full version is used and showAverage is
        ' True, and it starts disabled.
        Me.chkResults.Visible = Not bELVILIXLigthVersion
        Me.chkAVGOnly.Visible = Not bELVILIXLigthVersion And _showAverage
        Me.chkAVGOnly.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The report cache is cleared only on an explicit Dispose (disposing True), not during
    ''' finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            reportServices.ClearCache()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmPrintReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Name = "frmPrintReport"
        Text = "Print Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Runs once, from the Shown handler. It sets two engine options, one of them from the current
    ''' culture's LCID, and defines the dummy fields. It then makes sure recordArray exists and
    ''' copies it into defaultFieldsArray, which Design uses when the list view is empty.
    ''' </summary>
    Private Sub InitializeVariables()
        LL.Core.LlSetOption(CType(65, LlOption), Globalization.CultureInfo.CurrentCulture.LCID)
        LL.Core.LlSetOption(CType(47, LlOption), 1)
        LL_DefineFields(LL, _defineDummyElements)
        ' With nothing selected the pass may find no joint; the dummy set is then read for an empty
        ' joint, as frmPrintCert reads it for an empty result.
        If recordArray Is Nothing Then GetReportVariables(New BxData.JointObj(0, 0, 0, 0), New RenleRo.Result("", -1, -1, 1, 0, 0, False), -1, -1, True, True)
        ' The copy is taken through ObjCloner.DeepCopy, so later code that sets recordArray to
        ' Nothing leaves defaultFieldsArray in place.
        defaultFieldsArray = CType(ValtaRa.ObjCloner.DeepCopy(recordArray), BxData.RecordObj())

        ' With an empty list view, Print and Preview keep their designer state. Design is enabled
        ' in both cases.
        If BxObjectListView1.Items.Count > 0 Then
            Me.butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
            Me.butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
        End If
        Me.butDesign.Enabled = True
    End Sub

    ''' <summary>
    ''' Refresh paints the form before the slow initialization runs under the wait cursor.
    ''' </summary>
    Private Sub frmPrintReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        Me.Cursor = Cursors.WaitCursor
        InitializeVariables()
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Layout text for a single text object printing "LIMITED DEMO" in 72-point light-grey Arial.
    ''' PrintObjects inserts it into the layout data when the database is a limited demo.
    ''' </summary>
    Private limitedDemo As String = _
            "[Object]" & vbCrLf & _
            " ObjectID=1" & vbCrLf & _
            " ObjectName=Text" & vbCrLf & _
            " Locked=FALSE" & vbCrLf & _
            " LinkID=13" & vbCrLf & _
            " LinkToID=0" & vbCrLf & _
            " LinkMode=32" & vbCrLf & _
            " LinkTest=-22792" & vbCrLf & _
            " LayerID=0" & vbCrLf & _
            " GroupID=0" & vbCrLf & _
            " Identifier=" & vbCrLf & _
            " Condition=True" & vbCrLf & _
            " UserLocked=False" & vbCrLf & _
            " WrapBefore=False" & vbCrLf & _
            " Position/Left=7000" & vbCrLf & _
            " Position/Top=25000" & vbCrLf & _
            " Position/Width=197000" & vbCrLf & _
            " Position/Height=32000" & vbCrLf & _
            " Direction=0" & vbCrLf & _
            " bFill=False" & vbCrLf & _
            " BkColor=RGB(0,0,0)" & vbCrLf & _
            " Frame/Layout=0" & vbCrLf & _
            " Frame/Left/Line=False" & vbCrLf & _
            " Frame/Top/Line=False" & vbCrLf & _
            " Frame/Right/Line=False" & vbCrLf & _
            " Frame/Bottom/Line=False" & vbCrLf & _
            " bPageWrap=False" & vbCrLf & _
            " bBottomAligned=False" & vbCrLf & _
            " [@Lines]" & vbCrLf & _
            "  {" & vbCrLf & _
            "   [Lines]" & vbCrLf & _
            "   {" & vbCrLf & _
            "    [Line]" & vbCrLf & _
            "    {" & vbCrLf & _
            "     [Font]" & vbCrLf & _
            "      {" & vbCrLf & _
            "       Default=False" & vbCrLf & _
            "       FaceName=""Arial""" & vbCrLf & _
            "       GdiCharSet=0" & vbCrLf & _
            "       Size=72" & vbCrLf & _
            "       Width=0" & vbCrLf & _
            "       Bold=False" & vbCrLf & _
            "       Italic=False" & vbCrLf & _
            "       Underline=False" & vbCrLf & _
            "       Strikeout=False" & vbCrLf & _
            "       Color=RGB(192,192,192)" & vbCrLf & _
            "       PitchAndFamily=34" & vbCrLf & _
            "       OutPrecision=3" & vbCrLf & _
            "      }" & vbCrLf & _
            "     Align=0" & vbCrLf & _
            "     Adjusted=False" & vbCrLf & _
            "     Uneraseable=False" & vbCrLf & _
            "     LineWrap=1" & vbCrLf & _
            "     PageWrapAllowed=True" & vbCrLf & _
            "     SpaceOptimization=True" & vbCrLf & _
            "     Spacing.Paragraph=0" & vbCrLf & _
            "     Spacing.Line=0" & vbCrLf & _
            "     OutputFormatter=" & vbCrLf & _
            "     Text=""LIMITED DEMO""" & vbCrLf & _
            "     Tab=0" & vbCrLf & _
            "     TabAlign=0" & vbCrLf & _
            "    }" & vbCrLf & _
            "  }" & vbCrLf & _
            " }" & vbCrLf

    ''' <summary>
    ''' Set from the export settings just before defineProperties is called in PrintObjects.
    ''' </summary>
    Private EXPORTVAR1 As String = ""
    Private EXPORTVAR2 As String = ""
    ''' <summary>
    ''' Snapshot of the dummy record set taken in InitializeVariables. Design restores recordArray
    ''' from it when the list view has no items.
    ''' </summary>
    Public Property defaultFieldsArray() As BxData.RecordObj()


    Public Sub SetUncertaintyDecimals(ByVal uncertaintyDecimals As String)
        _uncertaintyDecimals = uncertaintyDecimals
    End Sub

    ''' <summary>
    ''' A dummy request returns at once when recordArray is already loaded, so dummy data is fetched
    ''' only once. Any other call drops the array and reloads it, through GetPosReportVariables when
    ''' pos is True and GetDevReportVariables otherwise. For example, InitializeVariables loads the
    ''' dummy set only when recordArray is Nothing, and a second dummy call keeps that set.
    ''' </summary>
    Public Overrides Sub GetReportVariables(ByVal Joint As ValleRo.BxData.JointObj, ByVal repeatObj As ValleRo.RenleRo.Result, ByVal testPointCode As Integer, ByVal nominalTestPointCode As Integer, ByVal dummy As Boolean, ByVal pos As Boolean)
        If dummy And Not recordArray Is Nothing Then Exit Sub
        If Not recordArray Is Nothing Then recordArray = Nothing
        If pos Then
            recordArray = reportServices.GetPosReportVariables(_userId, _session, Joint, repeatObj, testPointCode, nominalTestPointCode, dummy, True)
        Else
            recordArray = reportServices.GetDevReportVariables(_userId, _session, Joint, repeatObj, testPointCode, nominalTestPointCode, dummy, True)
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected layout to a temporary file and, when enabled, sets the export file name
    ''' and path. It then starts a job with a progress box, checks the export names, defines fields
    ''' once per list-view item, ends the job and shows the preview. Any exception is shown to the
    ''' user and the temporary file is removed.
    ''' </summary>
    Public Overrides Sub PrintObjects(ByVal preview As Boolean)
        ' The file name is fixed, so the old file is deleted first: FileMode.CreateNew throws if
        ' the file exists.
        Dim exportFile As String = Path.GetTempPath & "layout.lst"
        Dim returnPrint As Integer
        Dim bPrinting As Boolean = False
        Me.Cursor = Cursors.WaitCursor

        Try

            Dim properties As ExportLayoutSettings = GetExportLayoutSettings(ReportTypes.Report)
            If File.Exists(exportFile) Then File.Delete(exportFile)
            ClearFields()
            ClearVariables()

            ' _en is placed on the first list item before the dummy definition pass.
            _en = Me.BxObjectListView1.Items.GetEnumerator()
            _en.Reset()
            _en.MoveNext()
            If properties.useExportSettings = True Then
                'Export value is neccessary only for MLC documents
                recordArray = Nothing
            Else
                recordArray = Nothing
            End If
            ' recordArray was set to Nothing just above, so this pass starts without loaded
            ' variables.
            LL_DefineFields(LL, _defineDummyElements)
            Using sw As New IO.StreamWriter(IO.File.Open(exportFile, IO.FileMode.CreateNew), System.Text.Encoding.Default)
                Dim FileData As String
                FileData = reportLayoutServices.GetFileData(False, CboLayout.SelectedItem)
                If Connection.LimitedDemoVersionDb Then
                    ' InStrRev returns the 1-based start of the last "[Object]" block, and Insert
                    ' takes a 0-based index, hence iPos - 1. For example, a match at position 500
                    ' inserts at index 499, right before that block. Data with no "[Object]" gives
                    ' iPos 0, and Insert(-1) then throws into the Catch below.
                    Dim iPos As Integer = InStrRev(FileData, "[Object]")
                    FileData = FileData.Insert(iPos - 1, limitedDemo)
                End If
                sw.Write(FileData)
                sw.Flush()
                sw.Close()
            End Using

            'Export Settings
            Dim exportVariable As String = ""
            If properties.useExportSettings = True Then
                EXPORTVAR1 = properties.variable1
                EXPORTVAR2 = properties.variable2
                defineProperties()
                Dim dateString As String = ""
                If properties.dateFormat <> "" Then
                    dateString = Format(Now, properties.dateFormat)
                End If
                ' The export file name is ExportVariable1, constant1, ExportVariable2, the date
                ' and constant2 joined in that order. The date part is empty when no dateFormat is
                ' set; a format of "yyyyMMdd" adds eight digits.
                exportVariable = ExportVariable1 & properties.constant1 & ExportVariable2 & dateString & properties.constant2
                LL.Core.LlXSetParameter(LlExtensionType.Export, properties.exportType, "Export.File", exportVariable)
                LL.Core.LlXSetParameter(LlExtensionType.Export, properties.exportType, "Export.Path", properties.exportPath)
                ' CInt(True) is -1 in Visual Basic, so Math.Abs turns True into "1" and False into
                ' "0".
                LL.Core.LlXSetParameter(LlExtensionType.Export, properties.exportType, "Export.Quiet", CStr(Math.Abs(CInt(properties.quietExport))))
            End If
            ' Preview uses preview mode. Any other run uses export mode and shows the options
            ' dialog, except when the export settings turn the dialog off; then the export type is
            ' set directly as an option string.
            If preview = True Then
                LL.Core.LlPrintWithBoxStart(LlProject.List, exportFile, LlPrintMode.Preview, CType(2, LlBoxType), Me.Handle, LangMan.GetuniversalText("PrintingPreview", "Printing to Preview"))
            Else
                LL.Core.LlPrintWithBoxStart(LlProject.List, exportFile, LlPrintMode.Export, CType(2, LlBoxType), Me.Handle, LangMan.GetuniversalText("Printing", "Printing"))
                If properties.useExportSettings = True Then
                    If properties.showDialog = True Then
                        LL.Core.LlPrintOptionsDialog(Me.Handle, "")
                    Else
                        LL.Core.LlPrintSetOptionString(CType(2, LlPrintOptionString), properties.exportType)
                    End If
                Else
                    LL.Core.LlPrintOptionsDialog(Me.Handle, "")
                End If
            End If
            ' From here on a job is open, and the Catch uses this flag to decide whether
            ' LlPrintEnd is still needed.
            bPrinting = True
            ' Read after the options dialog, because that dialog can change it. The value 2 later
            ' opens the preview; the values 4 and 8 trigger the export name checks.
            returnPrint = LL.Core.LlPrintGetOption(CType(13, LlPrintOption))

            If properties.useExportSettings = True AndAlso (returnPrint = 4 Or returnPrint = 8) Then
                ' ValidateFileName and ValidatePath return the offending characters, or an empty
                ' string when there are none. Throwing here stops the job before any item is
                ' printed.
                Dim Invalids As String = ValidateFileName(exportVariable)

                If Invalids <> "" Then
                    Throw New System.Exception(LangMan.GetDialogText("print_invalid_filename", "The file name used when exporting contains the invalid character: ") & Invalids)
                End If

                Invalids = ValidatePath(properties.exportPath)

                If Invalids <> "" Then
                    Throw New System.Exception(LangMan.GetDialogText("print_invalid_path", "The path used when exporting contains the invalid character: ") & Invalids)
                End If
            End If

            ' The enumerator is reset so the loop starts again from the first item. Each item
            ' clears recordArray so its definition pass loads that item's variables.
            Dim i As Integer = 0
            _en.Reset()
            LL.Core.LlPrint()
            While _en.MoveNext()
                i += 1
                ' Percent done is i divided by the item count. With 3 items the box shows 33, 67
                ' and then 100.
                LL.Core.LlPrintSetBoxText(LangMan.GetuniversalText("Printing", "Printing") & "...", CType((i / BxObjectListView1.Items.Count) * 100, Integer))
                recordArray = Nothing
                LL_DefineFields(LL, _defineElements)
            End While
            ' The job must be closed before the preview file is displayed or deleted.
            LL.Core.LlPrintEnd(0)
            bPrinting = False

            Me.Cursor = Cursors.Default
            If returnPrint = 2 Then
                ' The preview files are shown and then removed, and the .lst file is deleted after
                ' that.
                LL.Core.LlPreviewDisplay(exportFile, "", Me.Handle)
                LL.Core.LlPreviewDeleteFiles(exportFile, "")
            End If

            If System.IO.File.Exists(exportFile) Then System.IO.File.Delete(exportFile)
        Catch ex As System.Exception
            ' Error text is shown as information. An open job is ended unless the engine raised a
            ' user-abort exception. Failure to delete the temporary file is ignored.
            Me.Cursor = Cursors.Default
            System.Windows.Forms.MessageBox.Show(ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If bPrinting And Not TypeOf ex Is combit.ListLabel20.LL_User_Aborted_Exception Then
                'this line is ok, have to close al forms
                LL.Core.LlPrintEnd(0)
                bPrinting = False
            End If
            Try
                If System.IO.File.Exists(exportFile) Then System.IO.File.Delete(exportFile)
            Catch
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected layout, or nothing for a new one, into a temporary file and opens the
    ''' designer on it. It notes the file's last-write time. Afterwards it saves the file back only
    ''' when the layout is new or the time has changed. A new layout is inserted under a generated
    ''' key and the combo box is reloaded. An existing one is written back to the selected entry.
    ''' </summary>
    Public Overrides Sub Design(ByVal bNew As Boolean, Optional ByVal LayoutName As String = "", Optional ByVal Layoutdescription As String = "")
        Dim FileName As String, designFile As String
        Dim LastWrite As DateTime

        Try

            ' In a limited demo database two designer actions are blocked before the designer
            ' opens.
            If Connection.LimitedDemoVersionDb = True Then
                LL.DesignerWorkspace.ProhibitedActions.Add(CType(514, LlDesignerAction))
                LL.DesignerWorkspace.ProhibitedActions.Add(CType(515, LlDesignerAction))
            End If

            ' With no layouts and bNew False, nothing happens.
            If CboLayout.Items.Count > 0 Or bNew = True Then
                Me.Cursor = Cursors.WaitCursor
                _en = Me.BxObjectListView1.Items.GetEnumerator()
                _en.Reset()
                _en.MoveNext()

                If LayoutName <> "" Then
                    ' A named layout gets a temporary file of that name, which the error message
                    ' below refers to.
                    designFile = IO.Path.GetTempPath & LayoutName
                Else
                    designFile = IO.Path.GetTempPath & "tempfile.lst"
                End If

                If File.Exists(designFile) Then File.Delete(designFile)

                ' New and nothing selected: the designer starts on an empty file. New with a
                ' layout selected: that layout is the starting point and is saved under the new
                ' name.
                If bNew = True And _
                    CboLayout.SelectedIndex = -1 Then
                Else
                    FileName = reportLayoutServices.GetFileData(False, CboLayout.SelectedItem)
                    Dim sw As New IO.StreamWriter(IO.File.Open(designFile, IO.FileMode.CreateNew), System.Text.Encoding.Default)
                    sw.Write(FileName)

                    sw.Flush()
                    sw.Close()
                    ' LastWrite is compared after the designer closes, to see whether the user
                    ' saved. For a brand-new layout it stays unset, but bNew alone forces the
                    ' save.
                    LastWrite = File.GetLastWriteTime(designFile)
                End If
                LL.Core.LlSetOption(CType(9, LlOption), -1)

                ' With items present, recordArray is reloaded by the definition pass. With none,
                ' the snapshot from InitializeVariables supplies the fields.
                If BxObjectListView1.Items.Count > 0 Then
                    recordArray = Nothing
                Else
                    recordArray = defaultFieldsArray
                End If
                LL_DefineFields(LL, _defineDummyElements)

                If bNew = True And _
                   CboLayout.SelectedIndex = -1 Then
                    ' A new layout with nothing selected uses a different project value than the
                    ' existing-layout call below.
                    LL.Core.LlDefineLayout(Me.Handle, "Report", CType(32770, LlProject), designFile)
                Else
                    LL.Core.LlDefineLayout(Me.Handle, "Report", LlProject.List, designFile)
                End If
                LL.Core.LlSetOption(CType(9, LlOption), -1)

                Me.Cursor = Cursors.Default
                If File.Exists(designFile) = True Then
                    If bNew = True Or LastWrite <> File.GetLastWriteTime(designFile) Then
                        Dim myStreamReader As New IO.StreamReader(designFile, System.Text.Encoding.Default)
                        FileName = myStreamReader.ReadToEnd()
                        myStreamReader.Close()
                        If bNew = True Then
                            Try
                                ' The key is "CBO-", then the report type, a hyphen, and the
                                ' layout name after Helpers.RemoveSpecialCharacters.
                                Dim newLayout As New ValleRo.BxData.ReportItem _
                                     (LayoutName, Layoutdescription, 0, "CBO-" & ReportTypes.Report & "-" & Helpers.RemoveSpecialCharacters(LayoutName))
                                reportLayoutServices.InsertReport(False, newLayout, ReportTypes.Report, FileName)
                                CboLayout.Items.Clear()
                                CboLayout.Items.AddRange(reportLayoutServices.GetReportList())
                                ' After the reload the first entry is selected, not necessarily
                                ' the layout just inserted.
                                If CboLayout.Items.Count > 0 Then CboLayout.SelectedIndex = 0
                            Catch
                                ' Exit Sub skips the delete below, so the temporary file stays in
                                ' place as the message says.
                                MessageBox.Show(LangMan.GetDialogText("print_error_saving", "Error saving new layout, ") & designFile & LangMan.GetDialogText("print_error_saving2", " saved in temp-directory"))
                                Exit Sub
                            End Try
                        Else

                            reportLayoutServices.PutFileData(False, CboLayout.SelectedItem, FileName)
                        End If
                    End If
                End If
                ' The temporary file is removed once its data has been stored, or when nothing was
                ' saved.
                If File.Exists(designFile) Then File.Delete(designFile)
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Any failure during design, including a failed write back, is only reported, and the
            ' dialog stays open.
            System.Windows.Forms.MessageBox.Show("Information: " & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
#End Region

#Region "Report Field Variables"
    ''' <summary>
    ''' The fields below come in pairs with the prefixes _CUR_ and _CLB_, holding the same attribute
    ''' once under each prefix. The string code fields start as Nothing.
    ''' </summary>
    Dim _CalInputUnit As String
    Dim _CalOutputUnit As String
    Dim _CalReferenceSideOut As Integer
    Dim _CurrentInputUnit As String
    Dim _CurrentOutputUnit As String
    Dim _CurrentReferenceSideOut As Integer

    Dim _EventClassCode As Integer

    Dim _CLB_ERRORRESOLUTIONCODE As String
    Dim _CLB_ERRORTYPECODE As String
    Dim _CUR_ERRORTYPECODE As String

    Dim _IN_DIOMCODE As String
    Dim _OUT_DIOMCODE As String
    Dim _IN_CATEGORYCODE As String
    Dim _OUT_CATEGORYCODE As String
    Dim _IN_QUANTITYCODE As String
    Dim _OUT_QUANTITYCODE As String
    Dim _IN_PTYPECODE As String
    Dim _OUT_PTYPECODE As String
    Dim _IN_WIRECOUNTCODE As String
    Dim _OUT_WIRECOUNTCODE As String
    Dim _IN_RJMODECODE As String
    Dim _OUT_RJMODECODE As String
    Dim _IN_WAVEFORMCODE As String
    Dim _OUT_WAVEFORMCODE As String
    Dim _IN_EXTWIRECOUNTCODE As String
    Dim _OUT_EXTWIRECOUNTCODE As String
    Dim _IN_CONTACTTYPECODE As String
    Dim _OUT_CONTACTTYPECODE As String

    Dim _CLB_IN_DIOMCODE As String
    Dim _CLB_OUT_DIOMCODE As String
    Dim _CLB_IN_CATEGORYCODE As String
    Dim _CLB_OUT_CATEGORYCODE As String
    Dim _CLB_IN_QUANTITYCODE As String
    Dim _CLB_OUT_QUANTITYCODE As String
    Dim _CLB_IN_PTYPECODE As String
    Dim _CLB_OUT_PTYPECODE As String
    Dim _CLB_IN_WIRECOUNTCODE As String
    Dim _CLB_OUT_WIRECOUNTCODE As String
    Dim _CLB_IN_RJMODECODE As String
    Dim _CLB_OUT_RJMODECODE As String
    Dim _CLB_IN_WAVEFORMCODE As String
    Dim _CLB_OUT_WAVEFORMCODE As String
    Dim _CLB_IN_EXTWIRECOUNTCODE As String
    Dim _CLB_OUT_EXTWIRECOUNTCODE As String
    Dim _CLB_IN_CONTACTTYPECODE As String
    Dim _CLB_OUT_CONTACTTYPECODE As String

    Dim _CUR_INTERVALUNITCODE As String
    Dim _CLB_INTERVALUNITCODE As String

    Dim _CUR_ACCEPTANCECODE As String
    Dim _CLB_ACCEPTANCECODE As String

    Dim _CUR_LOOPSUPPLYCODE As String
    Dim _CLB_LOOPSUPPLYCODE As String
    Dim _CUR_INPUTLOOPSUPPLYCODE As String
    Dim _CLB_INPUTLOOPSUPPLYCODE As String

    Dim _CUR_REFERENCESIDECODE As String
    Dim _CLB_REFERENCESIDECODE As String

    Dim _CUR_STARTDATEMODECODE As String
    Dim _CLB_STARTDATEMODECODE As String

    Dim _CUR_INTERVALMODECODE As String
    Dim _CLB_INTERVALMODECODE As String

    Dim _CUR_SWSETERRDIRCODE As String
    Dim _CLB_SWSETERRDIRCODE As String

    Dim _CUR_SWRESETERRDIRCODE As String
    Dim _CLB_SWRESETERRDIRCODE As String

    Dim _CUR_DELAYUNITCODE As String
    Dim _CLB_DELAYUNITCODE As String

    Dim _CUR_SCALEECCENTRICITYUNCERTAINTYCODE As String
    Dim _CLB_SCALEECCENTRICITYUNCERTAINTYCODE As String

    Dim _CUR_SCALEACCURACYCLASSCODE As String
    Dim _CLB_SCALEACCURACYCLASSCODE As String

    Dim _CUR_SCALEMASSCODE As String
    Dim _CLB_SCALEMASSCODE As String

    Dim _CUR_SWFINALRAMPDELAYUNITCODE As String
    Dim _CLB_SWFINALRAMPDELAYUNITCODE As String

    Dim _CUR_SWPRESCANPOINTDELAYUNITCODE As String
    Dim _CLB_SWPRESCANPOINTDELAYUNITCODE As String

    Dim _CUR_SWTRAVELTIMEUNITCODE As String
    Dim _CLB_SWTRAVELTIMEUNITCODE As String

    Dim _CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
    Dim _CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE As String

    Dim _CUR_IN_TEMPERATURESCALECODE As String
    Dim _CLB_IN_TEMPERATURESCALECODE As String

    Dim _CUR_OUT_TEMPERATURESCALECODE As String
    Dim _CLB_OUT_TEMPERATURESCALECODE As String

    Dim _CUR_REPEATABILITYFORMULACODE As String
    Dim _CLB_REPEATABILITYFORMULACODE As String

    Dim _CUR_TRANSFUNCCODE As String
    Dim _CLB_TRANSFUNCTIONCODE As String

    ''' <summary>
    ''' The resolution fields have fixed starting values: 5 for the minimum-weight ones and 2 for
    ''' the repeat-accuracy ones.
    ''' </summary>
    Dim _CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer = 5
    Dim _CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer = 5

    Dim _CUR_SCAREPACCURACYLIMITRESOL As Integer = 2
    Dim _CUR_POS_STATUSUTCTIME As Date
    Dim _CUR_DEV_STATUSUTCTIME As Date

    Dim _CLB_SCAREPACCURACYLIMITRESOL As Integer = 2
    Dim _CLB_SCATHEORETICALMINWEIGHTRESOL As Integer = 5
    Dim _CLB_SCACALCULATEDMINWEIGHTRESOL As Integer = 5

    Dim _CLB_ADDITIONALERRORSTATUSCODE As String
    ''' <summary>
    ''' Starts False; the date fields start at the default Date value.
    ''' </summary>
    Dim _CLB_USP41REPEATABILITY As Boolean = False
    Dim _CLB_REPEATTYPE As ValtaRa.Constants.RepeatTypes
    Dim _CLB_UTCTIME As Date
    Dim _CLB_SIGNUTCTIME As Date
    Dim _CLB_SAVEUTCTIME As Date
    Dim _CLB_LOCKEDUTCTIME As Date
    Dim _CLB_SHOWDATEONLY As Boolean

    ''' <summary>
    ''' The error limits start at 0 and have separate pairs under the _CLB_ prefix below.
    ''' </summary>
    Dim _ConstantErrorLimit As Double
    Dim _RelativeErrorLimit As Double

    Dim _CLB_ConstantErrorLimit As Double
    Dim _CLB_RelativeErrorLimit As Double
#End Region
End Class
