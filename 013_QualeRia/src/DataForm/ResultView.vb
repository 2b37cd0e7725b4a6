' Shows one calibration event result as a vertical stack of child views inside panContainer and
' coordinates the editing of that stack. BxUpdateFromSource reads the EventResult from
' ResultViewData1, fills the summary panel, then adds a graph, optional average-result slots and
' per-repeat grid and property views, followed by document links and signatures. BeginEdit,
' EndEdit and CancelEdit pass each step to the child views in the panel while window painting is
' suspended. EndEdit validates through IsComplete, verifies a signature, saves the children, logs
' work order number changes, recomputes averages and resets approvals. Five parallel lists keep
' child views for reuse across refreshes, and mbEnding stops rebuilds while EndEdit is saving.
Imports System.Runtime.InteropServices
Imports BrideLia
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa
Imports SytaFen
Imports System.Windows.Forms
Imports JalriZo
Imports RenmeNia
Imports TalbedexLang.LangMan


' created 15.04.2005

' History (insert dates when you make bigger changes):
' - (08.02.2017) Repeat Result Lock.

Namespace DataForm
Partial Public Class ResultView
    Inherits RenmeNia.DtViewBase
    Implements ValleRo.IDeletable

    ' The session of the client (Talbedex.Session); BrideLia.Session, the class, is not meant here.
    Private Shared ReadOnly Property Session() As BrideLia.DataAware.DataAwareSession
        Get
            ' Talbedex.Session is read on every access, so nothing is cached by this property.
            Return Talbedex.Session
        End Get
    End Property

    ''' <summary>
    ''' Created the first time a non-checklist result is shown and reused by every later refresh.
    ''' The end of BxUpdateFromSource selects it on that path.
    ''' </summary>
    Private graphView As ResultGraphUI
    ''' <summary>
    ''' This list and the four below form parallel slots. Element i of each list belongs to the same
    ''' slot, and all five grow together by one element whenever a slot index reaches their count.
    ''' Views are reused on later refreshes and are never removed.
    ''' </summary>
    Private resultGridView As ArrayList
    Private regularPropertyView As ArrayList
    Private switchPropertyView As ArrayList
    Private resultPropertyView As ArrayList
    Private checkListPropertyView As ArrayList
    ''' <summary>
    ''' Refreshed by BxUpdateFromSource whenever a result object exists, but it is added to the
    ''' panel only when the session allows its action code. EndEdit saves its changes.
    ''' </summary>
    Private DocumentLinkView As DocumentLinkView
    Private signatureView As SignatureView
    ''' <summary>
    ''' Captured once in the constructor. BxUpdateFromSource reads fresh options into a local of the
    ''' same name, but its approve-type check and all of EndEdit use this field.
    ''' </summary>
    Private samOptions As VeltaRia.TOptions

#Region " Public base class methods"

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' The session is cast to BrideLia.Session here to read the module options once for the
        ' life of the view.
        samOptions = CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions
        ' While not editing, the editable certificate and work order boxes sit behind the summary
        ' panel, so the summary's read-only values show. BeginEdit brings them to the front, and
        ' EndEdit and CancelEdit send them back.
        txtCertNo.SendToBack()
        txtPosWONumber.SendToBack()
        txtProcWONumber.SendToBack()

        ' One document link view is created for the life of this view. It is not
        ' parent-controlled, so BeginEdit starts its edit cycle explicitly.
        DocumentLinkView = New DocumentLinkView()
        DocumentLinkView.BxParentControlled = False

        ' Gives the data object the session it needs before BxUpdateFromSource calls
        ' GetEventResult.
        ResultViewData1.Session = Talbedex.Session


        ' The slot lists start empty, and BxUpdateFromSource adds views on demand. Filling them
        ' here would only create views that might never be shown.
        resultGridView = New ArrayList
        regularPropertyView = New ArrayList
        resultPropertyView = New ArrayList
        switchPropertyView = New ArrayList
        checkListPropertyView = New ArrayList
        ' Used by EndEdit to get the localized table caption written into audit trail entries.
        uiText = Session.UIText
    End Sub

#End Region

#Region "Eventscanvas events"

    ''' <summary>
    ''' Set inside the repeat loop of BxUpdateFromSource, so it keeps its previous value when a
    ''' result has no repeats.
    ''' </summary>
    Public Property BxResultEventClass As Constants.EventClasses

#End Region

    ''' <summary>
    ''' The Win32 WM_SETREDRAW message. A wParam of zero stops the window from painting and a
    ''' nonzero wParam lets it paint again. The edit methods use this pair so the user does not
    ''' watch the child views change one by one.
    ''' </summary>
    Const WM_SETREDRAW As Integer = 11
    ''' <summary>
    ''' True only between the signature check in EndEdit and its Finally block, which clears it on
    ''' every path.
    ''' </summary>
    Dim mbEnding As Boolean

    ''' <summary>
    ''' Plain Win32 SendMessage through P/Invoke. Every call in this class sits in an empty
    ''' Try/Catch, so a failed call only costs flicker and never aborts an edit.
    ''' </summary>
    <DllImport("user32.dll",
               CharSet:=CharSet.Auto,
               SetLastError:=True)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer,
                                        ByVal wParam As IntPtr, ByVal lParam As IntPtr) _
    As IntPtr
    End Function

    ''' <summary>
    ''' Rebuilds the whole panel from the current EventResult. It clears panContainer and adds views
    ''' in the order they should appear from top to bottom, then refreshes the document link and
    ''' signature views.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        ' While EndEdit is saving, mbEnding is True and this refresh does nothing. Rebuilding
        ' here would clear panContainer while EndEdit is still walking its controls.
        If mbEnding Then
            Exit Sub
        End If
        MyBase.BxUpdateFromSource()

        ' Shadows the field of the same name, so the checks below read fresh options. The
        ' approve-type check further down uses Me.samOptions explicitly.
        Dim samOptions As VeltaRia.TOptions

        samOptions = Session.GetSAMModuleOptions

        Dim nCalibrateRepeats As Integer = 0
        Dim nConfirmationRepeats As Integer = 0
        Dim repeatResult As CalnRepeatResult
        ' ResultView holds an EventResult. It is also stored in eventResultProperty, which EndEdit
        ' and AfterTransactionProcessing read later.
        Dim ResultView As EventResult = ResultViewData1.GetEventResult()

        eventResultProperty = ResultView
        setResultViewData(ResultView)

        ' Scrolling is turned off while views are removed and added, and turned back on at the end
        ' for non-checklist results and for checklists that have at least one view.
        Me.panContainer.AutoScroll = False

        ' Only detaches the views from the panel. The reused views stay in the slot lists and in
        ' the graphView and signatureView fields.
        Me.panContainer.Controls.Clear()
        ' The taller summary, with the procedure work order box, needs both the module option and
        ' the enhanced handling setting. If either one is off, the compact height is used and the
        ' box is hidden.
        If Not samOptions.OptionWorkOrderHandling Or Not Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling Then
            Me.Panel1.Height = Me.ResultSummaryUI1.ViewHeight(False)
            txtProcWONumber.Visible = False
        Else
            Me.Panel1.Height = Me.ResultSummaryUI1.ViewHeight(True)
            txtProcWONumber.Visible = True
        End If

        ' For SWITCH_CALIBRATION the counts are of result points, not of repeats. Example:
        ' two as-found repeats with 5 points each give nCalibrateRepeats = 10 here, but 2 for
        ' other event classes. Averages below are shown only when the matching count exceeds 1.
        For Each repeatResult In ResultView.Repeats
            ' The event class is checked for every repeat, although it is the same value
            ' throughout the loop.
            If ResultView.InstruFunction.EventClass = Constants.EventClasses.SWITCH_CALIBRATION Then
                If repeatResult.CalnPhase = Constants.CalnPhases.AsFound Then
                    nCalibrateRepeats = nCalibrateRepeats + repeatResult.ResultPoints.Count
                End If
                If repeatResult.CalnPhase = Constants.CalnPhases.AsLeft Then
                    nConfirmationRepeats = nConfirmationRepeats + repeatResult.ResultPoints.Count
                End If
            Else
                If repeatResult.CalnPhase = Constants.CalnPhases.AsFound Then
                    nCalibrateRepeats = nCalibrateRepeats + 1
                End If
                If repeatResult.CalnPhase = Constants.CalnPhases.AsLeft Then
                    nConfirmationRepeats = nConfirmationRepeats + 1
                End If
            End If
        Next

        ' One index is shared by average slots and repeat slots. It goes up by one for each slot
        ' shown, so average views and repeat views never share a slot within one refresh.
        Dim resultViewIndex As Integer
        Dim calnRepeatIdx As Integer
        Dim count As Integer

        resultViewIndex = 0

        ' Checklist events get no graph and no leading as-left average.
        If Not ResultView.InstruFunction.EventClass = Constants.EventClasses.EVT_CHKL Then
            If graphView Is Nothing Then
                graphView = New ResultGraphUI
            End If
            graphView.SetShowExpandedUncertaintyInGraph(
                Not samOptions.OptionLightVersion And Session.AppSettings.Calibration.ShowExpandedUncertainty
            )
            graphView.SetErrorGraphScaling(Session.AppSettings.Calibration.GetErrorGraphScalingMultiplier())
            graphView.SetData(ResultView, Session.AppSettings.Calibration.AutomaticGraphScaling,
                              Not samOptions.OptionLightVersion And Session.AppSettings.Calibration.ShowAverageResults)
            ' A fixed height is needed because the graph is docked to the top, and docking sets
            ' only its width.
            graphView.Height = 230
            Me.ShowView(graphView)
            ' The as-left average (LastCaln) goes directly below the graph, before any repeat.
            ' Example: phases AsFound, AsFound, AsLeft, AsLeft in a non-switch event give
            ' nConfirmationRepeats 2, so it goes into slot 0 and the first repeat uses slot 1.
            If Not samOptions.OptionLightVersion AndAlso Session.AppSettings.Calibration.ShowAverageResults Then
                If nConfirmationRepeats > 1 AndAlso ResultView.AverageResultList IsNot Nothing Then
                    ShowAverageResults(ResultView.AverageResultList.LastCaln, ResultView.CalnProcedure, resultViewIndex)
                    resultViewIndex = resultViewIndex + 1
                End If
            End If
        End If

        For count = 1 To ResultView.Repeats.Count
            repeatResult = ResultView.Repeats(count - 1)
            If Not samOptions.OptionLightVersion AndAlso Session.AppSettings.Calibration.ShowAverageResults Then
                ' An as-found average (FirstCaln) is placed before an as-found repeat that is
                ' either the first repeat or follows an as-left repeat. Example: phases AsFound,
                ' AsLeft, AsFound, AsFound give nCalibrateRepeats 3 and place it before repeats 1
                ' and 3, so it appears twice. count > 1 is tested before Repeats(count - 2) is
                ' read, so the index stays in range.
                If ResultView.AverageResultList IsNot Nothing AndAlso
                    ((nCalibrateRepeats > 1 AndAlso
                      repeatResult.CalnPhase = Constants.CalnPhases.AsFound AndAlso
                      count > 1 AndAlso
                      ResultView.Repeats(count - 2).CalnPhase = Constants.CalnPhases.AsLeft) _
                    Or (nCalibrateRepeats > 1 AndAlso
                        repeatResult.CalnPhase = Constants.CalnPhases.AsFound AndAlso
                        count = 1)) Then
                    ShowAverageResults(ResultView.AverageResultList.FirstCaln, ResultView.CalnProcedure, resultViewIndex)
                    resultViewIndex = resultViewIndex + 1
                End If
            End If

            ' A slot is created the first time an index reaches the list count. Example: on the
            ' first refresh, two repeats plus one average need slots 0 to 2, so three views of
            ' each kind are created. Later refreshes with as many slots or fewer create nothing.
            If resultViewIndex + 1 > resultGridView.Count Then
                checkListPropertyView.Add(New CheckListView)
                resultGridView.Add(New ResultRegularGridUI)
                switchPropertyView.Add(New ResultSwitchProperty)
                regularPropertyView.Add(New ResultRegularProperty)
                resultPropertyView.Add(New ResultProperties)
            End If

            ' The switch, scale and standard branches set up the grid the same way and differ only
            ' in which property view follows it. An event class that none of these branches
            ' matches adds nothing here, but the result properties view below is still shown.
            If ResultView.InstruFunction.EventClass = Constants.EventClasses.SWITCH_CALIBRATION Then
                CType(resultGridView(resultViewIndex), ResultRegularGridUI).SetShowUncertainty(Not samOptions.OptionLightVersion)
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetShowExpandedUncertainty(
                          Not samOptions.OptionLightVersion And
                          Session.AppSettings.Calibration.ShowExpandedUncertainty
                )
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetShowUtcOffset(Session.AppSettings.GeneralSettings.ShowUTCOffset)
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetData(repeatResult, ResultView.CalnProcedure, False)
                Me.ShowView(resultGridView(resultViewIndex))
                CType(switchPropertyView(resultViewIndex),
                      ResultSwitchProperty).SetData(repeatResult, ResultView.CalnProcedure.InstruFunction)
                ' For switch results, the switch property view takes the place of the regular
                ' property view.
                Me.ShowView(switchPropertyView(resultViewIndex))
            ElseIf ResultView.InstruFunction.EventClass = Constants.EventClasses.SCALE_CALIBRATION Then
                CType(resultGridView(resultViewIndex), ResultRegularGridUI).SetShowUncertainty(Not samOptions.OptionLightVersion)
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetShowExpandedUncertainty(
                          Not samOptions.OptionLightVersion And
                          Session.AppSettings.Calibration.ShowExpandedUncertainty
                )
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetShowUtcOffset(Session.AppSettings.GeneralSettings.ShowUTCOffset)
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetData(repeatResult, ResultView.CalnProcedure, False)
                Me.ShowView(resultGridView(resultViewIndex))
                ' SecondZero repeats in a SCALE_CALIBRATION show only the grid, with no regular property
                ' view.
                If Not repeatResult.RepeatType = Constants.RepeatTypes.SecondZero Then
                    CType(regularPropertyView(resultViewIndex),
                      ResultRegularProperty).SetData(repeatResult, ResultView.CalnProcedure)
                    Me.ShowView(regularPropertyView(resultViewIndex))
                End If
            ElseIf ResultView.InstruFunction.EventClass = Constants.EventClasses.STANDARD_CALIBRATION Then
                CType(resultGridView(resultViewIndex), ResultRegularGridUI).SetShowUncertainty(Not samOptions.OptionLightVersion)
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetShowExpandedUncertainty(
                          Not samOptions.OptionLightVersion And
                          Session.AppSettings.Calibration.ShowExpandedUncertainty
                )
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetShowUtcOffset(Session.AppSettings.GeneralSettings.ShowUTCOffset)
                CType(resultGridView(resultViewIndex),
                      ResultRegularGridUI).SetData(repeatResult, ResultView.CalnProcedure, False)
                Me.ShowView(resultGridView(resultViewIndex))
                ' Standard calibrations always show the regular property view, with no exception
                ' for the repeat type.
                CType(regularPropertyView(resultViewIndex),
                      ResultRegularProperty).SetData(repeatResult, ResultView.CalnProcedure)
                Me.ShowView(regularPropertyView(resultViewIndex))

            ElseIf ResultView.InstruFunction.EventClass = Constants.EventClasses.EVT_CHKL Then
                ' For checklist events, ResultPoints must be a ResultCheckList, or the cast one
                ' line below throws. Such events show only this view and the result properties
                ' view in each slot.
                CType(checkListPropertyView(resultViewIndex), CheckListView).AutoSize = True
                CType(checkListPropertyView(resultViewIndex), CheckListView).AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
                CType(checkListPropertyView(resultViewIndex), CheckListView).CheckListPassed = repeatResult.Passed
                CType(checkListPropertyView(resultViewIndex),
                      CheckListView).ResultCheckListGroups = CType(repeatResult.ResultPoints, ResultCheckList).ResultCheckListGroups
                CType(checkListPropertyView(resultViewIndex),
                      CheckListView).EventTime = DateTimeHandler.ShowDateTimeWithUTCOffset(repeatResult.CalnTime,
                                                                                           repeatResult.CalnTimeUTCOffset,
                                                                                           Session.AppSettings.GeneralSettings.ShowUTCOffset,
                                                                                           repeatResult.ShowDateOnly)
                ' The technician text is built by GetMadeByText from the names and IDs on the
                ' repeat.
                CType(checkListPropertyView(resultViewIndex), CheckListView).Technician = GetMadeByText(repeatResult)
                Me.ShowView(checkListPropertyView(resultViewIndex))

            End If

            ' Set on every pass with the same value. BxResultEventClass is left unchanged when
            ' there are no repeats.
            BxResultEventClass = ResultView.InstruFunction.EventClass

            CType(resultPropertyView(resultViewIndex),
                  ResultProperties).FieldReferenceFromNumericalControls(False)
            ' A repeat slot may have been used for an average on an earlier refresh, so IsAverage
            ' is reset explicitly. IsComplete and EndEdit branch on this flag.
            CType(resultPropertyView(resultViewIndex), ResultProperties).IsAverage = False
            CType(resultPropertyView(resultViewIndex), ResultProperties).IsRoundAwayFromZero = ResultView.RoundAwayFromZero
            CType(resultPropertyView(resultViewIndex),
                  ResultProperties).IsAsFound = repeatResult.CalnPhase = Constants.CalnPhases.AsFound
            ' Not parent-controlled, so BeginEdit starts it, and IsComplete validates it unless it
            ' is an average.
            CType(resultPropertyView(resultViewIndex), ResultProperties).BxParentControlled = False

            CType(resultPropertyView(resultViewIndex), ResultProperties).TempUnitCode = 0 ' Temp unit is solely selected based on the user
            CType(resultPropertyView(resultViewIndex), ResultProperties).PressUnitCode = 0 ' Press Unit is solely selected based on the user

            CType(resultPropertyView(resultViewIndex),
                  ResultProperties).SetCalnProcedure(ResultView.CalnProcedure)
            ' The view is wired to ResultViewData1.UpdateResults and to SetData of the grid in the
            ' same slot index. For checklist events that grid exists in the list but is never
            ' added to the panel.
            CType(resultPropertyView(resultViewIndex),
                  ResultProperties).SetUpdateResults(AddressOf ResultViewData1.UpdateResults)
            CType(resultPropertyView(resultViewIndex),
                  ResultProperties).SetSetDataToGrid(AddressOf CType(resultGridView(resultViewIndex), ResultRegularGridUI).SetData)
            CType(resultPropertyView(resultViewIndex), ResultProperties).SetRepeatResult(repeatResult)
            ' Repeat slots call EnableControlsOnRegularPropertyForm where average slots call
            ' HideControlsOnAveragePropertyForm. A reused slot therefore gets its controls set up
            ' again each time its role changes.
            CType(resultPropertyView(resultViewIndex), ResultProperties).EnableControlsOnRegularPropertyForm()
            CType(resultPropertyView(resultViewIndex), ResultProperties).ResultPropertyViewData1.ResultObj = ResultViewData1.ResultObj
            CType(resultPropertyView(resultViewIndex),
                  ResultProperties).ResultPropertyViewData1.FuncAbbr = ResultView.InstruFunction.Abbrn
            ' These three values on ResultViewData1 are written on every pass with the same
            ' values, and they are not written at all when the result has no repeats.
            ResultViewData1.FuncAbbr = ResultView.InstruFunction.Abbrn
            ResultViewData1.OwnerFuncCode = ResultView.InstruFunction.FunCode
            ResultViewData1.EventTime = DateTimeHandler.ShowDateTimeWithUTCOffset(ResultView.Time,
                                                                                  ResultView.CalibrationTimeUTCOffset,
                                                                                  Session.AppSettings.GeneralSettings.ShowUTCOffset,
                                                                                  ResultView.ShowDateOnly())
            CType(resultPropertyView(resultViewIndex), ResultProperties).HiddenFieldServices = HiddenFieldServices
            CType(resultPropertyView(resultViewIndex), ResultProperties).HideUserDefinedHiddenFields()
            CType(resultPropertyView(resultViewIndex), ResultProperties).FieldReferenceFromNumericalControls()
            CType(resultPropertyView(resultViewIndex), ResultProperties).BxUpdateFromSource()
            ' Checklist functions get no uncertainty labels. Non-switch functions label input and
            ' output with their own units. Switch functions label both set and reset point
            ' uncertainties with the input unit.
            If Not ResultView.InstruFunction.IsCheckList Then
                If Not ResultView.InstruFunction.IsSwitch Then
                    CType(resultPropertyView(resultViewIndex), ResultProperties).SetUncertaintyUnit(True,
                                                                                                    ResultView.InstruFunction.Input.Unit.ToString,
                                                                                                    TalbedexLang.LangMan.GetuniversalText("INPUTUNCERTAINTY",
                                                                                                                                     "Input Uncertainties"))
                    CType(resultPropertyView(resultViewIndex), ResultProperties).SetUncertaintyUnit(False,
                                                                                                    ResultView.InstruFunction.Output.Unit.ToString,
                                                                                                    TalbedexLang.LangMan.GetuniversalText("OUTPUTUNCERTAINTY",
                                                                                                                                     "Output Uncertainties"))
                Else
                    CType(resultPropertyView(resultViewIndex), ResultProperties).SetUncertaintyUnit(True,
                                                                                                    ResultView.InstruFunction.Input.Unit.ToString,
                                                                                                    TalbedexLang.LangMan.GetuniversalText("SETUNCERTAINTY",
                                                                                                                                     "Set Point Uncertainties"))
                    CType(resultPropertyView(resultViewIndex), ResultProperties).SetUncertaintyUnit(False,
                                                                                                    ResultView.InstruFunction.Input.Unit.ToString,
                                                                                                    TalbedexLang.LangMan.GetuniversalText("RESETTUNCERTAINTY",
                                                                                                                                     "Reset Point Uncertainties"))
                End If
            End If
            ' Within one repeat slot the order is: class-specific views first, then this result
            ' properties view.
            ShowView(resultPropertyView(resultViewIndex))
            resultViewIndex = resultViewIndex + 1
        Next

        ' The view is added only when the session allows this action code, but it is still
        ' refreshed further below, and EndEdit still saves it.
        If Session.ActionAllowed(-551) Then
            ShowView(DocumentLinkView)
        End If

        ' Created once and reused, like the graph.
        If signatureView Is Nothing Then
            signatureView = New SignatureView
        End If
        ' QC approval is used only when the change management option and the electronic signature
        ' setting are both on. Otherwise peer approval is used.
        If Me.samOptions.OptionChangeManagement AndAlso Session.AppSettings.AuditTrail.ElectronicSignature Then
            signatureView.ApproveType = BxConst.ApproveTypes.QC_Approve
        Else
            signatureView.ApproveType = BxConst.ApproveTypes.Peer_Approve
        End If
        ' Removing the handler before adding it keeps exactly one subscription, however many times
        ' the view is refreshed. Without the removal, each refresh would add another handler, and
        ' BxElectronicSignatureAddedEventHandler would run once per refresh for a single
        ' signature.
        RemoveHandler signatureView.BxElectronicSignatureAddedEvent, AddressOf BxElectronicSignatureAddedEventHandler
        AddHandler signatureView.BxElectronicSignatureAddedEvent, AddressOf BxElectronicSignatureAddedEventHandler
        signatureView.BxParentControlled = False
        signatureView.SignatureParent = BxConst.QSignatureTargets.EVENTCODE
        signatureView.dbCode = ResultViewData1.ResultObj.EventCode
        signatureView.BxUpdateFromSource()
        ' Signing needs either of the two permissions, and the result must not be locked.
        signatureView.SignButtonEnabled = (Session.ActionAllowed(-9100) _
        Or Session.ActionAllowed(-9300)) _
        AndAlso _ResultViewData1.ResultObj.ResultLockedStatus <> ValleRo.RenleRo.ResultLockedStatus.LOCKED
        ShowView(signatureView)

        If Not ResultViewData1.ResultObj Is Nothing Then
            DocumentLinkView.parentCode = ResultViewData1.ResultObj.EventCode
            DocumentLinkView.parentTypeCode = Constants.ParentTypes.EVENTHISTORY
            DocumentLinkView.BxUpdateFromSource()
        End If
        Me.panContainer.Visible = True
        ' ShowView brings each new view to the front, which moves it to index 0. The last index of
        ' Controls therefore holds the first view added, which is the topmost one. For a checklist
        ' the method selects it, scrolls to it and exits without selecting the panel.
        If ResultView.InstruFunction.EventClass = Constants.EventClasses.EVT_CHKL Then
            If panContainer.Controls.Count > 0 Then
                panContainer.AutoScroll = True
                panContainer.Controls(panContainer.Controls.Count - 1).Select()
                panContainer.ScrollControlIntoView(panContainer.Controls(panContainer.Controls.Count - 1))
                panContainer.Refresh()

            End If
            Exit Sub
        Else
            ' graphView is never Nothing here, because every non-checklist refresh has assigned it
            ' above.
            graphView.Select()
            Me.panContainer.AutoScroll = True
        End If

        Me.panContainer.Select()

    End Sub

    ''' <summary>
    ''' Fills one average slot: a grid marked as average, a regular property view unless the
    ''' function is a switch, and a result properties view flagged IsAverage with its average-only
    ''' controls hidden. If AverageResult is Nothing it shows nothing, but the caller still advances
    ''' the slot index, so that slot stays empty.
    ''' </summary>
    Private Sub ShowAverageResults(ByVal AverageResult As ValtaRa.CalnRepeatResult,
                                   ByVal CalnProcedure As ValtaRa.CalnProcedure,
                                   ByVal repeatCounter As Integer)
        If Not AverageResult Is Nothing Then
            If repeatCounter + 1 > resultGridView.Count Then
                checkListPropertyView.Add(New CheckListView)
                resultGridView.Add(New ResultRegularGridUI)
                switchPropertyView.Add(New ResultSwitchProperty)
                regularPropertyView.Add(New ResultRegularProperty)
                resultPropertyView.Add(New ResultProperties)
            End If
            ' Options are read from the session here rather than from the local or field copy used
            ' by BxUpdateFromSource.
            CType(resultGridView(repeatCounter),
                      ResultRegularGridUI).SetShowExpandedUncertainty(
                          Not Session.GetSAMModuleOptions.OptionLightVersion And
                          Session.AppSettings.Calibration.ShowExpandedUncertainty
            )
            CType(resultGridView(repeatCounter),
                      ResultRegularGridUI).SetShowUtcOffset(Session.AppSettings.GeneralSettings.ShowUTCOffset)
            CType(resultGridView(repeatCounter),
                    ResultRegularGridUI).SetData(AverageResult, CalnProcedure, True)
            Me.ShowView(resultGridView(repeatCounter))

            If Not CalnProcedure.InstruFunction.IsSwitch Then
                CType(regularPropertyView(repeatCounter),
                      ResultRegularProperty).SetData(AverageResult, CalnProcedure)
                Me.ShowView(regularPropertyView(repeatCounter))
            End If

            CType(resultPropertyView(repeatCounter),
                  ResultProperties).FieldReferenceFromNumericalControls(False)
            ' IsAverage makes IsComplete skip validation of this view and lets EndEdit refresh
            ' it from the recomputed averages.
            CType(resultPropertyView(repeatCounter), ResultProperties).IsAverage = True
            ' Rounding follows the event result that owns the average, not ResultView.
            CType(resultPropertyView(repeatCounter), ResultProperties).IsRoundAwayFromZero = AverageResult.GetEventResult.RoundAwayFromZero
            CType(resultPropertyView(repeatCounter),
                  ResultProperties).IsAsFound = AverageResult.CalnPhase = Constants.CalnPhases.AsFound
            CType(resultPropertyView(repeatCounter), ResultProperties).BxParentControlled = False

            CType(resultPropertyView(repeatCounter),
                  ResultProperties).TempUnitCode = 0 ' Temp unit is solely selected based on the user
            CType(resultPropertyView(repeatCounter),
                  ResultProperties).PressUnitCode = 0 ' Press Unit is solely selected based on the user

            CType(resultPropertyView(repeatCounter),
                  ResultProperties).SetCalnProcedure(CalnProcedure)
            CType(resultPropertyView(repeatCounter),
                  ResultProperties).SetUpdateResults(AddressOf ResultViewData1.UpdateResults)
            CType(resultPropertyView(repeatCounter),
                  ResultProperties).SetSetDataToGrid(AddressOf CType(resultGridView(repeatCounter), ResultRegularGridUI).SetData)
            CType(resultPropertyView(repeatCounter), ResultProperties).SetRepeatResult(AverageResult)
            CType(resultPropertyView(repeatCounter), ResultProperties).ResultPropertyViewData1.ResultObj = ResultViewData1.ResultObj
            CType(resultPropertyView(repeatCounter), ResultProperties).HiddenFieldServices = HiddenFieldServices
            CType(resultPropertyView(repeatCounter), ResultProperties).HideControlsOnAveragePropertyForm()
            CType(resultPropertyView(repeatCounter), ResultProperties).HideUserDefinedHiddenFields()
            CType(resultPropertyView(repeatCounter), ResultProperties).FieldReferenceFromNumericalControls()
            ' The same call is repeated by EndEdit with the recomputed averages, so the view shows
            ' the averages after a save.
            CType(resultPropertyView(repeatCounter),
                  ResultProperties).SetAverageResultProperties(AverageResult)
            ' Same labelling rule as for repeats. A switch labels set and reset point
            ' uncertainties with the input unit.
            If Not CalnProcedure.InstruFunction.IsSwitch Then
                CType(resultPropertyView(repeatCounter), ResultProperties).SetUncertaintyUnit(True,
                                                                                              CalnProcedure.InstruFunction.Input.Unit.ToString,
                                                                                              TalbedexLang.LangMan.GetuniversalText("INPUTUNCERTAINTY",
                                                                                                                                      "Input Uncertainties"))
                CType(resultPropertyView(repeatCounter), ResultProperties).SetUncertaintyUnit(False,
                                                                                              CalnProcedure.InstruFunction.Output.Unit.ToString,
                                                                                              TalbedexLang.LangMan.GetuniversalText("OUTPUTUNCERTAINTY",
                                                                                                                               "Output Uncertainties"))
            Else
                CType(resultPropertyView(repeatCounter), ResultProperties).SetUncertaintyUnit(True,
                                                                                              CalnProcedure.InstruFunction.Input.Unit.ToString,
                                                                                              TalbedexLang.LangMan.GetuniversalText("SETUNCERTAINTY",
                                                                                                                                              "Set Point Uncertainties"))
                CType(resultPropertyView(repeatCounter), ResultProperties).SetUncertaintyUnit(False,
                                                                                              CalnProcedure.InstruFunction.Input.Unit.ToString,
                                                                                              TalbedexLang.LangMan.GetuniversalText("RESETTUNCERTAINTY",
                                                                                                                               "Reset Point Uncertainties"))
            End If
            ShowView(resultPropertyView(repeatCounter))
        End If
    End Sub

    ''' <summary>
    ''' Only Result objects are accepted. Anything else throws NotSupportedException before the base
    ''' class loads data.
    ''' </summary>
    Public Overloads Overrides Sub BxSetObjAndGetData(ByVal renleRo As ValleRo.RenleRo.Base)
        If TypeOf renleRo Is ValleRo.RenleRo.Result Then
            MyBase.BxSetObjAndGetData(renleRo)
        Else
            Throw New NotSupportedException
        End If
    End Sub


    ''' <summary>
    ''' Adds the control and brings it to the front, then docks it to the top. Docked controls are
    ''' laid out from the back of the z-order, so each call places the new view below those already
    ''' shown, and the display order matches the call order.
    ''' </summary>
    Private Sub ShowView(ByVal ctrlBase As System.Windows.Forms.Control)
        Me.panContainer.Controls.Add(ctrlBase)
        ctrlBase.BringToFront()
        ctrlBase.Dock = DockStyle.Top
        ctrlBase.Show()
    End Sub

#Region "DtViewBase Overridables"

    ''' <summary>
    ''' Reports every unbound field as handled without storing anything.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String,
            ByVal value As Object) As Boolean

        Return True
    End Function

    ''' <summary>
    ''' No unbound field has a value in this view.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String,
            ByVal sField As String) As Object

        Return Nothing
    End Function

    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function


#End Region

    ''' <summary>
    ''' Replaced on each refresh. EndEdit builds BxViewID from its time, and GetInputUnit and
    ''' GetOutputUnit read its function.
    ''' </summary>
    Private resultViewDat As ValtaRa.EventResult
    Private Sub setResultViewData(ByVal resultViewDat As ValtaRa.EventResult)
        Me.resultViewDat = resultViewDat
        Me.ResultSummaryUI1.SetData(resultViewDat)

        Dim CalnProcHiddenField As String
        Dim adjustToErrorVisible As Boolean = True
        Dim adjustIfErrorVisible As Boolean = True
        Dim dontAdjustIfErrorVisible As Boolean = True

        ' Each listed hidden field of the CALPROCEDURE table hides the matching adjust field in
        ' the summary, and unlisted fields stay visible. Example: a list holding only
        ' "ADJUSTIFERROR" passes True, False, True.
        For Each CalnProcHiddenField In Session.GetHiddenFieldServices.GetHiddenFieldsListForTable("CALPROCEDURE")
            Select Case CalnProcHiddenField
                Case "ADJUSTTOERROR"
                    adjustToErrorVisible = False
                Case "ADJUSTIFERROR"
                    adjustIfErrorVisible = False
                Case "DONTADJUSTIFERROR"
                    dontAdjustIfErrorVisible = False
            End Select
        Next

        Me.ResultSummaryUI1.SetAdjustFieldsVisible(adjustToErrorVisible, adjustIfErrorVisible, dontAdjustIfErrorVisible)

    End Sub

    ''' <summary>
    ''' Order of steps: suspend painting, start the base edit, start each child that is not
    ''' parent-controlled, bring the edit boxes forward, and reset scrolling. The Finally block
    ''' restores painting and refreshes even if a step throws.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        Dim contControls As System.Windows.Forms.Control

        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch
            End Try

            MyBase.BeginEdit()

            For Each contControls In panContainer.Controls
                If TypeOf contControls Is RenmeNia.DtViewBase Then
                    If Not CType(contControls, RenmeNia.DtViewBase).BxParentControlled Then
                        CType(contControls, RenmeNia.DtViewBase).BeginEdit()
                    End If
                End If
            Next

            ' With certificate generation on, the certificate box stays behind the summary, so the
            ' number cannot be typed here.
            If Not Session.AppSettings.CertGeneration.GenCert Then txtCertNo.BringToFront()

            ' The edit boxes start from the summary's current work order numbers; EndEdit treats
            ' any difference as a change.
            txtPosWONumber.Text = ResultSummaryUI1.PosWONumber
            txtProcWONumber.Text = ResultSummaryUI1.ProcWONumber
            txtPosWONumber.BringToFront()
            txtProcWONumber.BringToFront()

            ' Scrolls the panel back to the top before editing begins.
            panContainer.AutoScrollPosition = New Point(1, 1)

        Finally
            Try
                ' IntPtr(-1) is nonzero, which turns painting back on.
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch
            End Try
            Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private uiText As ValleRo.IUIText
    ''' <summary>
    ''' Built the first time a save needs recalculation and reused by later saves of this view,
    ''' which do not query the lists again.
    ''' </summary>
    Private _calibratorList As CalibratorList = Nothing
    ''' <summary>
    ''' Saves the edit. Steps: validate, verify any signature, end every child and the base, log
    ''' work order number changes, save the signature, recompute averages and refresh the average
    ''' views, update the summary, reset approvals, and save document links. On a non-signature
    ''' failure the children go back into edit mode.
    ''' </summary>
    Public Overrides Sub EndEdit()
        Dim contControls As System.Windows.Forms.Control
        Dim signature As RenleRo.Signature

        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch
            End Try

            ' Validation comes first, so nothing is verified, ended or written when a checked
            ' child or this view reports invalid data.
            If Not IsComplete() Then
                Dim invalidInputException As New ValleRo.BxInvalidDataException("", "", "")
                invalidInputException.MessageHandled = True
                Throw invalidInputException
            End If

            signature = Nothing
            ' A signature is verified only when an embedder is present. If verification fails, the
            ' edit is cancelled before the exception is rethrown, so the user leaves edit mode.
            If Not Me.BxElectronicSignatureClientEmbedder Is Nothing Then

                Try
                    signature = BxElectronicSignatureClientEmbedder.VerifySignature(BxConst.ApproveTypes.QC_Approve,
                                                                                    BxConst.QSignatureTargets.EVENTCODE,
                                                                                    Session.SignatureTarget(BxConst.QSignatureTargets.EVENTCODE, ResultViewData1.ResultObj.EventCode))

                Catch ex As ValleRo.BxSignatureException
                    CancelEdit()
                    Throw ex
                End Try
            End If

            Cursor = Cursors.WaitCursor
            ' mbEnding is set only after the signature check, so the CancelEdit at 823 can still
            ' rebuild the view through BxUpdateFromSource. From here until the Finally block
            ' clears it, any BxUpdateFromSource call returns at once, so the child views being
            ' saved below are not cleared and rebuilt halfway through the loop.
            mbEnding = True

            ' Update ViewId of this view since EndEdit may change key of the RenleRo:
            BxViewID = resultViewDat.Time.ToString

            For Each contControls In panContainer.Controls
                If TypeOf contControls Is RenmeNia.DtViewBase Then
                    ' Every child view is ended here, including parent-controlled ones.
                    ' BeginEdit starts only the children that are not parent-controlled.
                    CType(contControls, RenmeNia.DtViewBase).EndEdit()
                End If
            Next

            ' The base edit ends only after all children have ended.
            MyBase.EndEdit()

            ' The summary still holds the number from before the edit, because it is updated only
            ' further below. The comparison and the audit entry's old value therefore both use the
            ' number from before the edit.
            If txtPosWONumber.Text <> ResultSummaryUI1.PosWONumber Then

                ' Creates the work order number history record if work order number was changed:
                Talbedex.SetPositionWONumberHistory(ResultViewData1.ResultObj.EventCode, txtPosWONumber.Text)

                Talbedex.Session.ProcessAuditTrailLog(
                    uiText.GetUniversalText("EVENTHISTORY", "Calibration Result"),
                    ResultViewData1.GetObjectKeyFieldValue(), Session.User.DbCode, "",
                    LangMan.GetuniversalText("MODIFIED", "Modified"), txtPosWONumber.Text,
                    ResultSummaryUI1.PosWONumber,
                    LangMan.GetFormText("ResultSummaryUI1", "lblPosWoNumber", "Position Work Order Number", TalbedexLang.LangMan.ReturnTextTypes.TextOnly),
                    ResultSummaryUI1.PosWONumber, txtPosWONumber.Text, False
                )
            End If

            ' Same rule as the position work order number: write a history record, then an audit
            ' entry with the old and new values.
            If txtProcWONumber.Text <> ResultSummaryUI1.ProcWONumber Then

                ' Creates the work order number history record if work order number was changed:
                Talbedex.SetProcedureWONumberHistory(ResultViewData1.ResultObj.EventCode, txtProcWONumber.Text)

                Talbedex.Session.ProcessAuditTrailLog(
                    uiText.GetUniversalText("EVENTHISTORY", "Calibration Result"),
                    ResultViewData1.GetObjectKeyFieldValue(), Session.User.DbCode, "",
                    LangMan.GetuniversalText("MODIFIED", "Modified"), txtProcWONumber.Text,
                    ResultSummaryUI1.ProcWONumber,
                    LangMan.GetFormText("ResultSummaryUI1", "lblProcWONumber", "Procedure Work Order Number", TalbedexLang.LangMan.ReturnTextTypes.TextOnly),
                    ResultSummaryUI1.ProcWONumber, txtProcWONumber.Text, False
                )
            End If

            ' The verified signature is stored after the result has been saved, and only when a
            ' result object exists. The work order status then follows it.
            If Not Me.BxElectronicSignatureClientEmbedder Is Nothing Then
                If Not signature Is Nothing Then
                    If Not ResultViewData1.ResultObj Is Nothing Then
                        Me.BxElectronicSignatureClientEmbedder.SaveSignatureData(signature, ResultViewData1.ResultObj, Nothing)
                        Talbedex.UpdateWorkOrderStatusForResultIfNeeded(ResultViewData1.ResultObj.EventCode)
                    End If
                End If
            End If

            ' Every result properties view in the slot list is checked, including views from
            ' earlier refreshes that are not in the panel now. One view needing recalculation is
            ' enough.
            Dim needsRecalibrate As Boolean = False
            ' If a result has been changed (Run After Changes is True) we need a calibratorList.
            For Each resultProp As ResultProperties In resultPropertyView
                If resultProp.IsRecalculateNeeded Then
                    needsRecalibrate = True
                    Exit For
                End If
            Next

            ' Get the calibrator list (if not established by ResultProperties).
            If needsRecalibrate AndAlso _calibratorList Is Nothing Then

                ' The list holds the first query's calibrators followed by those of a second query
                ' that differs only in its second argument. It is then handed to the instrument
                ' services and to every result properties view.
                _calibratorList = Talbedex.Session.GetCalibratorServices _
                    .GetCalibratorsList(False, False, True, Constants.CalibratorSortOrder.sortBySymbol)


                Dim inUseCalibratorList As CalibratorList = Talbedex.Session.GetCalibratorServices _
                    .GetCalibratorsList(False, True, True, Constants.CalibratorSortOrder.sortBySymbol)

                For Each calibrator As ValtaRa.Calibrator In inUseCalibratorList
                    _calibratorList.Add(calibrator)
                Next

                Talbedex.Session.InstrumentServices.setAverageCalibratorList(_calibratorList)
                For Each resultProp As ResultProperties In resultPropertyView
                    resultProp.setCalibratorList(_calibratorList)
                Next

            End If

            ' The recomputed EventResult replaces eventResultProperty. The loop then refreshes
            ' each view in the panel from its average list.
            eventResultProperty = ResultViewData1.UpdateAverageResults(eventResultProperty)
            ' Average views take FirstCaln or LastCaln, whichever has their phase, with FirstCaln
            ' checked first. Example: FirstCaln AsFound and LastCaln AsLeft give as-found views
            ' FirstCaln and as-left views LastCaln. If neither matches, the view is left as it is.
            ' Non-average result views recalculate their uncertainties from the whole list.
            For Each contControls In panContainer.Controls
                ' Set the average results:
                If TypeOf contControls Is ResultProperties Then
                    With CType(contControls, ResultProperties)
                        If .IsAverage Then
                            If .IsAsFound Then
                                If eventResultProperty.AverageResultList.FirstCaln.CalnPhase = Constants.CalnPhases.AsFound Then
                                    .SetAverageResultProperties(eventResultProperty.AverageResultList.FirstCaln)
                                ElseIf eventResultProperty.AverageResultList.LastCaln.CalnPhase = Constants.CalnPhases.AsFound Then
                                    .SetAverageResultProperties(eventResultProperty.AverageResultList.LastCaln)
                                End If
                            Else
                                If eventResultProperty.AverageResultList.FirstCaln.CalnPhase = Constants.CalnPhases.AsLeft Then
                                    .SetAverageResultProperties(eventResultProperty.AverageResultList.FirstCaln)
                                ElseIf eventResultProperty.AverageResultList.LastCaln.CalnPhase = Constants.CalnPhases.AsLeft Then
                                    .SetAverageResultProperties(eventResultProperty.AverageResultList.LastCaln)
                                End If
                            End If
                        Else
                            .RecalculateUncertainties(eventResultProperty.AverageResultList)
                        End If
                    End With
                ElseIf TypeOf contControls Is ResultRegularGridUI Then
                    ' Grids that are not averages are left as they are, since their repeat data
                    ' was saved by their own views.
                    With CType(contControls, ResultRegularGridUI)
                        If .IsAverage Then
                            If .IsAsFound Then
                                If eventResultProperty.AverageResultList.FirstCaln.CalnPhase = Constants.CalnPhases.AsFound Then
                                    .SetData(eventResultProperty.AverageResultList.FirstCaln, eventResultProperty.CalnProcedure, True)

                                ElseIf eventResultProperty.AverageResultList.LastCaln.CalnPhase = Constants.CalnPhases.AsFound Then
                                    .SetData(eventResultProperty.AverageResultList.LastCaln, eventResultProperty.CalnProcedure, True)
                                End If
                            Else

                                If eventResultProperty.AverageResultList.FirstCaln.CalnPhase = Constants.CalnPhases.AsLeft Then
                                    .SetData(eventResultProperty.AverageResultList.FirstCaln, eventResultProperty.CalnProcedure, True)

                                ElseIf eventResultProperty.AverageResultList.LastCaln.CalnPhase = Constants.CalnPhases.AsLeft Then
                                    .SetData(eventResultProperty.AverageResultList.LastCaln, eventResultProperty.CalnProcedure, True)
                                End If
                            End If
                        End If
                    End With
                End If

            Next
            ' The summary takes the edited values only after the comparisons above have used the
            ' old ones. The boxes then return behind it.
            ResultSummaryUI1.SetCertNo(txtCertNo.Text)
            ResultSummaryUI1.PosWONumber = txtPosWONumber.Text
            ResultSummaryUI1.ProcWONumber = txtProcWONumber.Text
            txtCertNo.SendToBack()
            txtPosWONumber.SendToBack()
            txtProcWONumber.SendToBack()
            Session.RefreshTrees(False)

            ' With change management and electronic signatures both on, only the signature view is
            ' refreshed. Otherwise a result that was approved loses its approval. Without change
            ' management the approvals are removed. With change management an unapproved peer
            ' signature by the current user is saved instead.
            If samOptions.OptionChangeManagement AndAlso Session.AppSettings.AuditTrail.ElectronicSignature Then
                signatureView.BxUpdateFromSource()
            Else
                Dim wasApproved As Boolean = ResultViewData1.IsApproved()

                If wasApproved AndAlso Not samOptions.OptionChangeManagement Then

                    ResultViewData1.RemoveApprovals()
                ElseIf wasApproved Then
                    Dim s As New RenleRo.Signature("", ResultViewData1.ResultObj.EventCode)
                    s.Approved = False
                    s.SignedByID = Session.User.UserID
                    Session.SaveSignature(BxConst.ApproveTypes.Peer_Approve, BxConst.QSignatureTargets.EVENTCODE, s)
                End If
            End If

            ' The document link view is saved only when its data changed, and it is refreshed
            ' after saving.
            If Not ResultViewData1.ResultObj Is Nothing Then DocumentLinkView.parentCode = ResultViewData1.ResultObj.EventCode
            DocumentLinkView.parentTypeCode = Constants.ParentTypes.EVENTHISTORY

            If DocumentLinkView.DocumentDataChanged = True Then
                DocumentLinkView.DocumentLinkList.SaveDocumentList(
                    DocumentLinkView.GetDeleteDocumentLinkList,
                    DocumentLinkView.GetUpdateDocumentLinkList,
                    DocumentLinkView.GetAddDocumentLinkList,
                    DocumentLinkView.GetFriendlyName,
                    ResultViewData1.GetObjectKeyFieldValue,
                    DocumentLinkView.GetBeforeDocumentList,
                    DocumentLinkView.GetAfterDocumentList)

                DocumentLinkView.BxUpdateFromSource()
            End If

        Catch ex As ValleRo.BxSignatureException
            ' A signature exception bypasses the handler below, so child edit flags are not
            ' restored. When it comes from verification, CancelEdit has already run.
            Throw ex

        Catch ex As System.Exception
            ' If we dont return to edit state here we need to handle exception
            ' and refresh data in the calling code. Returning to edit state 
            ' is better as user can try again.
            For Each contControls In panContainer.Controls
                ' Only children that are not parent-controlled get their edit flag back. These are
                ' the same children BeginEdit starts.
                If TypeOf contControls Is RenmeNia.DtViewBase AndAlso Not CType(contControls, RenmeNia.DtViewBase).BxParentControlled Then
                    CType(contControls, RenmeNia.DtViewBase).setEditActiveFlag(True)
                End If
            Next
            Throw ex

        Finally
            ' Cleared on every path, so later refreshes rebuild the panel again even after a
            ' failed save.
            mbEnding = False
            panContainer.AutoScrollPosition = New Point(1, 1)
            Cursor = Cursors.Default
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch
            End Try
            Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Cancels every child, including parent-controlled ones, and then rebuilds the panel from the
    ''' stored data. The rebuild runs while painting is suspended, so the user sees only the final
    ''' state.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        Dim contControls As System.Windows.Forms.Control

        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch
            End Try

            MyBase.CancelEdit()

            For Each contControls In panContainer.Controls
                If TypeOf contControls Is RenmeNia.DtViewBase Then
                    CType(contControls, RenmeNia.DtViewBase).CancelEdit()
                End If
            Next
            txtCertNo.SendToBack()
            txtPosWONumber.SendToBack()
            txtProcWONumber.SendToBack()
            ' The rebuild discards the edited views. BeginEdit reloads the work order boxes from
            ' the summary the next time editing starts.
            BxUpdateFromSource()

        Finally
            Try
                SendMessage(Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch
            End Try
            Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#Region "Result Lock override"

    ''' <summary>
    ''' Runs after a successful save. If the work order can be completed, it sets the status to
    ''' Done, either without asking (automatic update setting) or after the user answers Yes.
    ''' </summary>
    Public Overrides Sub AfterTransactionProcessing()
        MyBase.AfterTransactionProcessing()
        ' FuncCode holds the procedure code that the instrument services find for the function's
        ' code, and it is passed to every work order call below.
        Dim FuncCode As Integer = Session.InstrumentServices.GetProcedureCodeByFuncCode(eventResultProperty.InstruFunction.FunCode)
        Dim extraInformationText As String = Nothing
        'try to update workorder.
        If Talbedex.CanWorkOrderBeCompleted(FuncCode, extraInformationText) Then
            'Work order criterias filled. Side-effect of successful result saving.
            Dim updateAll As Boolean = False
            If Session.AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate Then
                'Work order status update automative, set it
                updateAll = True
            Else
                Dim msg As String = TalbedexLang.LangMan.GetDialogText("update_wo_status_text", "Do you want to update the Work Order State to Done?")
                Dim heading As String = TalbedexLang.LangMan.GetuniversalText("update_wo_status_heading", "Update Work Order State")
                If MessageBox.Show(msg, heading, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    updateAll = True
                End If
            End If

            ' A position takes precedence. With a PositionID the code goes in the first argument.
            ' Otherwise, with a DeviceID, it goes in the second. With neither, no status is set.
            If updateAll = True Then
                'Work order status must be set to done.
                If eventResultProperty.InstruFunction.PositionID <> Nothing Then
                    'Position id is not nothing. This is positon instrument. set status to done
                    Talbedex.SetWorkorderStatus(FuncCode, Nothing, ValtaRa.Constants.WorkOrderStatuses.Done)
                ElseIf eventResultProperty.InstruFunction.DeviceID <> Nothing Then
                    'Device ID is not nothing. completed instrument's status must be set to done.
                    Talbedex.SetWorkorderStatus(Nothing, FuncCode, ValtaRa.Constants.WorkOrderStatuses.Done)
                End If
            End If
        End If

    End Sub

#End Region


#Region "show result from signatureclick"

    ''' <summary>
    ''' Returns False at the first child that is not parent-controlled and reports invalid data,
    ''' then checks this view itself. Average result properties views are never validated, and
    ''' parent-controlled children are skipped entirely.
    ''' </summary>
    Public Function IsComplete() As Boolean
        Dim contControl As System.Windows.Forms.Control

        For Each contControl In panContainer.Controls
            If TypeOf contControl Is RenmeNia.DtViewBase Then

                If Not CType(contControl, RenmeNia.DtViewBase).BxParentControlled Then
                    ' First we check for condition if result is an average.
                    Dim checkControl As Boolean = True

                    If TypeOf contControl Is ResultProperties Then
                        If (CType(contControl, ResultProperties).IsAverage) Then
                            checkControl = False
                        End If
                    End If

                    ' Main test if value of the control is valid.


                    ' We expect control to contain valid data.
                    If (checkControl) Then
                        If Not CType(contControl, RenmeNia.DtViewBase).BxIsDataValid Then
                            ' Size limit exceeded or a value is missing, we cannot continue.
                            Return False
                        End If
                    End If
                End If

            End If
        Next

        Return (BxIsDataValid())
    End Function
    ''' <summary>
    ''' Valid only after BxUpdateFromSource has run, because resultViewDat is Nothing before then.
    ''' </summary>
    Public Function GetInputUnit() As String
        Return resultViewDat.InstruFunction.Input.Unit.Symbol
    End Function

    Public Function GetOutputUnit() As String
        Return resultViewDat.InstruFunction.Output.Unit.Symbol
    End Function


#End Region

    ''' <summary>
    ''' The localized caption used wherever this view is shown as text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return TalbedexLang.LangMan.GetuniversalText("RESULT", "Result")
    End Function

    ''' <summary>
    ''' Only ISVALIDEVENT and CERTIFICATENO get names from this view, and every other field uses the
    ''' base lookup.
    ''' </summary>
    Protected Overrides Function GetFriendlyNameByField(sTable As String, sField As String) As String
        If sField = "ISVALIDEVENT" Then
            Return TalbedexLang.LangMan.GetuniversalText("Valid_result", "Valid Result")
        ElseIf sField = "CERTIFICATENO" Then
            Return TalbedexLang.LangMan.GetuniversalText("Certificate_no", "Certificate Number")
        End If
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    ''' <summary>
    ''' A control is hidden while the splitter's top is above its bottom edge. Example: a label with
    ''' Top 40 and Height 20 is hidden while Splitter1.Top is below 60.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter1.SplitterMoved
        If Splitter1.Top < lblValidResult.Top + lblValidResult.Height Then
            lblValidResult.Visible = False
            chkValidResult.Visible = False
        Else
            lblValidResult.Visible = True
            chkValidResult.Visible = True
        End If

        If Splitter1.Top < txtCertNo.Top + txtCertNo.Height Then
            txtCertNo.Visible = False
        Else
            txtCertNo.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Assigned in BxUpdateFromSource and replaced in EndEdit by the result with recomputed
    ''' averages.
    ''' </summary>
    Private Property eventResultProperty As EventResult
        Set(value As EventResult)
            _eventResult = value
        End Set

        Get
            Return _eventResult
        End Get
    End Property

    Private _eventResult As EventResult

    ''' <summary>
    ''' Deletes only after the user confirms. With electronic signatures on, the delete also needs a
    ''' signature to be saved successfully, and otherwise it proceeds directly.
    ''' </summary>
    Public Sub Delete() Implements IDeletable.Delete
        If MyBase.ConfirmDelete Then
            Dim bSignatured = False
            If Session.AppSettings.AuditTrail.ElectronicSignature Then
                bSignatured = Talbedex.SaveElectronicSignature(BxConst.QSignatureTargets.EVENTCODE, ResultViewData1.ResultObj.EventCode)
            Else
                bSignatured = True
            End If
            If bSignatured Then
                ResultViewData1.Delete()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Subscribed through signatureView. Only approved signatures on an event code act: they update
    ''' the work order status, and the trees are refreshed when ResultLock returns True.
    ''' </summary>
    Public Sub BxElectronicSignatureAddedEventHandler(target As BxConst.QSignatureTargets, databaseCode As Integer, approved As Boolean)
        If target = BxConst.QSignatureTargets.EVENTCODE And approved = True Then
            'Result is created so work order state must be moved ahead of created state.
            Talbedex.UpdateWorkOrderStatusForResultIfNeeded(databaseCode)
            If Talbedex.ResultLock(databaseCode) Then
                Talbedex.Session.RefreshTrees()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds "Technician [ID] / Technician2 [ID2]". Each part except the first is skipped when it
    ''' is null or whitespace. Example: " T1 ", "7", blank and "9" give "T1 [7] [9]". Technician is
    ''' trimmed without a check, so it must not be Nothing.
    ''' </summary>
    Public Function GetMadeByText(resultData As ValtaRa.CalnRepeatResult) As String
        Dim TextString As String = resultData.Technician.Trim()
        If Not String.IsNullOrWhiteSpace(resultData.TechnicianID) Then
            TextString = TextString + " [" + resultData.TechnicianID.Trim() + "]"
        End If
        If Not String.IsNullOrWhiteSpace(resultData.Technician2) Then
            TextString = TextString + " / " + resultData.Technician2.Trim()
        End If
        If Not String.IsNullOrWhiteSpace(resultData.TechnicianID2) Then
            TextString = TextString + " [" + resultData.TechnicianID2.Trim() + "]"
        End If
        Return TextString
    End Function

End Class
End Namespace
