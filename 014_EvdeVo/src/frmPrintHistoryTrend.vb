' Builds, previews, prints and exports History Trend reports through the ListLabel20 engine, and
' lets the user design their layouts. The constructor fills the layout combo from
' reportLayoutServices. InitializeVariables registers sample data and keeps a default copy.
' PrintObjects writes the chosen layout to a temp file and prints one record per list view item,
' and Design opens the layout designer and saves any changes back. Report values pass through
' recordArray: GetHistoryTrendVariables fills it from reportServices, and PrintObjects and Design
' clear it or swap in defaultFieldsArray before calling LL_DefineVariables and LL_DefineFields.
Option Strict Off
Option Explicit On

Imports ValleRo.DordaLix
Imports TalbedexLang
Imports combit
Imports System.ComponentModel
Imports System.IO
Imports System.Text


Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

#Region " Private declarations "
    ''' <summary>
    ''' Enumerator over BxObjectListView1.Items; PrintObjects and Design reset it and move to the
    ''' first item before the define calls, and the print loop advances it once per printed item.
    ''' </summary>
    Dim _en As IEnumerator
    ''' <summary>
    ''' Dummy definition arguments, used for design, initialization and the layout-preparation step
    ''' of printing; _defineElements, which passes False, is used only inside the print loop.
    ''' </summary>
    Private _defineDummyElements As ListLabel20.DefineElementsEventArgs = New ListLabel20.DefineElementsEventArgs(0, True)
    Private _defineElements As ListLabel20.DefineElementsEventArgs = New ListLabel20.DefineElementsEventArgs(0, False)

    ''' <summary>
    ''' Passed as the user id to every report-variable call in GetHistoryTrendVariables.
    ''' </summary>
    Dim _userId As String
    ''' <summary>
    ''' Current report values; GetHistoryTrendVariables replaces them, and PrintObjects and Design
    ''' set them to Nothing or to defaultFieldsArray before defining data.
    ''' </summary>
    Private recordArray() As ValleRo.BxData.RecordObj

    Private _iProgress As Integer = 0
    Private _showUTCOffset As Boolean
    ''' <summary>
    ''' Read once when the form is created, from ValtaRa.Value.UseAwayFromZeroRounding.
    ''' </summary>
    Private _bRoundAwayFromZero As Boolean = ValtaRa.Value.UseAwayFromZeroRounding

