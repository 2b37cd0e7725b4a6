' Prints and designs certificate layouts with the ListLabel20 print engine, using the items of the
' form's list view as records. PrintObjects writes the selected layout to a temporary file and
' registers variables and fields with the engine. It can also set up a file export. It then walks
' the items through the shared enumerator _en, so that consecutive records with the same event
' code form one certificate: a chart, optional cover pages, a main page, an optional second-repeat
' table and a signature table. Design registers the same variables and fields, opens the designer
' on a temporary copy of the layout, and stores the file back when it is new or was changed. Both
' methods rely on form-level state (LL, _en, variablesArray, EventClassCode, _bOnePage,
' _bSecondRepeat), and variables must be defined before the engine starts printing or designing.
Imports System.IO
Imports combit.ListLabel20

Imports ValleRo
Imports ValleRo.Constants
Imports ValleRo.UserSettings
Imports ValleRo.BxData
Imports FenlaTec.List
Imports TalbedexLang


Partial Public Class frmPrintCert
    Inherits frmBase

#Region " Private variables "
#End Region
#Region " Functions "

    ''' <summary>
    ''' Catches every exception and shows it in a message box. When preview is True the job runs in
    ''' preview mode and no options dialog is shown; otherwise it runs in export mode, and the
    ''' export settings decide whether the dialog appears.
    ''' </summary>
    Public Overrides Sub PrintObjects(ByVal preview As Boolean)

        ' The name in the temp directory is fixed. It is deleted before and after use, because
        ' File.Open with FileMode.CreateNew below throws if the file already exists.
        Dim layoutFile As String = Path.GetTempPath & "layout.lst"
        Dim index As Integer
        Dim currentEventCode As Integer                 'Code of the Eventtype

        Dim currentRepeatNr As Integer
        Dim printDestination As Integer
        ' Starting at 0 means the first record, whose event code differs from 0, enters the block
        ' that builds the graph for its event group.
        Dim oldEventCode As Integer = 0                 'Logic to avoid reprozessing of a Calibration having
        'multiple Repeats.
        Dim _LLPrintWithBoxIsInProgress As Boolean = False
        'Save result image for possible later printing
        Dim bImg As Image = Nothing

        ' These settings supply the export file name parts, export type, path, quiet flag and
        ' whether the options dialog is shown.
        Dim exportSettingsPath As ExportLayoutSettings
        Me.Cursor = Cursors.WaitCursor

        Try
            exportSettingsPath = Me.GetExportLayoutSettings(ReportTypes.CERTIFICATE)

            If File.Exists(layoutFile) Then
                File.Delete(layoutFile)
            End If

            'Reset
            ClearFields()
            ClearVariables()

            ' The first definition pass uses the default set, so the engine knows every variable
            ' and field name before real records are read.
            variablesArray = deafultVariablesArray

            LL_DefineVariables(LL, _defineDummyElements)
            LL_DefineFields(LL, _defineDummyElements)

            ' _en is form-level and is also read by CreateRegularGraph and the other helpers;
            ' positioning it on the first item makes the initial graph come from the first record.
            _en = MyBase.BxObjectListView1.Items.GetEnumerator
            _en.Reset()
            _en.MoveNext()

            Dim _hMF As IntPtr
            Dim _metaFile As Imaging.Metafile = Nothing
            ' One chart control serves the whole run and is reused for every event group; it is
            ' disposed only after the job ends.
            Dim bxChartControlPrint As New BxChartControlLibrary.BxChartControl
            Try
                ' If building the graph fails, the catch still registers Calibration.Graphic with
                ' an empty handle, so the layout never lacks the variable.
                _metaFile = Me.CreateRegularGraph(_en, True, bxChartControlPrint, True)
                _hMF = _metaFile.GetHenhmetafile()
                With LL
                    .Variables.AddFromHandle("Calibration.Graphic", _hMF, LlFieldType.Drawing_hEMeta)
                End With
            Catch
                With LL
                    .Variables.AddFromHandle("Calibration.Graphic", Nothing, LlFieldType.Drawing_hEMeta)
                End With
            End Try
            If _metaFile IsNot Nothing Then _metaFile.Dispose()

            With LL
                .Variables.Add("Calibration.Procedure.ECCENTRICITYPIC", PictureBox3.Image)
            End With

            Dim layoutData As String
            ' Encoding.Default writes the layout in the system's ANSI code page, and the same
            ' encoding is used when Design reads it back.
            Dim fs As New IO.StreamWriter(File.Open(layoutFile, FileMode.CreateNew), System.Text.Encoding.Default)
            Try
                'Datei schreiben
                layoutData = reportLayoutServices.GetFileData(False, CType(CboLayout.SelectedItem, ReportItem))
                ' Limited demo databases get limitedDemo inserted just before the last "[Object]"
                ' section. InStrRev is 1-based and String.Insert is 0-based, so pos - 1 is the
                ' index of the bracket: "[Object]" at position 120 gives index 119. If "[Object]"
                ' is absent, pos is 0 and Insert receives -1, which throws into the outer handler.
                If ValleRo.Connection.LimitedDemoVersionDb = True Then
                    Dim pos As Integer = InStrRev(layoutData, "[Object]")
                    layoutData = layoutData.Insert(pos - 1, Me.limitedDemo)
                End If
                fs.Write(layoutData)
                fs.Flush()
            Finally
                fs.Close()
            End Try

            Dim strTemp As String = ""
            'Exporting to file
            If exportSettingsPath.useExportSettings = True Then
                ' EXPORTVAR1 and EXPORTVAR2 are set and variablesArray cleared before
                ' DefineProperties runs, and only then are ExportVariable1 and ExportVariable2
                ' read to build the file name.
                EXPORTVAR1 = exportSettingsPath.variable1
                EXPORTVAR2 = exportSettingsPath.variable2
                variablesArray = Nothing
                DefineProperties()
                Dim dateValue As String = ""
                ' An empty dateFormat leaves the date part of the file name empty.
                If exportSettingsPath.dateFormat <> "" Then
                    dateValue = Format(Now, exportSettingsPath.dateFormat)
                End If
                ' The export file name is ExportVariable1, constant1, ExportVariable2, the
                ' formatted date and constant2, joined in that order with no separators.
                strTemp = Me.ExportVariable1 & exportSettingsPath.constant1 & Me.ExportVariable2 & dateValue & exportSettingsPath.constant2
                LL.Core.LlXSetParameter(LlExtensionType.Export, exportSettingsPath.exportType, "Export.File", strTemp)
                LL.Core.LlXSetParameter(LlExtensionType.Export, exportSettingsPath.exportType, "Export.Path", exportSettingsPath.exportPath)
                ' CInt(True) is -1 in Visual Basic, so Math.Abs turns the flag into "1" for True
                ' and "0" for False.
                LL.Core.LlXSetParameter(LlExtensionType.Export, exportSettingsPath.exportType, "Export.Quiet", CStr(Math.Abs(CInt(exportSettingsPath.quietExport))))
            End If

            'select Printer if necessary
            If preview Then
                ' In preview mode no options dialog is shown, and the destination read below comes
                ' from the engine.
                LL.Core.LlPrintWithBoxStart(LlProject.List, layoutFile, LlPrintMode.Preview, LlBoxType.NormalWait, Me.Handle, LangMan.GetuniversalText("PrintingPreview", "Printing to Preview"))
            Else
                LL.Core.LlPrintWithBoxStart(LlProject.List, layoutFile, LlPrintMode.Export, LlBoxType.NormalWait, Me.Handle, LangMan.GetuniversalText("Printing", "Printing"))

                If exportSettingsPath.useExportSettings = True Then
                    If exportSettingsPath.showDialog = True Then
                        LL.Core.LlPrintOptionsDialog(Me.Handle, "")
                    Else
                        ' With the dialog suppressed, the export type from the settings is forced
                        ' as the output format.
                        LL.Core.LlPrintSetOptionString(LlPrintOptionString.Export, exportSettingsPath.exportType)
                    End If
                Else
                    LL.Core.LlPrintOptionsDialog(Me.Handle, "")
                End If
            End If
            _LLPrintWithBoxIsInProgress = True

            ' Read after the options dialog, because the user may change the destination there.
            printDestination = LL.Core.LlPrintGetOption(LlPrintOption.PrintDlgDest)

            ' File name and path are checked only when export settings are in use and the
            ' destination is 4 or 8. Each validator returns the offending character or an empty
            ' string, and a throw here reaches the handler that ends the open job.
            If exportSettingsPath.useExportSettings = True AndAlso (printDestination = 4 Or printDestination = 8) Then 'If export Mode is active, check the filename
                Dim result As String
                result = ValidateFileName(strTemp)

                If result <> "" Then
                    Throw New Exception(LangMan.GetDialogText("print_invalid_filename", "The file name used when exporting contains the invalid character: ") & result)
                End If

                result = ValidatePath(exportSettingsPath.exportPath)

                If result <> "" Then
                    Throw New Exception(LangMan.GetDialogText("print_invalid_path", "The path used when exporting contains the invalid character: ") & result)
                End If

            End If

            ' calRecord counts MoveNext calls when the enumerator is put back on the current
            ' record after a look-ahead. Reset followed by index MoveNext calls leaves Current on
            ' item number index; for example, index = 3 ends on the third item.
            Dim calRecord As Integer = 0
            ' Starts at 0, so the first event group always reaches the cover-page check with a
            ' differing code.
            Dim coverEventCode As Integer
            'Initialize LL-Print
            index = 0
            _en.Reset()
            variablesArray = Nothing
            Dim eventRepeatCount As Integer = 0
            ' Each pass handles one record. A second repeat consumed further down advances the
            ' enumerator without resetting it, so the loop skips that record.
            While _en.MoveNext()
                ' For an Integer, Nothing is 0, so the reset is skipped on the first pass. After
                ' that, the project state is reset each time the event code changes from one
                ' record to the next.
                If currentEventCode <> Nothing Then
                    If currentEventCode <> CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode Then
                        LL.Core.LlPrintResetProjectState()
                    End If
                End If
                variablesArray = Nothing
                currentEventCode = CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode
                currentRepeatNr = CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).RepeatNr

                'show dialog
                index = index + 1
                ' The percentage is index divided by the item count, times 100, rounded by CInt: 1
                ' of 3 items gives 33.33, which becomes 33.
                LL.Core.LlPrintSetBoxText(LangMan.GetuniversalText("Printing", "Printing") & "...", CInt(index / MyBase.BxObjectListView1.Items.Count * 100))
                'reset graph-properties
                If currentEventCode <> oldEventCode Then
                    ' Counts how many records in a row, starting at the current one, share this
                    ' event code. Example: three repeats of one event give eventRepeatCount = 3.
                    Do
                        If CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode = currentEventCode Then eventRepeatCount += 1 Else Exit Do
                    Loop While _en.MoveNext()
                    ' The counting loop moved the enumerator past the group, so it is put back on
                    ' the current record.
                    calRecord = 0
                    _en.Reset()
                    Do While calRecord < index
                        _en.MoveNext()
                        calRecord += 1
                    Loop

                    ' Clears series from the previous event group so the new chart shows only this
                    ' group's repeats.
                    _graphPropertiesAlreadySet = False
                    bxChartControlPrint.SeriesCollection.DeleteAll()
                    'EventClassCode zum ersten mal nach abfrage des CurrentEventCode
                    'definiert die prozedur fest !
                    EventClassCode = GetEventClass(currentEventCode)
                    ' Example: eventRepeatCount = 3 gives _colorIndex = 5. eventRepeatCount is set back to 0 after the event
                    ' loop, so the count never carries over to the next event.
                    _colorIndex = 8 - eventRepeatCount
                    'loop through table like in standart report
                    Do
                        ' Walks every record of the group from the current one and calls
                        ' DefineProperties for each. Series are added to the shared chart for
                        ' every repeat, and the metafile kept is the one built for the last
                        ' record. Graph errors are swallowed so the certificate still prints
                        ' without a chart.
                        If CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode = currentEventCode Then
                            ' Records later in this group then have oldEventCode equal to their
                            ' code and skip this block.
                            oldEventCode = CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode 'Record changed -> not longer to print
                            DefineProperties()
                            If _metaFile IsNot Nothing Then _metaFile.Dispose()
                            If EventClassCode = ValtaRa.Constants.EventClasses.STANDARD_CALIBRATION Then
                                Try
                                    _metaFile = Me.CreateRegularGraph(_en, False, bxChartControlPrint, True)
                                Catch
                                End Try

                            ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then
                                Try
                                    'RepeatTypes als enum mit ProcedureCodes ........
                                    If RepeatType = ValtaRa.Constants.RepeatTypes.Linearity Then _metaFile = Me.CreateRegularGraph(_en, False, bxChartControlPrint, True)
                                    Dim image2 As Image = GetImage()
                                    If image2 IsNot Nothing Then
                                        bImg = image2
                                    End If
                                Catch
                                End Try

                            ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SWITCH_CALIBRATION Then
                                Try

                                    _metaFile = Me.CreateSwitchGraph(_en, False, bxChartControlPrint)
                                Catch
                                End Try

                            End If
                        Else
                            Exit Do
                        End If
                    Loop While _en.MoveNext()
                    ' Count and position are reset so the next group counts from zero and the rest
                    ' of this pass works on the current record.
                    eventRepeatCount = 0
                    calRecord = 0
                    _en.Reset()
                    Do While calRecord < index
                        _en.MoveNext()
                        calRecord += 1
                    Loop
                End If
                Try
                    ' Decides _bOnePage. General maintenance events never use one page. Other
                    ' events use one page only when the next record has the same event code, that
                    ' is, a second repeat. When the next record differs or there is none, :TextASL
                    ' is disabled. Any failure falls back to False, and both paths put the
                    ' enumerator back on the current record.
                    LL.Core.LlPrintEnableObject(":TableASL", False)
                    If EventClassCode = ValtaRa.Constants.EventClasses.GENERAL_MAINTENANCE_EVENT Then
                        _bOnePage = False
                    Else
                        _bOnePage = True
                    End If
                    If _en.MoveNext() Then
                        If currentEventCode = CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode Then
                        Else
                            Try
                                _bOnePage = False
                                LL.Core.LlPrintEnableObject(":TextASL", False)
                            Catch ex2 As Exception
                            End Try
                        End If
                    Else
                        Try
                            _bOnePage = False
                            LL.Core.LlPrintEnableObject(":TextASL", False)
                        Catch ex2 As Exception
                        End Try
                    End If
                    calRecord = 0
                    _en.Reset()
                    Do While calRecord < index
                        _en.MoveNext()
                        calRecord += 1
                    Loop
                Catch ex As Exception
                    _bOnePage = False
                    calRecord = 0
                    _en.Reset()
                    Do While calRecord < index
                        _en.MoveNext()
                        calRecord += 1
                    Loop
                End Try

                ' The group loop last ran DefineProperties on the group's final record, so for
                ' scale calibrations it runs again for the current record.
                If EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then
                    DefineProperties()
                End If


                ' Real variables are defined and all objects enabled, then :TextASL is disabled
                ' again unless the certificate fits on one page.
                LL_DefineVariables(LL, _defineElements)
                LL.Core.LlPrintEnableObject("", True)

                'define Objects except TextObject
                If Not _bOnePage Then
                    Try
                        LL.Core.LlPrintEnableObject(":TextASL", False)
                    Catch ex2 As Exception
                    End Try
                End If

                ' The chart built for the group is rendered as an EMF+ dual metafile and handed to
                ' the layout. On failure an empty handle is registered instead.
                SetGraphProperties(_en, bxChartControlPrint, Me.reportLayoutServices.GetAutoScale)
                If _metaFile IsNot Nothing Then _metaFile.Dispose()
                Try
                    _metaFile = bxChartControlPrint.GetChartToMetafile("", Imaging.EmfType.EmfPlusDual)
                    _hMF = _metaFile.GetHenhmetafile
                    With LL
                        .Variables.AddFromHandle("Calibration.Graphic", _hMF, LlFieldType.Drawing_hEMeta)
                    End With
                Catch
                    With LL
                        .Variables.AddFromHandle("Calibration.Graphic", Nothing, LlFieldType.Drawing_hEMeta)
                    End With
                End Try

                ' bImg lives for the whole run, so PictureBox6.Image is used only until some scale
                ' calibration has produced an image; later groups reuse that image.
                If bImg Is Nothing Then
                    With LL
                        .Variables.Add("Calibration.Procedure.ECCENTRICITYPIC", PictureBox6.Image)
                    End With
                Else
                    With LL
                        .Variables.Add("Calibration.Procedure.ECCENTRICITYPIC", bImg)
                    End With
                End If

                ' coverEventCode starts at 0, so the cover pages are printed once per change of event code.
                ' EVENTCLASSCODE is set to -1, -2 and -3 so the layout can tell the cover pages
                ' apart. A cover page is printed only if the layout uses the matching COVERn
                ' variable.
                If currentEventCode <> coverEventCode Then
                    With LL
                        .Variables.Add("Calibration.Results.EVENTCLASSCODE", -1)
                        If LL.Core.LlPrintIsVariableUsed("COVER1") Then LL.Core.LlPrint()
                        .Variables.Add("Calibration.Results.EVENTCLASSCODE", -2)
                        If LL.Core.LlPrintIsVariableUsed("COVER2") Then LL.Core.LlPrint()
                        .Variables.Add("Calibration.Results.EVENTCLASSCODE", -3)
                        If LL.Core.LlPrintIsVariableUsed("COVER3") Then LL.Core.LlPrint()
                        coverEventCode = currentEventCode
                    End With
                End If
                ' After the cover pages, the real class code is restored so the main page sees it.
                With LL
                    .Variables.Add("Calibration.Results.EVENTCLASSCODE", Me.EventClassCode)
                End With

                'seperate checking the second Repeat required by Certificates
                If _bOnePage Then
                    ' When the next record is a second repeat, variables are defined again while
                    ' _bSecondRepeat is True, so the main page can also show the second repeat's
                    ' values. The enumerator is then put back on the current record.
                    If _en.MoveNext() Then
                        If currentEventCode = CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode Then
                            _bSecondRepeat = True
                            variablesArray = Nothing
                            If EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then
                                DefineProperties()
                            End If
                            LL_DefineVariables(LL, _defineElements)
                        End If
                        calRecord = 0
                        _en.Reset()
                        Do While calRecord < index
                            _en.MoveNext()
                            calRecord += 1
                        Loop
                    End If
                End If
                _bSecondRepeat = False

                'should we print now or wait for the signatures.....
                LL.Core.LlPrint()

                ' Once the main page is printed, the table objects are disabled before fields are
                ' defined; either call may fail on a layout without that object, and the failure
                ' is ignored.
                Try
                    LL.Core.LlPrintEnableObject(":TableASL", False)
                Catch ex2 As Exception
                End Try
                Try
                    LL.Core.LlPrintEnableObject(":TableSignature", False)
                Catch ex2 As Exception
                End Try

                LL_DefineFields(LL, _defineElements)

                ' In one-page mode a following second repeat is consumed here: index is advanced
                ' and the enumerator is not reset, so the outer loop continues after it. Only
                ' :TableASL is enabled while its fields are defined. If the next record belongs to
                ' another event, the enumerator goes back to the current record.
                If _bOnePage Then
                    If _en.MoveNext() Then
                        If currentEventCode = CType(CType(_en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result).EventCode Then
                            _bSecondRepeat = True
                            index = index + 1
                            LL.Core.LlPrintSetBoxText(LangMan.GetuniversalText("Printing", "Printing") & "...", CInt(index / MyBase.BxObjectListView1.Items.Count * 100))
                            LL.Core.LlPrintEnableObject("", False)
                            LL.Core.LlPrintEnableObject(":TableASL", True)
                            LL_DefineFields(LL, _defineElements)

                        Else
                            calRecord = 0
                            _en.Reset()
                            Do While calRecord < index
                                _en.MoveNext()
                                calRecord += 1
                            Loop
                        End If
                    End If
                End If
                _bSecondRepeat = False
                'Definition of signatures
                Try
                    ' Only the signature table is enabled. Its fields come from LL_DefineFields2
                    ' with arguments built from currentEventCode and the flags of _defineElements.
                    ' Errors are ignored, so layouts without a signature table still print.
                    LL.Core.LlPrintEnableObject("", False)
                    LL.Core.LlPrintEnableObject(":TableSignature", True)
                    Dim defElem2 As New DefineElementsEventArgs(currentEventCode, _defineElements.IsDesignMode, _defineElements.ProgressPercent, _defineElements.IsLastRecord, False)
                    LL_DefineFields2(LL, defElem2)
                Catch ex2 As Exception
                End Try

                ' Closes table output for this record and re-enables every object for the next
                ' pass.
                LL.Core.LlPrintFieldsEnd()
                LL.Core.LlPrintEnableObject("", True)

            End While

            ' Ends the job and clears the flag so a later exception cannot end it again. The
            ' preview display is opened only when the destination is 2; afterwards the preview
            ' files and the temporary layout are removed.
            LL.Core.LlPrintEnd()
            _LLPrintWithBoxIsInProgress = False
            Me.Cursor = Cursors.Default
            If printDestination = 2 Then LL.Core.LlPreviewDisplay(layoutFile, "", Me.Handle)

            LL.Core.LlPreviewDeleteFiles(layoutFile, "")
            If File.Exists(layoutFile) Then
                File.Delete(layoutFile)
            End If

            If _metaFile IsNot Nothing Then _metaFile.Dispose()
            bxChartControlPrint.Dispose()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' A missing table object is reported with an extra hint when the current event is a
            ' scale calibration.
            If TypeOf ex Is combit.ListLabel20.LL_No_TableObject_Exception Then
                If Me.EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then
                    Dim msg2 As String = LangMan.GetDialogText("print_error_NoWITable", " The Certificate layout does not contain any table object(s) for Weighing Instruments! ")
                    MessageBox.Show(ex.Message & msg2, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show(ex.Message, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' An open job is ended with LlPrintEnd(0) unless the user aborted it.
                If _LLPrintWithBoxIsInProgress And Not (TypeOf (ex) Is combit.ListLabel20.LL_User_Aborted_Exception) Then
                    LL.Core.LlPrintEnd(0)
                    _LLPrintWithBoxIsInProgress = False
                End If
            End If
            If File.Exists(layoutFile) Then
                File.Delete(layoutFile)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' When bNew is True and no layout is selected, the designer starts on a new file. LayoutName
    ''' names the temp file and the new report, and LayoutDescription is stored with it. Errors are
    ''' shown in a message box, not thrown.
    ''' </summary>
    Public Overrides Sub Design(ByVal bNew As Boolean, Optional ByVal LayoutName As String = "", Optional ByVal LayoutDescription As String = "")
        Dim layoutData As String
        Dim layoutFile As String 'File with definition
        Dim dateModified As DateTime
        Try
            ' Demo databases block opening and saving external files from inside the designer.
            If Connection.LimitedDemoVersionDb = True Then

                LL.DesignerWorkspace.ProhibitedActions.Add(LlDesignerAction.ExtFileOpen)
                LL.DesignerWorkspace.ProhibitedActions.Add(LlDesignerAction.ExtFileSave)

            End If
            ' Does nothing when there are no layouts and no new one is requested.
            If CboLayout.Items.Count > 0 Or bNew Then

                Me.Cursor = Cursors.WaitCursor

                _en = MyBase.BxObjectListView1.Items.GetEnumerator
                _en.Reset()
                _en.MoveNext()

                ' A given LayoutName becomes the temp file name; otherwise tempfile.lst is used.
                If LayoutName <> "" Then
                    layoutFile = Path.GetTempPath & LayoutName
                Else
                    layoutFile = Path.GetTempPath & "tempfile.lst"
                End If

                If File.Exists(layoutFile) Then
                    File.Delete(layoutFile)
                End If

                ' The selected layout is written out unless a new layout is wanted with nothing
                ' selected. A new layout can therefore start from the selected one. dateModified
                ' records the write time for change detection.
                If Not (bNew And CboLayout.SelectedIndex = -1) Then
                    Dim fs As New IO.StreamWriter(File.Open(layoutFile, FileMode.CreateNew), System.Text.Encoding.Default)
                    Try
                        'Datei schreiben
                        layoutData = reportLayoutServices.GetFileData(False, CType(CboLayout.SelectedItem, ReportItem))

                        fs.Write(layoutData)
                        fs.Flush()
                    Finally
                        fs.Close()
                    End Try

                    dateModified = File.GetLastWriteTime(layoutFile)
                End If

                ' Passing -1 for SortVariables turns on sorted variable lists in the designer.
                LL.Core.LlSetOption(LlOption.SortVariables, -1)

                Dim _hMF As IntPtr
                Dim _metaFile As Imaging.Metafile = Nothing
                Dim bxChartControlDummy As New BxChartControlLibrary.BxChartControl

                If BxObjectListView1.Items.Count > 0 Then
                    variablesArray = Nothing 'Initially we work directly against the list view
                Else
                    variablesArray = deafultVariablesArray 'Return the default set of RecordObj.
                End If

                ' Variables, the sample graph from the first record and the eccentricity picture
                ' are registered before the designer opens, so the designer can offer them.
                LL_DefineVariables(LL, _defineDummyElements)

                Try
                    _metaFile = Me.CreateRegularGraph(_en, True, bxChartControlDummy, True)
                    _hMF = _metaFile.GetHenhmetafile()
                    With LL
                        .Variables.AddFromHandle("Calibration.Graphic", _hMF, LlFieldType.Drawing_hEMeta)
                    End With
                Catch
                    With LL
                        .Variables.AddFromHandle("Calibration.Graphic", Nothing, LlFieldType.Drawing_hEMeta)
                    End With
                End Try
                If _metaFile IsNot Nothing Then _metaFile.Dispose()
                bxChartControlDummy.Dispose()

                With LL
                    .Variables.Add("Calibration.Procedure.ECCENTRICITYPIC", PictureBox3.Image)
                End With

                LL_DefineFields(LL, _defineDummyElements)

                Me.Cursor = Cursors.Default

                If bNew And CboLayout.SelectedIndex = -1 Then
                    ' FileAlsoNew lets the designer open a file that does not exist yet.
                    LL.Core.LlDefineLayout(Me.Handle, "Certificate", LlProject.List Or LlProject.FileAlsoNew, layoutFile)
                Else
                    LL.Core.LlDefineLayout(Me.Handle, "Certificate", LlProject.List, layoutFile)
                End If

                'Save the file content if there are any changes
                If File.Exists(layoutFile) Then
                    ' Saves when the layout is new or its last write time differs from the one
                    ' recorded before design. A new layout with nothing selected has a default
                    ' dateModified, but bNew forces the save anyway.
                    If bNew Or DateTime.Compare(dateModified, File.GetLastWriteTime(layoutFile)) <> 0 Then
                        Dim sr As StreamReader = New StreamReader(layoutFile, System.Text.Encoding.Default)
                        layoutData = sr.ReadToEnd
                        sr.Close()
                        If bNew Then
                            Try
                                ' The key is "CBO-1-" followed by the result of
                                ' RemoveSpecialCharacters applied to LayoutName.
                                Dim report As New ReportItem(LayoutName, LayoutDescription, 0, "CBO-" & 1 & "-" & Helpers.RemoveSpecialCharacters(LayoutName))
                                reportLayoutServices.InsertReport(False, report, ReportTypes.CERTIFICATE, layoutData)
                                ' The combo box is reloaded from the stored certificate list and
                                ' its first entry selected.
                                Me.CboLayout.Items.Clear()
                                Me.CboLayout.Items.AddRange(reportLayoutServices.GetCertificateList)
                                If CboLayout.Items.Count > 0 Then
                                    Me.CboLayout.SelectedIndex = 0
                                End If
                            Catch
                                ' The message names the temp file, and Return skips the deletion
                                ' below, so the designed layout stays in the temp directory.
                                Dim msg As String
                                msg = LangMan.GetDialogText("print_error_saving", "Error saving new layout, ")
                                Dim msg2 As String = LangMan.GetDialogText("print_error_saving2", " saved in temp-directory")
                                MessageBox.Show(msg & layoutFile & msg2)
                                Return
                            End Try
                        Else
                            ' An existing layout is overwritten in place with the designer's
                            ' output.
                            reportLayoutServices.PutFileData(False, CType(CboLayout.SelectedItem, ReportItem), layoutData)
                        End If
                    End If
                End If

                ' The temporary copy is removed once its content has been stored.
                If File.Exists(layoutFile) Then
                    File.Delete(layoutFile)
                End If

            End If

        Catch ex As Exception
            ' Every error from the designer run ends in this message, with the cursor restored
            ' first.
            Me.Cursor = Cursors.Default
            MessageBox.Show("Information: " + ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
#End Region
#Region " Variables  "
#Region "EXPORTACION"
#End Region

#End Region

End Class
