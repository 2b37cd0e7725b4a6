' A Windows form that lets the user pick a stored label layout, preview or export it, and design,
' create, rename or delete layouts. PrintObjects and Design write the chosen layout text to a
' temporary file, point the shared enumerator _en at the first item of BxObjectListView1, and hand
' the file to LL. The LL_DefineVariables handler then runs once per list item. For each joint of
' that item it fetches the label records through GetLabelData and publishes them with DefineVars.
' It advances _en until the list is exhausted.
Option Explicit On

Imports System.IO
Imports ValtaRa
Imports JalriZo
Imports TalbedexLang
Imports ValleRo
Imports QualeRia
Imports FenlaTec
Imports combit.ListLabel20

Partial Public Class frmPrintLabels
    Inherits EvdeVo.frmBase

    ''' <summary>
    ''' Records fetched for the joint currently being defined; each GetLabelData call replaces the
    ''' array.
    ''' </summary>
    Dim recordArray() As BxData.RecordObj
    ''' <summary>
    ''' Cursor over the list items, shared between PrintObjects/Design, which position it on the
    ''' first item, and LL_DefineVariables, which reads Current and advances it.
    ''' </summary>
    Dim _en As IEnumerator
    ''' <summary>
    ''' Progress counter, reset to 0 at the start of every print run.
    ''' </summary>
    Dim _iProgress% = 0
    ''' <summary>
    ''' User id passed to every label-data query in GetLabelData.
    ''' </summary>
    Dim _userId As String


    Private _showUTCOffset As Boolean

    ''' <summary>
    ''' Rounding preference captured once, when the form is created.
    ''' </summary>
    Private _bRoundAwayFromZero As Boolean = ValtaRa.Value.UseAwayFromZeroRounding


#Region "Limited Demo"
    ''' <summary>
    ''' Layout text for one text object printing "LIMITED DEMO" in light grey 24pt Arial.
    ''' PrintObjects splices it into the layout when the database is a limited demo.
    ''' </summary>
    Dim limitedDemo As String = "[Object]" + System.Environment.NewLine +
            " ObjectID=1" + System.Environment.NewLine +
            " ObjectName=Text" + System.Environment.NewLine +
            " Locked=FALSE" + System.Environment.NewLine +
            " LinkID=13" + System.Environment.NewLine +
            " LinkToID=0" + System.Environment.NewLine +
            " LinkMode=32" + System.Environment.NewLine +
            " LinkTest=-22792" + System.Environment.NewLine +
            " LayerID=0" + System.Environment.NewLine +
            " GroupID=0" + System.Environment.NewLine +
            " Identifier=" + System.Environment.NewLine +
            " Condition=True" + System.Environment.NewLine +
            " UserLocked=False" + System.Environment.NewLine +
            " WrapBefore=False" + System.Environment.NewLine +
            " Position/Left=2000" + System.Environment.NewLine +
            " Position/Top=10000" + System.Environment.NewLine +
            " Position/Width=197000" + System.Environment.NewLine +
            " Position/Height=32000" + System.Environment.NewLine +
            " Direction=0" + System.Environment.NewLine +
            " bFill=False" + System.Environment.NewLine +
            " BkColor=RGB(0,0,0)" + System.Environment.NewLine +
            " Frame/Layout=0" + System.Environment.NewLine +
            " Frame/Left/Line=False" + System.Environment.NewLine +
            " Frame/Top/Line=False" + System.Environment.NewLine +
            " Frame/Right/Line=False" + System.Environment.NewLine +
            " Frame/Bottom/Line=False" + System.Environment.NewLine +
            " bPageWrap=False" + System.Environment.NewLine +
            " bBottomAligned=False" + System.Environment.NewLine +
            " [@Lines]" + System.Environment.NewLine +
            "  {" + System.Environment.NewLine +
            "   [Lines]" + System.Environment.NewLine +
            "   {" + System.Environment.NewLine +
            "    [Line]" + System.Environment.NewLine +
            "    {" + System.Environment.NewLine +
            "     [Font]" + System.Environment.NewLine +
            "      {" + System.Environment.NewLine +
            "       Default=False" + System.Environment.NewLine +
            "       FaceName=""Arial""" + System.Environment.NewLine +
            "       GdiCharSet=0" + System.Environment.NewLine +
            "       Size=24" + System.Environment.NewLine +
            "       Width=0" + System.Environment.NewLine +
            "       Bold=False" + System.Environment.NewLine +
            "       Italic=False" + System.Environment.NewLine +
            "       Underline=False" + System.Environment.NewLine +
            "       Strikeout=False" + System.Environment.NewLine +
            "       Color=RGB(192,192,192)" + System.Environment.NewLine +
            "       PitchAndFamily=34" + System.Environment.NewLine +
            "       OutPrecision=3" + System.Environment.NewLine +
            "      }" + System.Environment.NewLine +
            "     Align=0" + System.Environment.NewLine +
            "     Adjusted=False" + System.Environment.NewLine +
            "     Uneraseable=False" + System.Environment.NewLine +
            "     LineWrap=1" + System.Environment.NewLine +
            "     PageWrapAllowed=True" + System.Environment.NewLine +
            "     SpaceOptimization=True" + System.Environment.NewLine +
            "     Spacing.Paragraph=0" + System.Environment.NewLine +
            "     Spacing.Line=0" + System.Environment.NewLine +
            "     OutputFormatter=" + System.Environment.NewLine +
            "     Text=""LIMITED DEMO""" + System.Environment.NewLine +
            "     Tab=0" + System.Environment.NewLine +
            "     TabAlign=0" + System.Environment.NewLine +
            "    }" + System.Environment.NewLine +
            "  }" + System.Environment.NewLine +
            " }" + System.Environment.NewLine

#End Region

    ''' <summary>
    ''' Loaded at the start of PrintObjects and read by LL_DefineVariables; Nothing means no export
    ''' settings apply.
    ''' </summary>
    Dim exportLayoutSettings As ExportLayoutSettings
    ''' <summary>
    ''' Export file name composed in LL_DefineVariables from the export settings, then validated
    ''' before export output starts.
    ''' </summary>
    Dim exportFileName As String = ""
    Dim EXPORTVAR1 As String = ""
    Dim EXPORTVAR2 As String = ""

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Builds the form and fills CboLayout with the label layouts, selecting the first one. Any
    ''' exception while loading the list is swallowed, so the form still opens with an empty or
    ''' partial list.
    ''' </summary>
    Public Sub New(ByVal userID As String,
                   ByVal session As IDataConnection,
                   ByVal reportServices As IReportServices,
                   ByVal reportLayoutServices As IReportLayoutServices,
                   ByVal closedEventHandler As System.EventHandler,
                   ByVal design As Boolean,
                   ByVal showUTCOffset As Boolean)

        ' The base form receives the session, services and flags; the user id and UTC flag are
        ' also kept locally.
        MyBase.New(session, reportServices, reportLayoutServices, closedEventHandler, design, showUTCOffset)

        _userId = userID
        _showUTCOffset = showUTCOffset


        InitializeComponent()
        ' The report cache is cleared here and again in Dispose, so this form always starts and
        ' ends with fresh data.
        reportServices.ClearCache()

        ' These filter options do not apply to labels, so they are hidden.
        chkPrintHistory.Visible = False
        chkRepeats.Visible = False
        chkResults.Visible = False
        chkAVGOnly.Visible = False

        Try
            ' Invalid names must be cleared before GetLabelList runs, so that
            ' GetInvalidLayoutNames reports only what this load rejected.
            reportLayoutServices.ClearInvalidLayoutNames()
            CboLayout.Items.AddRange(reportLayoutServices.GetLabelList)
            ' A non-empty list of rejected names gets a warning; %1 in the text is replaced by the
            ' names, framed by blank lines.
            If reportLayoutServices.GetInvalidLayoutNames <> "" Then
                Dim invalidMsg As String = System.Environment.NewLine + System.Environment.NewLine + reportLayoutServices.GetInvalidLayoutNames + System.Environment.NewLine
                Dim msg As String = TalbedexLang.LangMan.GetDialogText("list_population_error", "The Layout name(s): %1" + "The Layout name(s) contains invalid characters and will not be displayed. Please, contact Northwind Help Desk (helpdesk@northwind.example).", invalidMsg)
                MessageBox.Show(msg, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Selecting index 0 gives PrintObjects and Design a layout to work on without user
            ' action.
            If CboLayout.Items.Count > 0 Then
                CboLayout.SelectedIndex = 0
            Else
                ' In design mode an empty list is expected, because the user can create a layout,
                ' so no message is shown.
                If Not design Then
                    Dim msgHeader As String = TalbedexLang.LangMan.GetuniversalText("Report_layout_missing_header", "Report Layouts missing")
                    Dim msg As String = TalbedexLang.LangMan.GetDialogText("Report_layout_missing", "There are no report layouts available for this report type in this database. Import them from the ELVILIX installation source by using menu commands: File, Import, Document Layouts...")
                    MessageBox.Show(msg, msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch

        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ' Clears the same report cache that the constructor cleared.
            reportServices.ClearCache()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        ' 
        ' frmPrintLabels
        ' 
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Name = "frmPrintLabels"
        Me.Text = "Print Label"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    ''' <summary>
    ''' Loads label records for one joint into recordArray. LL_DefineVariables calls it once per
    ''' joint before DefineVars. The pos flag chooses the position query over the device query;
    ''' repeatCode is the event code chosen by the caller.
    ''' </summary>
    Public Overrides Sub GetLabelData(ByVal Joint As BxData.JointObj, ByVal repeatCode As Integer, ByVal dummy As Boolean, ByVal pos As Boolean)

        ' Empties the previous array before it is replaced by the new query result.
        If recordArray IsNot Nothing Then
            Array.Clear(recordArray, LBound(recordArray), UBound(recordArray))
        End If

        If pos Then
            recordArray = reportServices.GetPosLabelData(_userId, _session, Joint, repeatCode, dummy)
        Else
            recordArray = reportServices.GetDevLabelData(_userId, _session, Joint, repeatCode, dummy)
        End If

    End Sub
    ''' <summary>
    ''' Prints or exports labels for every item in BxObjectListView1. The selected layout is written
    ''' to layout.lbl in the temp folder and handed to LL.Print. Records are supplied through the
    ''' DefineVariables event. The temp file is deleted on both the success and the error path.
    ''' </summary>
    Public Overrides Sub PrintObjects(ByVal preview As Boolean)
        ' A fixed file name means that two print runs at the same time would share one temp file.
        Dim TmpFile As String = Path.GetTempPath() + "layout.lbl"

        Me.Cursor = Cursors.WaitCursor
        Dim printstarted As Boolean

        Try
            ' Must be loaded before LL.Print starts, because LL_DefineVariables reads these
            ' settings on the first record.
            exportLayoutSettings = GetExportLayoutSettings(ValleRo.ReportTypes.Label)
            LL.Core.LlSetOption(LlOption.LL_OPTION_CODEPAGE, System.Globalization.CultureInfo.CurrentCulture.LCID)
            'Delete temporary file
            If File.Exists(TmpFile) Then File.Delete(TmpFile)
            LL.Core.LlSetOption(LlOption.LL_OPTION_DISABLESAVEDATE, 1)

            'Save to file
            Dim SW As StreamWriter
            Dim s As String
            s = reportLayoutServices.GetFileData(False, CboLayout.SelectedItem)

            ' Inserts the watermark object in front of the last "[Object]" section. InStrRev is
            ' 1-based, so i - 1 is the 0-based index Insert needs. For example, if the last
            ' "[Object]" starts at character 501, the text is inserted at index 500, just before
            ' it. The layout must contain at least one "[Object]" section.
            If Connection.LimitedDemoVersionDb Then
                Dim i As Integer = InStrRev(s, "[Object]")
                s = s.Insert(i - 1, limitedDemo)
            End If
            ' FileMode.CreateNew fails if the file already exists, which is why any old copy is
            ' deleted first. Encoding.Default writes the layout in the system ANSI code page.
            SW = New StreamWriter(File.Open(TmpFile, FileMode.CreateNew), System.Text.Encoding.Default)
            SW.Write(s)

            SW.Flush()
            SW.Close()

            'Output object list:
            '-------------------
            _en = Me.BxObjectListView1.Items.GetEnumerator
            ' Reset then MoveNext makes _en.Current the first list item when the first
            ' DefineVariables event arrives. For an empty list, Current then throws, and
            ' LL_DefineVariables falls back to a dummy position.
            _en.Reset()
            _en.MoveNext()
            _iProgress = 0
            ' Marks that a print job may be open, so the error handler knows it has to end it.
            printstarted = True
            Me.Cursor = Cursors.Default
            ' Preview ignores the export settings. Otherwise export mode is used, and the Boolean
            ' after "Label" is False only when export settings are in use and say not to show the
            ' dialog.
            If preview Then
                LL.Print(0, LlProject.LL_PROJECT_LABEL, TmpFile, False, LlPrintMode.LL_PRINT_PREVIEW, LlBoxType.LL_BOXTYPE_NORMALWAIT, Me.Handle, "Label", False, Path.GetTempPath())
            Else
                If exportLayoutSettings IsNot Nothing Then
                    If exportLayoutSettings.useExportSettings Then
                        If exportLayoutSettings.showDialog Then
                            LL.Print(0, LlProject.LL_PROJECT_LABEL, TmpFile, False, LlPrintMode.LL_PRINT_EXPORT, LlBoxType.LL_BOXTYPE_NORMALWAIT, Me.Handle, "Label", True, Path.GetTempPath())
                        Else
                            LL.Print(0, LlProject.LL_PROJECT_LABEL, TmpFile, False, LlPrintMode.LL_PRINT_EXPORT, LlBoxType.LL_BOXTYPE_NORMALWAIT, Me.Handle, "Label", False, Path.GetTempPath())
                        End If
                    Else
                        LL.Print(0, LlProject.LL_PROJECT_LABEL, TmpFile, False, LlPrintMode.LL_PRINT_EXPORT, LlBoxType.LL_BOXTYPE_NORMALWAIT, Me.Handle, "Label", True, Path.GetTempPath())
                    End If
                Else
                    LL.Print(0, LlProject.LL_PROJECT_LABEL, TmpFile, False, LlPrintMode.LL_PRINT_EXPORT, LlBoxType.LL_BOXTYPE_NORMALWAIT, Me.Handle, "Label", True, Path.GetTempPath())
                End If
            End If
            ' Reached only when LL.Print returns normally, so the handler below does not end the
            ' job a second time.
            printstarted = False
            File.Delete(TmpFile)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim msg As String = ex.Message
            MessageBox.Show(msg, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' A user abort needs no cleanup. For any other failure after printing began,
            ' LlPrintEnd closes the open job, and errors from that call are ignored.
            If printstarted And (Not (TypeOf ex Is combit.ListLabel20.LL_User_Aborted_Exception)) Then
                Try
                    Dim dlgResult As Integer = LL.Core.LlPrintEnd(0)
                Catch

                End Try
                printstarted = False
            End If
            ' Removes the temp layout on the error path as well, so the next CreateNew does not
            ' fail.
            If File.Exists(TmpFile) Then File.Delete(TmpFile)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the designer on a temp copy of the selected layout, or on an empty file for a new
    ''' layout, and saves any changes back afterwards. When bNew is set, the result is stored as a
    ''' new layout named LayoutName. Otherwise the selected layout is overwritten, but only if the
    ''' file's write time changed.
    ''' </summary>
    Public Overrides Sub Design(ByVal bNew As Boolean, Optional ByVal LayoutName As String = "", Optional ByVal Layoutdescription As String = "")
        Dim filedata As String
        Dim dTimeOfLayout As Date
        Dim TmpFile As String
        Dim bKeepTmpFile As Boolean = False

        Try
            ' In demo databases, paste and cut are blocked in the designer, which limits moving
            ' objects between layouts.
            If Connection.LimitedDemoVersionDb Then
                LL.DesignerWorkspace.ProhibitedActions.Add(LlDesignerAction.LL_DESIGNER_ACTION_OBJECT_PASTE)
                LL.DesignerWorkspace.ProhibitedActions.Add(LlDesignerAction.LL_DESIGNER_ACTION_OBJECT_CUT)
            End If

            LL.Core.LlSetOption(LlOption.LL_OPTION_CODEPAGE, System.Globalization.CultureInfo.CurrentCulture.LCID)

            ' Without any layout and without bNew there is nothing to open, so the method does
            ' nothing.
            If CboLayout.Items.Count > 0 Or bNew Then
                Me.Cursor = Cursors.WaitCursor
                _en = Me.BxObjectListView1.Items.GetEnumerator
                _en.Reset()
                _en.MoveNext()
                ' A new layout is edited under its final name; otherwise a generic temp name is
                ' used.
                If LayoutName <> "" Then
                    TmpFile = Path.GetTempPath() + LayoutName
                Else
                    TmpFile = Path.GetTempPath() + "tempfile.lbl"
                End If
                If File.Exists(TmpFile) Then File.Delete(TmpFile)
                ' A new layout with nothing selected starts from no file. A new layout while a
                ' layout is selected starts from a copy of that selection.
                If Not (bNew And CboLayout.SelectedIndex = -1) Then
                    Dim SW As StreamWriter
                    filedata = reportLayoutServices.GetFileData(False, CboLayout.SelectedItem)
                    SW = New StreamWriter(File.Open(TmpFile, FileMode.CreateNew), System.Text.Encoding.Default)
                    SW.Write(filedata)
                    SW.Flush()
                    SW.Close()
                    ' This write time is the baseline used after the designer closes to detect
                    ' whether the user saved.
                    dTimeOfLayout = File.GetLastWriteTime(TmpFile)
                End If

                LL.Core.LlSetOption(LlOption.LL_OPTION_SORTVARIABLES, -1)
                Me.Cursor = Cursors.Default
                ' When no base file exists, the file name is passed with LL_FIXEDNAME alongside
                ' the label project type.
                If (bNew And CboLayout.SelectedIndex = -1) Then
                    LL.Design(0, Me.Handle, "Label", LlProject.LL_PROJECT_LABEL Or LlProject.LL_FIXEDNAME, TmpFile, False)
                Else
                    LL.Design(0, Me.Handle, "Label", LlProject.LL_PROJECT_LABEL, TmpFile, False)
                End If

                If File.Exists(TmpFile) Then
                    ' New layouts are always read back. Existing ones are read back only when the
                    ' write time differs from the baseline, so a designer closed without saving
                    ' leaves the stored layout untouched.
                    If bNew Or (Not System.DateTime.Compare(dTimeOfLayout, File.GetLastWriteTime(TmpFile)) = 0) Then
                        Dim SR As StreamReader
                        SR = New StreamReader(TmpFile, System.Text.Encoding.Default)
                        filedata = SR.ReadToEnd
                        SR.Close()

                        If bNew Then
                            Try
                                ' The report key combines "CBO-", the label report type and
                                ' LayoutName with special characters removed. After the insert,
                                ' the list is reloaded and index 0 is selected.
                                Dim reportItem As BxData.ReportItem = New BxData.ReportItem(LayoutName, Layoutdescription, 0, "CBO-" & CStr(ValleRo.ReportTypes.Label) & "-" & Helpers.RemoveSpecialCharacters(LayoutName))
                                reportLayoutServices.InsertReport(False, reportItem, ValleRo.ReportTypes.Label, filedata)
                                CboLayout.Items.Clear()
                                CboLayout.Items.AddRange(reportLayoutServices.GetLabelList)
                                If CboLayout.Items.Count > 0 Then
                                    CboLayout.SelectedIndex = 0
                                End If
                            Catch
                                ' If the insert fails, the designed layout is not lost: the temp
                                ' file is kept and its path is shown to the user.
                                Dim msg1 As String = TalbedexLang.LangMan.GetDialogText("print_error_saving", "Error saving new layout, ")
                                Dim msg2 As String = TalbedexLang.LangMan.GetDialogText("print_error_saving2", " saved in temp-directory")
                                MessageBox.Show(msg1 + TmpFile + msg2)
                                bKeepTmpFile = True
                            End Try
                        Else
                            reportLayoutServices.PutFileData(False, CboLayout.SelectedItem, filedata)
                        End If
                    End If
                End If

                ' The temp file is deleted unless a failed insert left it as the only copy of the
                ' work.
                If Not bKeepTmpFile AndAlso File.Exists(TmpFile) Then File.Delete(TmpFile)

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Error: " + ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub

    ''' <summary>
    ''' Creates a label layout through the base implementation, with the label type, the current
    ''' label list and the ".lbl" extension.
    ''' </summary>
    Public Overrides Sub NewLayout()
        NewLayout(ValleRo.ReportTypes.Label, reportLayoutServices.GetLabelList, ".lbl")
    End Sub

    ''' <summary>
    ''' Renames through the base form, then reloads the list so the combo box shows the new name.
    ''' </summary>
    Public Overrides Sub RenameLayout()
        RenameLayout(ValleRo.ReportTypes.Label, reportLayoutServices.GetLabelList, ".lbl")
        RefreshLayoutNameList(reportLayoutServices.GetLabelList)
    End Sub

    ''' <summary>
    ''' The list is reloaded only when the delete dialog reports that a layout was removed.
    ''' </summary>
    Public Overrides Sub DeleteLayout()
        If DisplayDeleteLayoutDlg() Then
            RefreshLayoutNameList(reportLayoutServices.GetLabelList)
        End If
    End Sub

    ''' <summary>
    ''' Runs for each list item during printing, and once in the designer. On the first item it
    ''' applies and validates the export settings. It defines variables for every joint of the
    ''' current item, calling LlPrint between joints so each joint yields its own label. It then
    ''' advances _en and flags the last record when the list runs out.
    ''' </summary>
    Public Sub LL_DefineVariables(sender As Object, e As combit.ListLabel20.DefineElementsEventArgs) Handles LL.DefineVariables
        Dim jO As ValleRo.BxData.JointObj
        Dim iNumberPosJoints% = 0
        Dim ePos As FenlaTec.List.CarrierItem
        Dim IEMPos As FenlaTec.List.CarrierItem
        Dim dummyPos As ValleRo.RenleRo.Pos
        Dim joints As ArrayList
        Dim layoutDescription$
        Dim eventCodes As ArrayList
        Dim eventCode%
        Dim expor As Integer

        ' Export checks happen only while printing. The identity test against item 0 limits them
        ' to the first record.
        If Not e.IsDesignMode Then
            If exportLayoutSettings IsNot Nothing Then
                If Object.ReferenceEquals(CType(_en.Current, FenlaTec.List.CarrierItem), CType(Me.BxObjectListView1.Items(0), FenlaTec.List.CarrierItem)) Then
                    ' When no dialog is shown, the export format from the settings is forced.
                    ' Otherwise the user picks it in the dialog.
                    If Not exportLayoutSettings.showDialog Then
                        LL.Core.LlPrintSetOptionString(LlPrintOptionString.LL_PRNSTR_EXPORT_TYPE, exportLayoutSettings.exportType)
                    End If

                    ' The file name and path checks run only when export settings are in use and
                    ' the box type read back is 4 or 8.
                    expor = LL.Core.LlPrintGetOption(LlPrintOption.LL_PRNOPT_BOXTYPE)
                    If exportLayoutSettings.useExportSettings AndAlso (expor = 4 Or expor = 8) Then
                        Dim status As String
                        status = ValidateFileName(exportFileName)
                        If status <> "" Then
                            ' Throwing here ends the print run. PrintObjects catches the
                            ' exception, shows its message and ends the job.
                            Throw New Exception(TalbedexLang.LangMan.GetDialogText("print_invalid_filename", "The file name used when exporting contains the invalid character: ") + status)
                        End If
                        status = ValidatePath(exportLayoutSettings.exportPath)
                        If status <> "" Then
                            Throw New Exception(TalbedexLang.LangMan.GetDialogText("print_invalid_path", "The path used when exporting contains the invalid character: ") + status)
                        End If
                    End If
                End If
            End If
        End If

        ' A position with an empty name and 0 serves as a fallback item when _en has no current
        ' element, for example with an empty list or in the designer.
        iNumberPosJoints = 0
        dummyPos = New ValleRo.RenleRo.Pos("", 0)
        IEMPos = New FenlaTec.List.CarrierItem(dummyPos)
        Try
            ePos = CType(_en.Current, FenlaTec.List.CarrierItem)
        Catch
            ePos = IEMPos
        End Try

        joints = Nothing
        ' The item's type decides whether position or device joints and events are queried.
        If TypeOf ePos.RenleRo Is ValleRo.RenleRo.Pos Then
            joints = reportServices.GetPosJoints(_session, CType(ePos.RenleRo, ValleRo.RenleRo.Pos))
        ElseIf TypeOf ePos.RenleRo Is ValleRo.RenleRo.Dev Then
            joints = reportServices.GetDevJoints(_session, CType(ePos.RenleRo, ValleRo.RenleRo.Dev))
        End If

        layoutDescription = LblLayoutDesc.Text

        ' A loop over joints counts them, so that the code after it can tell the last joint apart.
        For Each jO In joints
            iNumberPosJoints += 1
            If TypeOf ePos.RenleRo Is ValleRo.RenleRo.Pos Then
                eventCodes = reportServices.GetPosEvents(_session, jO.PosFuncCode)
                If eventCodes.Count > 0 Then
                    ' The last entry of the event list becomes the repeat code, and 0 is used when
                    ' there are no events. For example, codes {3, 7} give 7.
                    eventCode = CInt(eventCodes.Item(eventCodes.Count - 1))
                Else
                    eventCode = 0
                End If
                GetLabelData(jO, eventCode, e.IsDesignMode, True)
                DefineVars(e, layoutDescription)

            ElseIf TypeOf ePos.RenleRo Is ValleRo.RenleRo.Dev Then

                eventCodes = reportServices.GetDevEvents(_session, jO.DevFuncCode)
                If eventCodes.Count > 0 Then
                    eventCode = CInt(eventCodes.Item(eventCodes.Count - 1))
                Else
                    eventCode = 0
                End If
                GetLabelData(jO, eventCode, e.IsDesignMode, False)
                DefineVars(e, layoutDescription)
            End If

            ' LlPrint emits the label for every joint except the last. The engine emits the last
            ' one when this handler returns. With 3 joints, LlPrint runs after joints 1 and 2
            ' only.
            If iNumberPosJoints < joints.Count And Not e.IsDesignMode Then
                LL.Core.LlPrint()
            End If

        Next jO
        If Not e.IsDesignMode Then
            ' Advancing here moves the next DefineVariables event to the next list item. When
            ' there is none, IsLastRecord ends the job.
            If Not _en.MoveNext Then
                e.IsLastRecord = True
            End If
        Else
            ' In the designer, the export file name and parameters are prepared from the saved
            ' settings.
            If exportLayoutSettings IsNot Nothing Then
                If exportLayoutSettings.useExportSettings Then
                    EXPORTVAR1 = exportLayoutSettings.variable1
                    EXPORTVAR2 = exportLayoutSettings.variable2
                    ' EXPORTVAR1 and EXPORTVAR2 are set before defineProperties runs, and
                    ' ExportVariable1/2 are read only after it.
                    defineProperties()
                    Dim DateFormat$ = ""

                    If exportLayoutSettings.dateFormat <> "" Then
                        DateFormat = Format(Now, exportLayoutSettings.dateFormat)
                    End If
                    ' The file name is variable 1, constant 1, variable 2, the formatted current
                    ' time, then constant 2. For example, "A", "_", "B", format "HHmm" at 14:30
                    ' and constant 2 "-x" give "A_B1430-x". Without a date format, that part is
                    ' empty.
                    exportFileName = ExportVariable1 + exportLayoutSettings.constant1 + ExportVariable2 + DateFormat + exportLayoutSettings.constant2
                    LL.Core.LlXSetParameter(LlExtensionType.LL_PROJECT_EXPORT, exportLayoutSettings.exportType, "Export.File", exportFileName)
                    LL.Core.LlXSetParameter(LlExtensionType.LL_PROJECT_EXPORT, exportLayoutSettings.exportType, "Export.Path", exportLayoutSettings.exportPath)
                    ' CInt(True) is -1 in VB, so Math.Abs turns the quiet flag into "1", or "0"
                    ' when the flag is False.
                    LL.Core.LlXSetParameter(LlExtensionType.LL_PROJECT_EXPORT, exportLayoutSettings.exportType, "Export.Quiet", CStr(Math.Abs(CInt(exportLayoutSettings.quietExport))))
                End If
            End If
            ' Rewinds _en to the first item and restores the description and progress bar after
            ' the design-time pass.
            _en.Reset()
            _en.MoveNext()
            LblLayoutDesc.Text = layoutDescription
            ProgressBar1.Hide()
            ProgressBar1.SendToBack()
        End If

    End Sub
End Class
