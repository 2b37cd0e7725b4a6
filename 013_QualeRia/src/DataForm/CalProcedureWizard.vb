' Sets up a calibration procedure editor control. The constructor points its combo boxes at lists
' from CalProcedureData1 and fills translated caption and unit texts. It attaches a shared byte
' limiter to the note boxes and hides field groups whose module options or settings are off.
' Dispose releases the designer components and the data object. The member fields keep editing
' state for the rest of the partial class.
Imports ValleRo.BxData
Imports RenmeNia

Namespace DataForm
Partial Public Class CalProcedure
    Inherits DtViewWithFilterBase

    Implements ValleRo.IDeletable, ValleRo.IDescriptible, PriroVio.IWizardCtrl

#Region "ControlDeclarations"

#End Region

#Region "Member variables"
    ''' <summary>
    ''' Starts at Int32.MaxValue rather than zero.
    ''' </summary>
    Private _previousTemplateCodeForCalPoints As Int32 = Int32.MaxValue
    Private _previousFuncCore As New FunctionCore
    Private _InitializingFilterMode As Boolean = False
    Private _IsFunctionTemplate As Boolean = False
    Private updatingFromSource As Boolean = False
    Private _TemplateFuncCode As Integer = 0
    Private bAccuracyClassChanging As Boolean = False
#End Region


    ''' <summary>
    ''' A parameterless constructor that delegates to the filter-mode overload with False, as the
    ''' Windows Forms designer requires one without arguments.
    ''' </summary>
    Public Sub New()
        MyClass.New(False)
    End Sub
    Public Sub New(Optional ByVal filterMode As Boolean = False)
        MyBase.New()

        ' Stored before InitializeComponent runs, so the flag is already set while components are
        ' being built.
        _InitializingFilterMode = filterMode

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The session is assigned first, ahead of reading the list properties of CalProcedureData1
        ' below.
        CalProcedureData1.Session = Talbedex.Session

        cboDueDateMode.BxListSource = CalProcedureData1.DueDateModeList
        cboStartDateMode.BxListSource = CalProcedureData1.StartDateModeList
        cboIntervalMode.BxListSource = CalProcedureData1.IntervalModeList
        cboCalPointDelay.BxListSource = CalProcedureData1.DelayUnitList
        cboSwErrorType.BxListSource = CalProcedureData1.SwErrTypeList
        cboScaleErrorType.BxListSource = CalProcedureData1.ScaleErrTypeList
        cboAcceptance.BxListSource = CalProcedureData1.AcceptanceList
        cboErrorLimitsCalculatedFrom.BxListSource = CalProcedureData1.ErrorLimitsCalculatedFromList
        cboAdvancement.BxListSource = CalProcedureData1.AdvancementList
        ' The set and reset direction combos share one ErrorDirectionList instance.
        cboSetErrorDirection.BxListSource = CalProcedureData1.ErrorDirectionList
        cboResetErrorDirection.BxListSource = CalProcedureData1.ErrorDirectionList
        cboAssignedTo.BxListSource = CalProcedureData1.PersonList
        cboInterval.BxListSource = CalProcedureData1.IntervalUnitList
        cboSWTravelTime.BxListSource = CalProcedureData1.TravelTimeUnitList
        cboSWPreScanStepDelay.BxListSource = CalProcedureData1.PreScanPointDelayUnitList
        cboSWFinalRampDelay.BxListSource = CalProcedureData1.FinalRampDelayUnitList
        cboAccuracyClass.BxListSource = CalProcedureData1.AccuracyClassList
        cboMassInCalc.BxListSource = CalProcedureData1.MassList
        cboEccentricityUncertainty.BxListSource = CalProcedureData1.EccentricityUncertaintyList
        cboUncertaintyAtNoLoad.BxListSource = CalProcedureData1.NoLoadErrorUncertList
        cboNoLoadResolutionUncertainty.BxListSource = CalProcedureData1.NoLoadUncertaintyFormulaList

        cboLoopSupplyOut.BxListSource = CalProcedureData1.LoopSupplyList
        cboLoopSupplyIn.BxListSource = CalProcedureData1.LoopSupplyListIn
        cboErrorResolution.BxListSource = CalProcedureData1.ErrorResolution

        ' All ten MPE resolution combos, like cboErrorResolution, bind to the same ErrorResolution
        ' source.
        cboMPEResolution1.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution2.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution3.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution4.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution5.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution6.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution7.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution8.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution9.BxListSource = CalProcedureData1.ErrorResolution
        cboMPEResolution10.BxListSource = CalProcedureData1.ErrorResolution


        ' The caption comes from the form text table, with a fallback text and the
        ' background-language text type.
        _bxCaption = TalbedexLang.LangMan.GetFormText("CalProcedure", "Calibration Procedure", TalbedexLang.LangMan.ReturnTextTypes.TypeBackgroundLanguage)

        ' Each lookup passes a key and an English fallback text. The three deviation-unit labels
        ' share the "percent_of_reject_if_error" key.
        lblRelativeErrorType.Text = TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
        lblDtAdjustIfErrorUnit.Text = TalbedexLang.LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error")
        lblDtDontAdjustIfErrUnit.Text = TalbedexLang.LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error")
        lblDtAdjustToErrorUnit.Text = TalbedexLang.LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error")
        lblScaRepeabilityAccuracyLimitUnit.Text = TalbedexLang.LangMan.GetuniversalText("percent_of_load", "% of load")

        ' The four note boxes share one byteLimiter delegate to restrict their content.
        txtCheckListDescription.ContentByteLimiter = AddressOf byteLimiter
        txtAdjustNote.ContentByteLimiter = AddressOf byteLimiter
        txtAfterCalNote.ContentByteLimiter = AddressOf byteLimiter
        txtBeforeCalNote.ContentByteLimiter = AddressOf byteLimiter


        ' Scale fields are hidden when the scale calibration option is off. Maintenance inspection
        ' fields get the same treatment on the next line.
        If Not Talbedex.Session.GetSAMModuleOptions().OptionScaleCalibration Then ScaleFieldVisibility(False, True)
        If Not Talbedex.Session.GetSAMModuleOptions().OptionMaintenanceInspection Then MaintenanceInspectionVisibility(False)
        ' Uses Or, not OrElse, so every operand is evaluated. Work order fields are hidden if the
        ' template flag is set, the module option is off, or enhanced work order handling is
        ' disabled.
        If _IsFunctionTemplate Or Not Talbedex.Session.GetSAMModuleOptions().OptionWorkOrderHandling Or Not Talbedex.Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling Then OptionWorkOrderHandlingVisibility(False)

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed objects are released only on an explicit dispose, not from the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ' The data object is disposed after the component list, inside the same disposing
            ' branch.
            CalProcedureData1.Dispose()
        End If
        ' The base class is disposed whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub



#Region " Component Designer generated code "

    'Required by the Windows Form Designer

#End Region





End Class
End Namespace
