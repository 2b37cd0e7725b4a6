Imports ValtaRa
Imports ValtaRa.Utils
Imports ValtaRa.Constants
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.Helpers
Imports BrideLia.Lib
Imports SelsaRel
Imports AlmeTor
Imports NorleRen
Imports RenmeNia
Imports JalriZo
Imports TalbedexLang.LangMan
Imports System.Math
Imports System.Runtime.InteropServices
Imports RalvaRa

Namespace DataForm
Partial Public Class CalProcedure
    Inherits DtViewWithFilterBase
    Implements IDeletable
    Implements IDescriptible, PriroVio.IWizardCtrl

    ''' <summary>
    ''' Returns True when the text is over the database column byte limit. Oracle counts UTF-8 bytes
    ''' against 4000. Otherwise each character counts as two bytes against 8000, so 4000 characters
    ''' pass and 4001 do not. Null, empty or a failed count gives False.
    ''' </summary>
    Private Function byteLimiter(ByVal [text] As String) As Boolean
        Dim byteCount As Integer = 0
        byteLimiter = False
        If Not String.IsNullOrEmpty([text]) Then
            Try
                If IsOracle Then
                    byteCount = System.Text.Encoding.UTF8.GetByteCount([text])
                    If byteCount > 4000 Then byteLimiter = True
                Else
                    byteCount = [text].Length * 2
                    If byteCount > 8000 Then byteLimiter = True
                End If
            Catch
            End Try
        End If
    End Function

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        SelectErrorTypeComboSource()
        'because they are set visible from the designer
        If Not chkUsp41Repeatability.Checked Then
            ' The repeatability limit can be edited only while USP 41 repeatability is checked.
            txtScaRepeabilityAccuracyLimit.Enabled = False
        End If
    End Sub
    Public Property IsFunctionTemplate() As Boolean
        Set(value As Boolean)
            _IsFunctionTemplate = value
        End Set
        Get
            Return _IsFunctionTemplate
        End Get
    End Property
    ''' <summary>
    ''' By default the setter reloads function core data. Pass False to change only the code.
    ''' </summary>
    Public Property OwnerFuncCode(Optional ByVal updateFuncCoreData As Boolean = True) As Object
        Set(ByVal value As Object)
            CalProcedureData1.OwnerFuncCode = value
            If updateFuncCoreData Then UpdateFunctionCoreData()
        End Set
        Get
            OwnerFuncCode = CalProcedureData1.OwnerFuncCode
        End Get
    End Property
    ''' <summary>
    ''' The image list is stored after the designer constructor has run.
    ''' </summary>
    Sub New(ByVal ilsObjects As ImageList)

        ' This call is required by the Windows Form Designer.
        Me.New()

        ' Add any initialization after the InitializeComponent() call.
        _ilsObjects = ilsObjects
    End Sub

    Public Sub BxChangeLayout()
        Dim cl As Control
        Me.SuspendLayout()

        ' A nonzero template function code shows only the important fields. Otherwise every
        ' control is shown and the user-defined hidden fields are hidden again.
        If _TemplateFuncCode <> 0 Then  'a citita ukazuje, jestli se jedna o sablonu funkce
            ShowOnlyImportantFields()

            If Not CalProcedureData1.IsSwitch Then
                CalPoints1.Visible = True
            End If
        Else
            'show all fields
            For Each cl In controls
                cl.Visible = True
            Next
            HideUserDefinedHiddenFields()
        End If

        CalProcWOView.BxChangeLayout()

        ' Work order fields stay visible only when the module option and the enhanced setting are
        ' both on, and the procedure is not a function template.
        If _IsFunctionTemplate Or Not Talbedex.Session.GetSAMModuleOptions.OptionWorkOrderHandling Or Not Talbedex.Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling Then
            OptionWorkOrderHandlingVisibility(False)
        End If
        ' Runs before the visibility checks below, and may call the base update when a selected
        ' supply is filtered out.
        UpdateLoopSupplyCombos()
        'If user is checked Out this procedure then is visible.
        'Else it became invisible. Why? Because in Action iBxCalDataList41UpdateLoopSupply2Cmb
        've have refresh lists ... and then will there be available already selected items.
        '- this I just paste here in 5.30.2003.
        '-------------------------------
        If (_spanUnitCodeIn = ValtaRa.Constants.Units.MA Or _spanUnitCodeIn = ValtaRa.Constants.Units.MICRO_A) AndAlso cboLoopSupplyIn.Visible Then
            cboLoopSupplyIn.Visible = True
        Else
            cboLoopSupplyIn.Visible = False
        End If
        ' The output combo also stays visible for output method codes -12, -13 and -14, but again
        ' only when it is already visible.
        If (_spanUnitCodeOut = ValtaRa.Constants.Units.MA Or _spanUnitCodeOut = ValtaRa.Constants.Units.MICRO_A Or
            _methodCodeOut = ValtaRa.Constants.IOMethods.DIGITAL_HART Or
            _methodCodeOut = ValtaRa.Constants.IOMethods.DIGITAL_PA Or
            _methodCodeOut = ValtaRa.Constants.IOMethods.DIGITAL_FF) AndAlso cboLoopSupplyOut.Visible Then
            cboLoopSupplyOut.Visible = True
        Else
            cboLoopSupplyOut.Visible = False
        End If

        If CalProcedureData1.IsSwitch Then
            lblErrCalcMethod.Visible = False
            cboAcceptance.Visible = False
            cboAdvancement.Visible = False
            CalPoints1.Visible = False
            ' The output flag is cleared together with the hidden points, so no output points
            ' remain set.
            CType(CalPoints1.chkOutput, AlmeTor.CheckBox).Checked = False
            txtSetpointDelay.Visible = False
            cboErrorLimitsCalculatedFrom.Visible = False
            cboErrorType.Visible = False
            ' Exactly one error type combo keeps BxFieldId "ERRORTYPECODE" for each procedure
            ' type. Switches use cboSwErrorType.
            cboErrorType.BxImportant = False
            cboErrorType.BxFieldId = ""
            cboSwErrorType.Visible = True
            cboSwErrorType.BxImportant = True
            cboSwErrorType.BxFieldId = "ERRORTYPECODE"
            cboScaleErrorType.BxFieldId = ""    'Necessary to be empty, otherwise
            cboScaleErrorType.BxImportant = False   'when in BxChangeLayout happens BxUpdateFromSource, it overrides important fields.
            chkRequireStableOutput.Visible = False

            ScaleFieldVisibility(False, True)
            MaintenanceInspectionVisibility(False)

            ' Codes -202 and -203 use the relative reject field. The hidden field is reset to "0"
            ' so it holds no old limit. An empty selection is handled like the constant case.
            If cboSwErrorType.SelectedItem IsNot Nothing Then
                If CType(cboSwErrorType.SelectedItem, ListObj).DbCode = ValtaRa.Constants.MeasErrorTypes.PercentOfReading _
                    Or CType(cboSwErrorType.SelectedItem, ListObj).DbCode = ValtaRa.Constants.MeasErrorTypes.PercentOfRate Then
                    txtRejectIfErrRelative.Visible = True
                    txtRejectIfErrConstant.Visible = False
                    txtRejectIfErrConstant.Text = "0"
                    lblRelativeErrorType.Visible = True
                    lblRejectIfErrorUnit.Visible = False
                Else
                    txtRejectIfErrConstant.Visible = True
                    txtRejectIfErrRelative.Visible = False
                    txtRejectIfErrRelative.Text = "0"
                    lblRelativeErrorType.Visible = False
                    lblRejectIfErrorUnit.Visible = True
                    lblRejectIfErrorUnit.Text = cboSwErrorType.Text
                End If
            Else
                txtRejectIfErrConstant.Visible = True
                txtRejectIfErrRelative.Visible = False
                txtRejectIfErrRelative.Text = "0"
                lblRelativeErrorType.Visible = False
                lblRejectIfErrorUnit.Visible = True
                lblRejectIfErrorUnit.Text = cboSwErrorType.Text
            End If

        ElseIf CalProcedureData1.IsScale Then
            ' The scale reject field is moved to the row of the scale error range.
            txtRejectIfScaleError1.Top = txtScaleErrorRange1.Top
            txtRejectIfErrConstant.Visible = False
            txtRejectIfErrRelative.Visible = False
            lblRelativeErrorType.Visible = False
            txtAdjustIfErr.Visible = False
            txtDontAdjustIfErr.Visible = False
            txtAdjustToError.Visible = False
            txtExceptionTriggerError.Visible = False
            SwitchFieldVisibility(False)
            MaintenanceInspectionVisibility(False)
            cboErrorResolution.Visible = False

            cboSwErrorType.BxImportant = False
            cboSwErrorType.BxFieldId = ""   'Necessary to be empty, otherwise
            cboSwErrorType.Visible = False
            cboErrorType.Visible = False
            cboErrorType.BxImportant = False
            cboErrorType.BxFieldId = ""
            txtMinimumWeightErrorLimit.Visible = True
            txtRepeatabilityErrorLimit.Visible = True
            txtMinimumWeightKValue.Visible = True
            cboScaleErrorType.BxImportant = False   'when in BxChangeLayout happens BxUpdateFromSource, it overrides important fields.
            cboScaleErrorType.BxFieldId = "ERRORTYPECODE"

            lblRejectIfErrorUnit.Visible = False
            lblRelativeErrorType.Visible = False

            If Not _wizarded Then   'When the wizard is used for creation, this is visible by default. At existing calibration procedure, in the function BxChangeLayout is visibility determined correctly.
                cboScaleErrorType.Visible = True
                chkUseHystInUncertCalc.Visible = True
                cboEccentricityUncertainty.Visible = True
                cboUncertaintyAtNoLoad.Visible = True
                cboNoLoadResolutionUncertainty.Visible = True
                cboMassInCalc.Visible = True
            End If

            txtSetpointDelay.Visible = False
            CalPoints1.BxCaption = GetuniversalText("WeighingTestCaption", "Weighing Test Calibration Points")
            ' Error limits are set after the scale layout is finished.
            SetErrorLimits()
        ElseIf CalProcedureData1.IsCheckList Then
            MaintenanceInspectionVisibility(True)

            txtAsFoundCnt.Visible = False
            txtAsLeftCnt.Visible = False
            txtRecommendedCalibrators.Visible = False
            chkCalibratorOverdue.Visible = False
            txtAdjustNote.Visible = False
            txtBeforeCalNote.Visible = False
            txtAfterCalNote.Visible = False
            chkDefaultCalibrationValues.Visible = False
            ScaleFieldVisibility(False, True)
            SwitchFieldVisibility(False)

            cboAcceptance.Visible = False
            cboAdvancement.Visible = False
            CalPoints1.Visible = False
            CType(CalPoints1.chkOutput, AlmeTor.CheckBox).Checked = False
            txtSetpointDelay.Visible = False
            cboErrorLimitsCalculatedFrom.Visible = False
            lblRejectIfErrorUnit.Visible = False
            lblRejectIfErrorUnit.Text = ""
            cboErrorType.Visible = False
            cboErrorType.BxImportant = False
            cboErrorType.BxFieldId = ""
            cboSwErrorType.Visible = False
            cboSwErrorType.BxImportant = False
            cboSwErrorType.BxFieldId = ""
            cboScaleErrorType.BxFieldId = ""    'Necessary to be empty, otherwise
            cboScaleErrorType.BxImportant = False   'when in BxChangeLayout happens BxUpdateFromSource, it overrides important fields.
            chkRequireStableOutput.Visible = False
            lblErrCalcMethod.Visible = False

            txtRejectIfScaleError1.Top = txtScaleErrorRange1.Top
            txtRejectIfErrConstant.Visible = False
            txtRejectIfErrRelative.Visible = False
            lblRelativeErrorType.Visible = False
            txtAdjustIfErr.Visible = False
            txtDontAdjustIfErr.Visible = False
            txtAdjustToError.Visible = False
            txtExceptionTriggerError.Visible = False
            cboErrorResolution.Visible = False

            ' Checklists hide both loop supply combos, whatever the earlier check decided.
            cboLoopSupplyIn.Visible = False
            cboLoopSupplyOut.Visible = False
        Else
            ' For instruments, codes -202 and -203 clear the constant field to an empty string,
            ' not to "0" as for switches.
            If cboErrorType.SelectedItem IsNot Nothing Then
                If CType(cboErrorType.SelectedItem, ListObj).DbCode = ValtaRa.Constants.MeasErrorTypes.PercentOfReading _
                    Or CType(cboErrorType.SelectedItem, ListObj).DbCode = ValtaRa.Constants.MeasErrorTypes.PercentOfRate Then
                    lblRejectIfErrorUnit.Visible = False
                    txtRejectIfErrConstant.Text = ""
                    txtRejectIfErrConstant.Visible = False
                Else
                    lblRejectIfErrorUnit.Visible = True
                End If
            Else
                lblRejectIfErrorUnit.Visible = True
            End If
            SwitchFieldVisibility(False)
            lblErrCalcMethod.Visible = True
            lblRelativeErrorType.Visible = True
            cboSwErrorType.BxImportant = False
            cboSwErrorType.BxFieldId = ""   'Necessary to be empty, otherwise
            cboErrorType.Visible = True
            cboErrorType.BxImportant = True
            cboErrorType.BxFieldId = "ERRORTYPECODE"
            cboScaleErrorType.BxFieldId = ""    'Necessary to be empty, otherwise
            cboScaleErrorType.BxImportant = False   'when in BxChangeLayout happens BxUpdateFromSource, it overrides important fields.
            ScaleFieldVisibility(False, True)
            MaintenanceInspectionVisibility(False)
            CalPoints1.BxCaption = GetFormText("CalPoints1", "Calibration Points", ReturnTextTypes.Caption)
        End If

        'Vsechna tyto pole jsou diky dotazu na verzi jsou na LimsBasic nevidet. Pokud by se zase
        'nekdy zobrazila obsah je kompletne v PromisIII SAM
        'sled actions: iBxCalDataList41Display(pak Delete) nebo iBxCalDataList41Add
        txtExceptionTriggerError.Visible = False
        lblDtExceptionTrigErrorUnit.Visible = False
        ' These fields are hidden after the per-type branches, so no branch can leave them
        ' visible.
        cboAdvancement.Visible = False
        txtAccuratio.Visible = False
        txtDriftmarg.Visible = False
        cboDueDateMode.Visible = False

        If _wizarded Then
            'If the wizard is used for the calibration procedure creation, RecommendedCalibrators will not be set, because the user has a chance to set ranges of values to it instead. User can set single values or these ranges between two limits in the Wizard, so they are programmatically set after the final Procedure was created in the Wizard.
            txtRecommendedCalibrators.Visible = False
            lblRecommendedCalibrators.Visible = False
            butRecommendedCalibrators.Visible = False
        End If

        ' Rebuilt while layout is still suspended, after all visibility changes.
        ReCreateProcedureLayout(False)

        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' The temp combos keep the full list. The visible combos get a copy filtered by the module
    ''' options and the output method.
    ''' </summary>
    Private Sub UpdateLoopSupplyCombos()
        Dim tempSelObj As Object
        ''loop supply in
        If cboLoopSupplyIn.Items.Count >= System.Enum.GetNames(GetType(LoopSupplys)).Length - 1 Then   'Waiting for complete List.
            tempcboLoopSupplyIn.Items.Clear()
            For Each tempSelObj In cboLoopSupplyIn.Items
                tempcboLoopSupplyIn.Items.Add(tempSelObj)
            Next
        End If

        ' The selection is copied before Items.Clear, which would otherwise drop it.
        tempcboLoopSupplyIn.SelectedItem = cboLoopSupplyIn.SelectedItem
        cboLoopSupplyIn.Items.Clear()
        Dim selObj As Object
        For Each selObj In tempcboLoopSupplyIn.Items
            'If this part is menu item 5650: SAM Module Options , "Fluke Communicator" is not updated
            If Not Talbedex.Session.GetSAMModuleOptions.OptionFlukeComm Then
                'If value is not Fluke then put into list
                If Not CType(selObj, ListObj).DbCode = LoopSupplys.Fluke Then
                    cboLoopSupplyIn.Items.Add(selObj)
                End If
            Else
                cboLoopSupplyIn.Items.Add(selObj)
            End If
        Next

        If Not tempcboLoopSupplyIn.SelectedItem Is Nothing Then
            ' When the saved selection was filtered out, the base update reloads the bound value
            ' before the selection is reassigned.
            If Not cboLoopSupplyIn.Items.Contains(tempcboLoopSupplyIn.SelectedItem) Then  'It is necessary to refresh current value if it is not in the list
                MyBase.BxUpdateFromSource()
            End If
        End If

        cboLoopSupplyIn.SelectedItem = tempcboLoopSupplyIn.SelectedItem

        ''loop supply out
        If cboLoopSupplyOut.Items.Count >= System.Enum.GetNames(GetType(LoopSupplys)).Length - 1 Then   'Waiting for complete List.
            tempcboLoopSupplyOut.Items.Clear()
            For Each tempSelObj In cboLoopSupplyOut.Items
                tempcboLoopSupplyOut.Items.Add(tempSelObj)
            Next
        End If

        tempcboLoopSupplyOut.SelectedItem = cboLoopSupplyOut.SelectedItem
        cboLoopSupplyOut.Items.Clear()

        Dim lsObj As Object
        For Each lsObj In tempcboLoopSupplyOut.Items
            ' Fluke is offered only when the option is on and the output method is not -13 or -14.
            ' Method -12 drops Internal and Isolator. Methods -13 and -14 drop Internal and None.
            ' Any other method keeps every item.
            Select Case CType(lsObj, ListObj).DbCode
                Case LoopSupplys.Fluke
                    'If this part is menu item 5650: SAM Module Options , "Fluke Communicator" is not updated
                    If Talbedex.Session.GetSAMModuleOptions.OptionFlukeComm And _methodCodeOut <> ValtaRa.Constants.IOMethods.DIGITAL_PA And _methodCodeOut <> ValtaRa.Constants.IOMethods.DIGITAL_FF Then
                        cboLoopSupplyOut.Items.Add(lsObj)
                    End If
                Case Else
                    If _methodCodeOut = ValtaRa.Constants.IOMethods.DIGITAL_HART Then
                        If CType(lsObj, ListObj).DbCode <> LoopSupplys.Internal And CType(lsObj, ListObj).DbCode <> LoopSupplys.Isolator Then 'Na vystupu nemuze byt interni synchronizace ani isolator
                            cboLoopSupplyOut.Items.Add(lsObj)
                        End If
                    ElseIf _methodCodeOut = ValtaRa.Constants.IOMethods.DIGITAL_PA Or _methodCodeOut = ValtaRa.Constants.IOMethods.DIGITAL_FF Then
                        If CType(lsObj, ListObj).DbCode <> LoopSupplys.Internal And CType(lsObj, ListObj).DbCode <> LoopSupplys.OFF Then
                            cboLoopSupplyOut.Items.Add(lsObj)
                        End If
                    Else
                        cboLoopSupplyOut.Items.Add(lsObj)
                    End If
            End Select
        Next
        If Not tempcboLoopSupplyOut.SelectedItem Is Nothing Then
            If Not cboLoopSupplyOut.Items.Contains(tempcboLoopSupplyOut.SelectedItem) Then  'It is necessary to refresh current value if it is not in the list
                MyBase.BxUpdateFromSource()
            End If
        End If

        cboLoopSupplyOut.SelectedItem = tempcboLoopSupplyOut.SelectedItem
    End Sub

    ''' <summary>
    ''' All four point controls share the same function core object. Call this again after
    ''' OwnerFuncCode changes.
    ''' </summary>
    Private Sub UpdateFunctionCoreData()
        'Is necessary to read function core data in case when is template.
        'In CalibrationProcedures dati list can be now only one dati list accordind to proc. code.
        'But CalibrationProcedure can have the same code as a calibration function.
        'In this case is dati list changed
        _funcCoreData = CalProcedureData1.GetFunctionCore

        CalPoints1.FunctionCore = _funcCoreData
        CalPointsRepeatability.FunctionCore = _funcCoreData
        CalPointsEccentricity.FunctionCore = _funcCoreData
        CalPointsMinimumWeight.FunctionCore = _funcCoreData
    End Sub
    Public Overrides Sub BxUpdateFromSource()
        _checkedBy = ""
        ' All three error type combos are bound here so the base update fills each of them.
        ' BxChangeLayout later clears the field id on the two not used by the current procedure
        ' type.
        cboErrorType.BxFieldId = "ERRORTYPECODE"
        cboSwErrorType.BxFieldId = "ERRORTYPECODE"
        cboScaleErrorType.BxFieldId = "ERRORTYPECODE"

        ClearBxFieldIdForControls(False)

        If CalProcedureData1.CalProcedureObj IsNot Nothing Then
            DocumentLinkView.parentCode = CalProcedureData1.CalProcedureObj.DbCode
            DocumentLinkView.parentTypeCode = ParentTypes.CALPROCEDURE
        End If

        ' NaN marks the cached error values as not yet computed for the loaded record.
        _baseErrorValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
        _relativeErrorValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

        If CalProcedureData1.CalProcedureObj IsNot Nothing Then
            lblRepStdDevLimitUnit.Text = CalProcedureData1.SpanUnit(CalProcedureData1.CalProcedureObj.DbCode, 1)
        End If
        Try
            ' Finally resets the flag even when the base update throws. The checklist view
            ' receives True during the update and False again near the end.
            updatingFromSource = True
            CheckListView.PreventResizeCheckListItems = updatingFromSource
            MyBase.BxUpdateFromSource()
        Finally
            updatingFromSource = False
        End Try

        ' Checklists have no function core, so _funcCoreData keeps its previous value for them.
        If Not CalProcedureData1.IsCheckList Then
            UpdateFunctionCoreData()
        End If

        'nastaveni c. vstup. a vystupnich velicin z functionCore
        'zjistovaci cykly je treba provadet pro komunikaci s PromisIII SAM protoze u neho muze menu
        'byt vsednim "Fateni vstupu je input"..
        'zatimco u LimsBasic je menu vsednim "Fateni vstupu je PV"
        Dim cbo As DtComboBox
        If _funcCoreData IsNot Nothing Then
            If CalProcedureData1.IsSwitch Then
                cbo = cboSwErrorType
            Else
                If CalProcedureData1.IsScale Then
                    cbo = cboScaleErrorType
                Else
                    cbo = cboErrorType
                End If
            End If

            'prepocitani

            'IP/I/000067
            If txtAdjustIfErr.Text <> "" Then
                ' These three fields are multiplied by 100 after every base update, so "0.05"
                ' becomes "5". Non-numeric text makes CDbl throw.
                txtAdjustIfErr.Text() = CDbl(txtAdjustIfErr.Text) * 100
            End If
            If txtDontAdjustIfErr.Text <> "" Then
                txtDontAdjustIfErr.Text() = CDbl(txtDontAdjustIfErr.Text) * 100
            End If
            If txtAdjustToError.Text <> "" Then
                txtAdjustToError.Text() = CDbl(txtAdjustToError.Text) * 100
            End If

            ' Only the first item with code -200 is looked at, and the loop ends there even when
            ' no replacement is made. Its text becomes the absolute error unit at the same index.
            Dim i As Integer = 0
            For Each itmObj As ListObj In cbo.Items
                If itmObj.DbCode = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                    ' Switches always use the full-scale relation. Other types need a selection in
                    ' cboErrorLimitsCalculatedFrom before the unit text is replaced.
                    If cboErrorLimitsCalculatedFrom.SelectedItem IsNot Nothing Or CalProcedureData1.IsSwitch Then
                        Dim selText As String = ""
                        If CalProcedureData1.IsSwitch Then
                            selText = CalProcedureData1.AbsoluteErrorUnit(ErrCalculation.ReferenceSides.INPUT)
                        Else
                            selText = CalProcedureData1.AbsoluteErrorUnit(CType(cboErrorLimitsCalculatedFrom.SelectedItem, ListObj).DbCode)
                        End If
                        Dim rObj As New ListObj(selText, itmObj.DbCode)
                        cbo.Items(i) = rObj
                        ' The exception trigger unit label changes only while -200 is the selected
                        ' error type.
                        If cbo.SelectedItem IsNot Nothing Then
                            If CType(cbo.SelectedItem, ListObj).DbCode = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                lblDtExceptionTrigErrorUnit.Text = selText
                            End If
                        End If
                    End If
                    Exit For
                End If
                i += 1
            Next
        End If

        If CalProcedureData1.CalProcedureObj IsNot Nothing AndAlso Not CalProcedureData1.IsCheckList Then
            Dim spuIn As String, spuOut As String
            spuIn = CalProcedureData1.SpanUnit(CalProcedureData1.CalProcedureObj.DbCode, 1)
            spuOut = CalProcedureData1.SpanUnit(CalProcedureData1.CalProcedureObj.DbCode, 2)
            CalPoints1.spanUnitOutput() = spuOut
            CalPoints1.spanUnitInput() = spuIn

            ' All four point lists use the fixed flag from CalPoints1, each with its own repeat
            ' type.
            CalPoints1.Points = CalProcedureData1.GetCalnPointsList(CType(CalPoints1.chkFixed, AlmeTor.CheckBox).Checked, RepeatTypes.Linearity)
            CalPointsEccentricity.spanUnitOutput() = spuOut
            CalPointsEccentricity.spanUnitInput() = spuIn
            CalPointsEccentricity.Points = CalProcedureData1.GetCalnPointsList(CType(CalPoints1.chkFixed, AlmeTor.CheckBox).Checked, RepeatTypes.Eccentricity)

            CalPointsMinimumWeight.spanUnitOutput() = spuOut
            CalPointsMinimumWeight.spanUnitInput() = spuIn
            CalPointsMinimumWeight.Points = CalProcedureData1.GetCalnPointsList(CType(CalPoints1.chkFixed, AlmeTor.CheckBox).Checked, RepeatTypes.MinimumWeight)

            CalPointsRepeatability.spanUnitOutput() = spuOut
            CalPointsRepeatability.spanUnitInput() = spuIn
            CalPointsRepeatability.Points = CalProcedureData1.GetCalnPointsList(CType(CalPoints1.chkFixed, AlmeTor.CheckBox).Checked, RepeatTypes.Repeatability)

            'List object with units to be used in other ctrls than CalPoints1 is got the same way in CalProcedure_Resize and in RenmeNia.CalPoints.
            _spanUnitCodeIn = CalProcedureData1.SpanUnitDbCode(CalProcedureData1.CalProcedureObj.DbCode, 1)
            _spanUnitCodeOut = CalProcedureData1.SpanUnitDbCode(CalProcedureData1.CalProcedureObj.DbCode, 2)
            _methodCodeOut = CalProcedureData1.MethodDbCode(CalProcedureData1.CalProcedureObj.DbCode, 2)
        End If
        If CalProcedureData1.IsCheckList Then
            If CalProcedureData1.CalProcedureObj IsNot Nothing Then
                ' A new checklist gets an empty group list, so groups from the previous record are
                ' not shown.
                CheckListView.CheckListGroups = CalProcedureData1.GetCheckListGroups
            Else
                Dim groupSet As New List(Of CheckListGroup)
                CheckListView.CheckListGroups = groupSet
            End If
        End If

        'RecommendedCalibrators:
        If Not MyBase.BxAddNewFlag Then
            'This field is filled automatically in the pre-submit action:
            txtRecommendedCalibrators.Text = CalProcedureData1.GetRecommendedCalibrators(CalProcedureData1.CalProcedureObj.DbCode)
        End If

        ' Layout runs after the unit and method codes and the combo lists are loaded.
        BxChangeLayout()

        _checkedBy = CalProcedureData1.OwnerCheckedBy()

        ' The checked-out suffix is added only when the name is not blank after trimming.
        If Trim$(_checkedBy).Length > 0 Then
            Me.BxCaption = _bxCaption & " [" & GetuniversalText("checked_out_by", "Checked Out by ") & _checkedBy & "]"
        Else
            Me.BxCaption = _bxCaption
        End If

        ' Field ids are restored only after the layout change.
        ClearBxFieldIdForControls(True)
        Me.CheckListView.PreventResizeCheckListItems = updatingFromSource
        CalProcedure_Resize(Me, Nothing)
  End Sub

  Public Overrides Sub CreateNew()
    ' The error type list source is chosen before the base creates the new record.
    SelectErrorTypeComboSource()
    MyBase.CreateNew()
    DocumentLinkView.parentCode = 0     'Really, added new procedure doesn't have code yet -> set parentCode to 0.
    DocumentLinkView.BxUpdateFromSource()
    CalProcWOView.CreateNew()
    CalPoints1.CreateNew()    'pridano kvuli zoobrazeni at obsahuje ctverce. jeste musi byt na konci
    'procedury protoze od ni prebirau vstupni/vyst jednotky
    CalPointsEccentricity.CreateNew()
    CalPointsMinimumWeight.CreateNew()
    CalPointsRepeatability.CreateNew()

    CheckListView.CreateNew()
  End Sub
End Class
End Namespace