#End Region

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Stores the services and user id, fills CboLayout with history-trend layouts and selects the
    ''' first one; the wait cursor is reset at the end even after an exception.
    ''' </summary>
    Public Sub New(userID As String, ByVal session As ValleRo.IDataConnection, reportServices As ValleRo.IReportServices, reportLayoutServices As ValleRo.IReportLayoutServices, closedEventHandler As EventHandler, design As Boolean, showUTCOffset As Boolean)
        MyBase.New(session, reportServices, reportLayoutServices, closedEventHandler, design, showUTCOffset)
        'This call is required by the Windows Form Designer.

        Cursor = Cursors.WaitCursor
        Me.reportLayoutServices = reportLayoutServices
        _userId = userID
        _showUTCOffset = showUTCOffset

        'Add any initialization after the InitializeComponent() call

        InitializeComponent()
        ' The Design button stays disabled until InitializeVariables enables it.
        butDesign.Enabled = False

        'Clear update-thread in db server.
        reportServices.ClearCache()

        Me.chkPrintHistory.Visible = False
        Me.chkRepeats.Visible = False
        Me.chkResults.Visible = False
        Me.chkAVGOnly.Visible = False

        Try
            ' Invalid names are cleared before GetHistoryTrendList is called, so the check below
            ' reads the invalid-name list after this fill.
            reportLayoutServices.ClearInvalidLayoutNames()
            CboLayout.Items.AddRange(reportLayoutServices.GetHistoryTrendList())

            'Print the invalid layout names if any
            If reportLayoutServices.GetInvalidLayoutNames() <> "" Then
                ' The names are wrapped in line breaks so they stand on their own lines where %1
                ' is replaced in the message text.
                Dim invalidLayoutNames As String = Environment.NewLine & Environment.NewLine & reportLayoutServices.GetInvalidLayoutNames() & Environment.NewLine
                'Language Dependent Text: Template "SG: ReportLayout" list_population_error
                Dim messageText As String = LangMan.GetDialogText("list_population_error", "The Layout name(s): %1The Layout name(s) contains invalid characters and will not be displayed. Please, contact Vellelia Help Desk (support@vellelia.com).", invalidLayoutNames)
                MessageBox.Show(messageText, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If CboLayout.Items.Count > 0 Then
                CboLayout.SelectedIndex = 0
            Else
                ' The missing-layout notice is skipped when the form is opened with design set to
                ' True; the combo is then simply left empty.
                If design = False Then
                    Cursor = Cursors.Default
                    'Language Dependent Text: GL: Universal
                    Dim strCap As String = LangMan.GetuniversalText("Report_layout_missing_header", "Report Layouts missing")
                    'Language Dependent Text: SG: Print
                    Dim strText As String = LangMan.GetDialogText("Report_layout_missing", "There are no report layouts available for this report type in this database. Import them from the ELVILIX installation source by using menu commands: File, Import, Document Layouts...")
                    MessageBox.Show(strText, strCap, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            ' The cursor is reset before the message box so the wait cursor is not shown while the
            ' dialog is open.
            Cursor = Cursors.Default
            MessageBox.Show(ex.ToString, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Parameterless constructor for the Windows Forms designer; it sets no services, user id or
    ''' layouts.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Components and the server cache are only released when disposing is True; the base form
        ' is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ' Clear update thread from DB Server.
            Me.reportServices.ClearCache()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        SuspendLayout()
        '
        'frmPrintHistoryTrend
        '
        AutoScaleBaseSize = New Size(5, 13)
        DockPadding.All = 2
        Name = "frmPrintHistoryTrend"
        sTextId = "frmPrintHistoryTrend"
        Text = "Print History Trend"
        ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' Registers sample variables and fields with the engine, stores the resulting recordArray as
    ''' defaultFieldsArray, and sets the button states.
    ''' </summary>
    Private Sub InitializeVariables()
        LL.Core.LlSetOption(CType(65, ListLabel20.LlOption), System.Globalization.CultureInfo.CurrentCulture.LCID)
        LL.Core.LlSetOption(CType(47, ListLabel20.LlOption), 1)

        Me.LL_DefineVariables(LL, _defineDummyElements)
        Me.LL_DefineFields(LL, _defineDummyElements)

        ' PrintObjects and Design put this array back into recordArray when they need the sample
        ' values again.
        defaultFieldsArray = CType(ValtaRa.ObjCloner.DeepCopy(recordArray), ValleRo.BxData.RecordObj())

        ' Print and Preview change only when the list has items, and then follow
        ' IsCertificatePrintingAllowed; with an empty list they keep their current state.
        If BxObjectListView1.Items.Count > 0 Then
            butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
            butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
        End If
        butDesign.Enabled = True
    End Sub

    ''' <summary>
    ''' Sample record array stored by InitializeVariables; PrintObjects reuses it when export
    ''' settings are off, and Design reuses it when the list view is empty.
    ''' </summary>
    Public Property defaultFieldsArray As ValleRo.BxData.RecordObj()

    ''' <summary>
    ''' Fills recordArray with GetPosReportVariables when pos is True, otherwise with
    ''' GetDevReportVariables; testPointCode is passed through and -1 is passed as the next
    ''' argument.
    ''' </summary>
    Public Overrides Sub GetHistoryTrendVariables(Joint As ValleRo.BxData.JointObj, repeatObj As ValleRo.RenleRo.Result, testPointCode As Integer, dummy As Boolean, pos As Boolean)
        ' A dummy call keeps an existing array, so sample data is fetched only once; a non-dummy
        ' call, or a dummy call with no array yet, always fetches again. Example: dummy True with
        ' an array set gives Not (True And True) = False, so nothing changes.
        If Not (dummy And (Me.recordArray IsNot Nothing)) Then
            If Not Me.recordArray Is Nothing Then
                Me.recordArray = Nothing
            End If
            If pos Then
                Me.recordArray = Me.reportServices.GetPosReportVariables(_userId, Me._session, Joint, repeatObj, testPointCode, -1, dummy, False)
            Else
                Me.recordArray = Me.reportServices.GetDevReportVariables(_userId, Me._session, Joint, repeatObj, testPointCode, -1, dummy, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the selected layout to layout.lst in the temp folder, applies export settings, opens
    ''' a print job with a progress box, prints one record per list view item, shows the preview
    ''' when the read-back option is 2, and deletes the temp file.
    ''' </summary>
    Public Overrides Sub PrintObjects(preview As Boolean)
        Dim strFile = Path.GetTempPath() & "layout.lst"
        Dim printopt As Integer
        Dim boxOpened As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        Try
            'First, look at the settings designated for exporting.
            Dim exportSettings As ExportLayoutSettings = Me.GetExportLayoutSettings(ValleRo.ReportTypes.HistoryTrend)

            'Delete layout file from the last printing because it may be incompatible
            If IO.File.Exists(strFile) Then IO.File.Delete(strFile)

            ' The old layout.lst must be gone by here because the StreamWriter below opens it with
            ' FileMode.CreateNew, which throws if the file exists.
            ClearFields()
            ClearVariables()

            ' The enumerator is placed on the first item before the set-up define calls below.
            _en = BxObjectListView1.Items.GetEnumerator()
            _en.Reset()
            _en.MoveNext()

            'We read the data directly when printing.  Cursor position will be preserved.
            If exportSettings.useExportSettings Then
                ' With export settings the array is cleared; otherwise the copy stored by
                ' InitializeVariables is reused.
                Me.recordArray = Nothing
            Else
                recordArray = defaultFieldsArray
            End If
            Me.LL_DefineVariables(LL, _defineDummyElements)
            Me.LL_DefineFields(LL, _defineDummyElements)

            Dim textStr As String
            ' Write LLL-file to disk
            Using fsOut As New StreamWriter(File.Open(strFile, FileMode.CreateNew), Encoding.Default)
                textStr = reportLayoutServices.GetFileData(False, CType(CboLayout.SelectedItem, ValleRo.BxData.ReportItem))

                'Check if the layout is LimitedDemo Database. If so, then add Stamp to LLL file
                If ValleRo.Connection.LimitedDemoVersionDb Then
                    ' InStrRev is 1-based and String.Insert is 0-based, so position - 1 puts the
                    ' stamp right before the last [Object] section; if that section starts at
                    ' character 120, the stamp goes in at index 119.
                    Dim position As Integer = InStrRev(textStr, "[Object]")
                    textStr = textStr.Insert(position - 1, limitedDemo)
                End If

                fsOut.Write(textStr)
                fsOut.Flush()
                fsOut.Close()
            End Using

            'Next, define printing/exporting properties.
            Dim exportFileName As String = ""
            If exportSettings.useExportSettings Then
                'Get values for the export variables.
                EXPORTVAR1 = exportSettings.variable1
                EXPORTVAR2 = exportSettings.variable2

                ' defineProperties runs after both export variables are set and before
                ' ExportVariable1 and ExportVariable2 are read for the file name.
                Me.defineProperties()

                Dim exportDate As String = ""
                ' With no date format the date part stays empty and the file name is built without
                ' it.
                If exportSettings.dateFormat <> "" Then exportDate = Format(Now(), exportSettings.dateFormat)

                'Required to build UserString variable.
                exportFileName = Me.ExportVariable1 & exportSettings.constant1 & Me.ExportVariable2 & exportDate & exportSettings.constant2
                ' The export file name is variable1, constant1, variable2, the date and constant2
                ' joined in that order; variables "A" and "B", constant1 "-", date "0101" and an
                ' empty constant2 give "A-B0101".
                LL.Core.LlXSetParameter(CType(1, ListLabel20.LlExtensionType), exportSettings.exportType, "Export.File", exportFileName)
                LL.Core.LlXSetParameter(CType(1, ListLabel20.LlExtensionType), exportSettings.exportType, "Export.Path", exportSettings.exportPath)
                ' CInt(True) is -1 in Visual Basic, so Math.Abs turns True into 1 and False into
                ' 0.
                LL.Core.LlXSetParameter(CType(1, ListLabel20.LlExtensionType), exportSettings.exportType, "Export.Quiet", Math.Abs(CInt(exportSettings.quietExport)))
            End If

            ' Both branches open the same layout file in a progress box owned by this form; only
            ' the print mode value and the box caption differ.
            If preview = True Then
                LL.Core.LlPrintWithBoxStart(CType(2, ListLabel20.LlProject), strFile, CType(512, ListLabel20.LlPrintMode), CType(2, ListLabel20.LlBoxType), Me.Handle, LangMan.GetuniversalText("PrintingPreview", "Printing to Preview"))
                boxOpened = True
            Else
                'Language Dependent Text: Print
                LL.Core.LlPrintWithBoxStart(CType(2, ListLabel20.LlProject), strFile, CType(2048, ListLabel20.LlPrintMode), CType(2, ListLabel20.LlBoxType), Me.Handle, LangMan.GetuniversalText("Printing", "Printing") + "...")
                boxOpened = True

                ' With export settings the options dialog appears only when showDialog is set,
                ' otherwise the output option is fixed to exportType without asking; without
                ' export settings the dialog is always shown.
                If exportSettings.useExportSettings Then
                    'Allow changing print options. But lock the type of the printing to export
                    If exportSettings.showDialog = True Then
                        LL.Core.LlPrintOptionsDialog(Me.Handle, "")
                    Else
                        LL.Core.LlPrintSetOptionString(CType(2, ListLabel20.LlPrintOptionString), exportSettings.exportType)
                    End If
                Else
                    LL.Core.LlPrintOptionsDialog(Me.Handle, "")
                End If

            End If
            boxOpened = True

            'Check that the file path and file name are both valid
            printopt = LL.Core.LlPrintGetOption(CType(13, ListLabel20.LlPrintOption))
            ' The name and path are checked only with export settings and when the read-back
            ' option is 4 or 8; an invalid character throws, and the handler below ends the open
            ' job.
            If (exportSettings.useExportSettings AndAlso (printopt = 4 Or printopt = 8)) Then
                Dim invalidValue As String = Me.ValidateFileName(exportFileName)
                If Not invalidValue = "" Then Throw New Exception(LangMan.GetDialogText("print_invalid_filename", "The file name used when exporting contains the invalid character: ") & invalidValue)
                invalidValue = Me.ValidatePath(exportSettings.exportPath)
                If Not invalidValue = "" Then Throw New Exception(LangMan.GetDialogText("print_invalid_path", "The path used when exporting contains the invalid character: ") & invalidValue)
            End If

            Dim printLoopProgress As Integer = 0
            ' Rewinding makes the loop visit every list view item once, starting from the first,
            ' regardless of where the set-up step left the enumerator.
            _en.Reset()
            While _en.MoveNext()
                ' printLoopProgress feeds the progress bar: with 4 items, the third pass reports
                ' CInt(3 / 4 * 100) = 75 percent.
                printLoopProgress += 1
                ' Each item starts with cleared fields, variables and recordArray, so values from
                ' the previous item do not carry over.
                ClearFields()
                ClearVariables()
                Me.recordArray = Nothing

                Me.LL_DefineVariables(LL, _defineElements)

                ' Variables are defined before LlPrint and fields after it;
                ' llPrintResetProjectState then readies the engine for the next item.
                LL.Core.LlPrint()
                'Language Dependent Text: Print
                LL.Core.LlPrintSetBoxText(LangMan.GetuniversalText("Printing", "Printing") + "...", CInt(printLoopProgress / BxObjectListView1.Items.Count * 100))
                Me.LL_DefineFields(LL, _defineElements)
                LL.Core.llPrintResetProjectState()
            End While

            ' boxOpened is cleared right after the job ends so the error handler does not end it a
            ' second time.
            LL.Core.llPrintEnd(0)
            boxOpened = False

            Me.Cursor = Cursors.Default

            ' Only when the read-back option is 2 is the output displayed with LlPreviewDisplay,
            ' after which its preview files are deleted.
            If printopt = 2 Then
                LL.Core.LlPreviewDisplay(strFile, "", Me.Handle)
                LL.Core.LlPreviewDeleteFiles(strFile, "")
            End If

            'Delete Temporary layout file
            If IO.File.Exists(strFile) Then IO.File.Delete(strFile)
        Catch e As Exception
            ' The job is ended here only if its box was opened and the error is not the user-abort
            ' exception; a failure while deleting the temp file is ignored so it cannot replace
            ' the first error.
            Me.Cursor = Cursors.Default
            MessageBox.Show(e.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            If boxOpened = True And Not TypeOf e Is ListLabel20.LL_User_Aborted_Exception Then
                LL.Core.llPrintEnd(0)
                boxOpened = False
            End If
            Try
                If IO.File.Exists(strFile) Then IO.File.Delete(strFile)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Opens the designer on the selected layout, or on a new project when bNew is set and nothing
    ''' is selected, then saves the result: a new layout is inserted and the list reloaded, while an
    ''' existing one is written back with PutFileData.
    ''' </summary>
    Public Overrides Sub Design(bNew As Boolean, Optional ByVal LayoutName As String = "", Optional ByVal Layoutdescription As String = "")

        Dim fileText As String
        Dim tempFile As String
        Dim oldFileDate As Date

        Try
            ' For a limited demo database two designer actions are added to the prohibited list
            ' before the designer opens.
            If ValleRo.Connection.LimitedDemoVersionDb Then
                LL.DesignerWorkspace.ProhibitedActions.Add(CType(514, ListLabel20.LlDesignerAction))
                LL.DesignerWorkspace.ProhibitedActions.Add(CType(515, ListLabel20.LlDesignerAction))
            End If

            LL.Core.LlSetOption(CType(65, ListLabel20.LlOption), System.Globalization.CultureInfo.CurrentCulture.LCID)

            ' Without layouts nothing happens unless a new one is requested.
            If CboLayout.Items.Count > 0 Or bNew = True Then
                Me.Cursor = Cursors.WaitCursor

                _en = BxObjectListView1.Items.GetEnumerator()
                _en.Reset()
                _en.MoveNext()

                ' The temp file is named after LayoutName when one is given, otherwise
                ' tempfile.lst.
                If LayoutName <> "" Then
                    tempFile = Path.GetTempPath() & LayoutName
                Else
                    tempFile = Path.GetTempPath() & "tempfile.lst"
                End If

                If IO.File.Exists(tempFile) = True Then
                    IO.File.Delete(tempFile)
                End If

                ' For a new layout with no selection no file is written and oldFileDate keeps its
                ' default value, so the save step below relies on bNew rather than the date check.
                If bNew = True And CboLayout.SelectedIndex = -1 Then
                    'First time to use this certificate. No layout exist.
                Else
                    Using fsOut As New StreamWriter(File.Open(tempFile, FileMode.CreateNew), Encoding.Default)
                        fileText = reportLayoutServices.GetFileData(False, CType(CboLayout.SelectedItem, ValleRo.BxData.ReportItem))
                        fsOut.Write(fileText)
                        fsOut.Flush()
                        fsOut.Close()
                    End Using
                    ' The write time is recorded so a save made in the designer can be detected
                    ' afterwards.
                    oldFileDate = File.GetLastWriteTime(tempFile)
                End If

                LL.Core.LlSetOption(CType(9, ListLabel20.LlOption), -1)
                ' GetHistoryTrendVariables keeps an existing array on dummy calls, so clearing it
                ' here means fresh data is fetched; with an empty list the stored sample array is
                ' used instead.
                If BxObjectListView1.Items.Count > 0 Then
                    recordArray = Nothing
                Else
                    recordArray = defaultFieldsArray
                End If

                Me.LL_DefineVariables(LL, _defineDummyElements)
                Me.LL_DefineFields(LL, _defineDummyElements)
                ' A new project is opened with a different project value than an existing one;
                ' both use tempFile as the layout file.
                If bNew = True And CboLayout.SelectedIndex = -1 Then
                    ' This is the first time when listlabel studio is open. 
                    LL.Core.LlDefineLayout(Me.Handle, "Report", CType(32770, ListLabel20.LlProject), tempFile)
                Else
                    LL.Core.LlDefineLayout(Me.Handle, "Report", CType(2, ListLabel20.LlProject), tempFile)
                End If
                LL.Core.LlSetOption(CType(9, ListLabel20.LlOption), -1)
                Me.Cursor = Cursors.Default

                If IO.File.Exists(tempFile) = True Then

                    ' The file is read back only for a new layout or when its write time changed,
                    ' so an unchanged existing layout is not written back.
                    If bNew = True Or oldFileDate <> File.GetLastWriteTime(tempFile) Then
                        Dim fsInput As New StreamReader(tempFile, Encoding.Default)

                        fileText = fsInput.ReadToEnd()
                        fsInput.Close()

                        If bNew = True Then
                            Try
                                ' The new item's key is "CBO-", the report type number, a dash and
                                ' the layout name passed through RemoveSpecialCharacters.
                                Dim templayout As ValleRo.BxData.ReportItem = New ValleRo.BxData.ReportItem(LayoutName, Layoutdescription, 0, "CBO-" & CStr(ValleRo.ReportTypes.HistoryTrend) & "-" & ValleRo.Helpers.RemoveSpecialCharacters(LayoutName))
                                reportLayoutServices.InsertReport(False, templayout, ValleRo.ReportTypes.HistoryTrend, fileText)
                                ' The combo is refilled from the service so the new layout is
                                ' listed, and the first entry is selected.
                                CboLayout.Items.Clear()
                                CboLayout.Items.AddRange(reportLayoutServices.GetHistoryTrendList())
                                If CboLayout.Items.Count > 0 Then
                                    CboLayout.SelectedIndex = 0
                                End If
                            Catch
                                ' The message includes the temp file path so the user can find the
                                ' edited layout.
                                Dim strText1 As String = LangMan.GetDialogText("print_error_saving", "Error saving new layout, ")
                                Dim strText2 As String = LangMan.GetDialogText("print_error_saving2", " saved in temp-directory")
                                MessageBox.Show(strText1 & tempFile & strText2)
                                Return
                            End Try
                        Else
                            reportLayoutServices.PutFileData(False, CType(CboLayout.SelectedItem, ValleRo.BxData.ReportItem), fileText)
                        End If

                    End If
                End If
                ' The temp file is removed after both save paths; only a new layout that could not
                ' be saved returns above and keeps it.
                If File.Exists(tempFile) = True Then
                    File.Delete(tempFile)
                End If
            End If
        Catch ex As Exception
            ' Errors from the designer or from saving are shown as an information message, and the
            ' cursor is reset first.
            Me.Cursor = Cursors.Default
            MessageBox.Show("Information: " & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#Region "Calculation section"

    ''' <summary>
    ''' Fetches history-trend data for each event id, or for -1 when there are none, passes all
    ''' lists to CreateHistoryGraphs, and registers each returned metafile as a HistoryTrendGraphs
    ''' variable chosen by its position.
    ''' </summary>
    Private Sub createGraph(dummy As Boolean, Events As ArrayList)
        Dim wmfOriginal As System.Drawing.Imaging.Metafile = Nothing
        Dim handleEnhanced As IntPtr
        Dim recList As New ArrayList
        Dim recListNonDummyList As New ArrayList
        Dim ev As Integer
        Dim evNonDummy As Integer
        Dim tmpidx As Integer
        Dim graphName As String

        If Events.Count > 0 Then
            ' evNonDummy ends as the last event id in Events; with an empty list it stays 0 while
            ' the data is fetched for -1.
            For Each ev In Events
                recList = reportServices.GetHistoryTrendVariables(_session, ev, dummy)
                recListNonDummyList.Add(recList)
                evNonDummy = ev
            Next
        Else
            recList = reportServices.GetHistoryTrendVariables(_session, -1, dummy)
            recListNonDummyList.Add(recList)
        End If

        tmpidx = 1
        ' Names follow the order of the returned graphs: first MaxError, second
        ' HysteresisNonlinearity, third AverageErrors, and any further one Graph.
        For Each wmfOriginal In CreateHistoryGraphs(recListNonDummyList, dummy, evNonDummy)
            If tmpidx = 1 Then
                graphName = "MaxError"
            ElseIf tmpidx = 2 Then
                graphName = "HysteresisNonlinearity"
            ElseIf tmpidx = 3 Then
                graphName = "AverageErrors"
            Else
                graphName = "Graph"
            End If
            ' If the handle cannot be taken, the variable is still added with Nothing, so the
            ' variable name is defined either way.
            Try
                handleEnhanced = wmfOriginal.GetHenhmetafile()
                LL.Variables.AddFromHandle("HistoryTrendGraphs." & graphName, handleEnhanced, CType(536870918, ListLabel20.LlFieldType))
            Catch
                LL.Variables.AddFromHandle("HistoryTrendGraphs." & graphName, Nothing, CType(536870918, ListLabel20.LlFieldType))
            End Try
            wmfOriginal.Dispose()

            tmpidx += 1

        Next

        wmfOriginal.Dispose()
        wmfOriginal = Nothing
    End Sub

#End Region

#Region "Private declarations"

    ''' <summary>
    ''' Layout text for a text object reading LIMITED DEMO in 72-point light-gray Arial;
    ''' PrintObjects inserts it before the last [Object] section when the database is a limited
    ''' demo.
    ''' </summary>
    Dim limitedDemo As String = "[Object]" & vbCrLf & _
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
    ''' Set from the export settings in PrintObjects just before defineProperties is called.
    ''' </summary>
    Private EXPORTVAR1 As String = ""
    Private EXPORTVAR2 As String = ""

    Private _CalInputUnit As String
    Private _CalOutputUnit As String
    Private _CalReferenceSideOut As Integer
    Private _CurrentInputUnit As String
    Private _CurrentOutputUnit As String
    Private _CurrentReferenceSideOut As Integer
    Private _CorrectErrorTypeCode As Integer
    Private _LastValidRepeatIndex As Integer


    Private _CLB_ERRORRESOLUTIONCODE As String


    Private _CLB_ERRORTYPECODE As String
    Private _CUR_ERRORTYPECODE As String
    Private _IN_DIOMCODE As String
    Private _OUT_DIOMCODE As String
    Private _IN_CATEGORYCODE As String
    Private _OUT_CATEGORYCODE As String
    Private _IN_QUANTITYCODE As String
    Private _OUT_QUANTITYCODE As String
    Private _IN_PTYPECODE As String
    Private _OUT_PTYPECODE As String
    Private _IN_WIRECOUNTCODE As String
    Private _OUT_WIRECOUNTCODE As String
    Private _IN_RJMODECODE As String
    Private _OUT_RJMODECODE As String
    Private _IN_WAVEFORMCODE As String
    Private _OUT_WAVEFORMCODE As String
    Private _IN_EXTWIRECOUNTCODE As String
    Private _OUT_EXTWIRECOUNTCODE As String
    Private _IN_CONTACTTYPECODE As String
    Private _OUT_CONTACTTYPECODE As String

    Private _CLB_IN_DIOMCODE As String
    Private _CLB_OUT_DIOMCODE As String
    Private _CLB_IN_CATEGORYCODE As String
    Private _CLB_OUT_CATEGORYCODE As String
    Private _CLB_IN_QUANTITYCODE As String
    Private _CLB_OUT_QUANTITYCODE As String
    Private _CLB_IN_PTYPECODE As String
    Private _CLB_OUT_PTYPECODE As String
    Private _CLB_IN_WIRECOUNTCODE As String
    Private _CLB_OUT_WIRECOUNTCODE As String
    Private _CLB_IN_RJMODECODE As String
    Private _CLB_OUT_RJMODECODE As String
    Private _CLB_IN_WAVEFORMCODE As String
    Private _CLB_OUT_WAVEFORMCODE As String
    Private _CLB_IN_EXTWIRECOUNTCODE As String
    Private _CLB_OUT_EXTWIRECOUNTCODE As String
    Private _CLB_IN_CONTACTTYPECODE As String
    Private _CLB_OUT_CONTACTTYPECODE As String

    Private _CUR_INTERVALUNITCODE As String
    Private _CLB_INTERVALUNITCODE As String
    Private _CUR_ACCEPTANCECODE As String
    Private _CLB_ACCEPTANCECODE As String
    Private _CUR_LOOPSUPPLYCODE As String
    Private _CLB_LOOPSUPPLYCODE As String
    Private _CUR_INPUTLOOPSUPPLYCODE As String
    Private _CLB_INPUTLOOPSUPPLYCODE As String

    Private _CUR_REFERENCESIDECODE As String
    Private _CLB_REFERENCESIDECODE As String
    Private _CUR_STARTDATEMODECODE As String
    Private _CLB_STARTDATEMODECODE As String
    Private _CUR_INTERVALMODECODE As String
    Private _CLB_INTERVALMODECODE As String
    Private _CUR_SWSETERRDIRCODE As String
    Private _CLB_SWSETERRDIRCODE As String
    Private _CUR_SWRESETERRDIRCODE As String
    Private _CLB_SWRESETERRDIRCODE As String
    Private _CUR_DELAYUNITCODE As String
    Private _CLB_DELAYUNITCODE As String
    Private _CUR_SCALEECCENTRICITYUNCERTAINTYCODE As String
    Private _CLB_SCALEECCENTRICITYUNCERTAINTYCODE As String
    Private _CUR_SCALEACCURACYCLASSCODE As String
    Private _CLB_SCALEACCURACYCLASSCODE As String
    Private _CUR_SCALEMASSCODE As String
    Private _CLB_SCALEMASSCODE As String
    Private _CUR_SWFINALRAMPDELAYUNITCODE As String
    Private _CLB_SWFINALRAMPDELAYUNITCODE As String
    Private _CUR_SWPRESCANPOINTDELAYUNITCODE As String
    Private _CLB_SWPRESCANPOINTDELAYUNITCODE As String
    Private _CUR_SWTRAVELTIMEUNITCODE As String
    Private _CLB_SWTRAVELTIMEUNITCODE As String
    Private _CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
    Private _CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
    Private _CUR_IN_TEMPERATURESCALECODE As String
    Private _CLB_IN_TEMPERATURESCALECODE As String
    Private _CUR_OUT_TEMPERATURESCALECODE As String
    Private _CLB_OUT_TEMPERATURESCALECODE As String
    Private _CUR_REPEATABILITYFORMULACODE As String
    Private _CLB_REPEATABILITYFORMULACODE As String
    Private _CUR_TRANSFUNCCODE As String
    Private _CLB_TRANSFUNCTIONCODE As String

    ''' <summary>
    ''' Resolution values start at 5 for the minimum-weight settings and 2 for the
    ''' repeatability-accuracy settings.
    ''' </summary>
    Private _CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer = 5
    Private _CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer = 5
    Private _CUR_SCAREPACCURACYLIMITRESOL As Integer = 2
    Private _CUR_POS_STATUSUTCTIME As DateTime
    Private _CUR_DEV_STATUSUTCTIME As DateTime
    Private _CLB_SCAREPACCURACYLIMITRESOL As Integer = 2
    Private _CLB_SCATHEORETICALMINWEIGHTRESOL As Integer = 5
    Private _CLB_SCACALCULATEDMINWEIGHTRESOL As Integer = 5
    Private _CLB_ADDITIONALERRORSTATUSCODE As String
    Private _CLB_UTCTIME As DateTime
    Private _CLB_SIGNUTCTIME As DateTime
    Private _CLB_SAVEUTCTIME As DateTime
    Private _CLB_LOCKEDUTCTIME As DateTime

    Private _CLB_SHOWDATEONLY As Boolean
    Private _ConstantErrorLimit As Double
    Private _RelativeErrorLimit As Double
    Private _CLB_ConstantErrorLimit As Double
    Private _CLB_RelativeErrorLimit As Double

#End Region

End Class
