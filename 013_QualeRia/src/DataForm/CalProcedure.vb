Imports System.Runtime.InteropServices
Imports BwDbCache
Imports ValtaRa
Imports ValleRo
Imports RenmeNia
Imports JalriZo
Imports PriroVio
Imports SytaFen

Namespace DataForm
	Partial Public Class CalProcedure
        Inherits DtViewWithFilterBase
        Implements IDeletable, IDescriptible, IWizardCtrl


        ''' <summary>
        ''' This field is Nothing until it is assigned, so any read of it has to allow for that.
        ''' </summary>
        Private _funcCoreData As BxData.FunctionCore
        ''' <summary>
        ''' Starts as False, the Boolean default, so until code in the class sets it, any read
        ''' returns False. There is no separate way to tell a flag that was never set from one
        ''' cleared on purpose.
        ''' </summary>
        Private _wizarded As Boolean

        ''' <summary>
        ''' This is Nothing until assigned, like the other Value field below.
        ''' </summary>
        Private _baseErrorValue As Value
        ''' <summary>
        ''' Starts as Nothing, not an empty string. A VB comparison such as = "" treats Nothing and
        ''' an empty string as equal, but a member call on Nothing, such as reading Length, throws a
        ''' NullReferenceException.
        ''' </summary>
        Private _bxCaption As String
        ''' <summary>
        ''' Also starts as Nothing. String comparisons with = accept Nothing, but member calls made
        ''' directly on the field throw until it is assigned.
        ''' </summary>
        Private _checkedBy As String
		''' <summary>
		''' These three Integer codes start at 0, and a read returns 0 until they are assigned. Code
		''' reading them therefore cannot tell a code that was never assigned from one whose value
		''' really is 0.
		''' </summary>
		Private _spanUnitCodeIn As Integer
		Private _spanUnitCodeOut As Integer
		Private _methodCodeOut As Integer
        Private _relativeErrorValue As Value

        ''' <summary>
        ''' These views are WithEvents, so any handler naming them in a Handles clause is attached
        ''' to whichever instance the field holds. Assigning a new instance moves those handlers to
        ''' it, and assigning Nothing detaches them.
        ''' </summary>
        Private WithEvents CalPointsMinimumWeight As CalPointsView
        ''' <summary>
        ''' Four fields share the CalPointsView type: the three declared here and CalPoints1. Each
        ''' is a separate WithEvents field, so a handler that must receive an event from all four
        ''' has to name every field in its Handles clause.
        ''' </summary>
        Private WithEvents CalPointsRepeatability As CalPointsView
        ''' <summary>
        ''' Setting this field to Nothing detaches its Handles-clause handlers. It does not remove
        ''' the control from any Controls collection that holds it, so the control can stay on
        ''' screen with no handlers attached.
        ''' </summary>
        Private WithEvents CalPointsEccentricity As CalPointsView
        ''' <summary>
        ''' The field has the same name as its type. In an expression, the bare name CheckListView
        ''' refers to this field, while in an As clause it names the type.
        ''' </summary>
        Private WithEvents CheckListView As CheckListView
        ''' <summary>
        ''' The scale error rows are numbered 1 to 10. A row's range box, reject box, labels, unit
        ''' label and resolution combo share the same numeric suffix, and that suffix is the only
        ''' thing in these declarations tying a row together.
        ''' </summary>
        Private WithEvents txtRejectIfScaleError1 As DtTextBox
        ''' <summary>
        ''' Each row's range box and reject box is a DtTextBox, in every row from 1 to 10. Code can
        ''' therefore handle the editable boxes of any row through that one type.
        ''' </summary>
        Private WithEvents txtScaleErrorRange1 As DtTextBox
        Private WithEvents lblRejectIfScaleError1 As JalriZo.Label
        ''' <summary>
        ''' cboAccuracyClass is declared between rows 1 and 2 but has no numeric suffix, so it
        ''' belongs to none of the numbered rows.
        ''' </summary>
        Private WithEvents cboAccuracyClass As DtComboBox
        Private WithEvents lblAccuracyClass As JalriZo.Label
        Private WithEvents txtRejectIfScaleError2 As DtTextBox
        Private WithEvents txtScaleErrorRange2 As DtTextBox
        Private WithEvents lblRejectIfScaleError2 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError3 As DtTextBox
        Private WithEvents txtScaleErrorRange3 As DtTextBox
        Private WithEvents lblRejectIfScaleError3 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError4 As DtTextBox
        Private WithEvents txtScaleErrorRange4 As DtTextBox
        Private WithEvents lblRejectIfScaleError4 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError5 As DtTextBox
        Private WithEvents txtScaleErrorRange5 As DtTextBox
        Private WithEvents lblRejectIfScaleError5 As JalriZo.Label
        ''' <summary>
        ''' chkServiceErrors and lblServiceErrors carry no row suffix, so they sit outside the
        ''' numbered scale error rows despite where they are declared.
        ''' </summary>
        Private WithEvents chkServiceErrors As DtCheckBox
        Private WithEvents lblServiceErrors As JalriZo.Label
        ''' <summary>
        ''' The unit labels are DtLabel, while the reject labels in the same rows are JalriZo.Label.
        ''' Code that sets the text of every label in a row must deal with both label types.
        ''' </summary>
        Private WithEvents lblScaleErrorUnit2 As DtLabel
        Private WithEvents lblScaleErrorUnit3 As DtLabel
        Private WithEvents lblScaleErrorUnit4 As DtLabel
        Private WithEvents lblScaleErrorUnit5 As DtLabel
        ''' <summary>
        ''' cboScaleErrorType is one of three error type combos, with cboErrorType and
        ''' cboSwErrorType declared further down. Each is its own DtComboBox with its own events.
        ''' </summary>
        Private WithEvents cboScaleErrorType As DtComboBox
        Private WithEvents chkUseHystInUncertCalc As DtCheckBox
        Private WithEvents lblUseHystInUncertCalc As JalriZo.Label
        Private WithEvents lblMassInCalc As JalriZo.Label
        Private WithEvents cboMassInCalc As DtComboBox
        Private WithEvents lblEccentricityUncertainty As JalriZo.Label
        Private WithEvents cboEccentricityUncertainty As DtComboBox
        Private WithEvents lblLoopSupplyMode As JalriZo.Label
        Private WithEvents lblMinimumWeightErrorLimit As JalriZo.Label
        Private WithEvents lblRepeatabilityErrorLimit As JalriZo.Label
        Private WithEvents txtRepeatabilityErrorLimit As DtTextBox
        Private WithEvents txtMinimumWeightErrorLimit As DtTextBox
        Private WithEvents lblMPEsep1 As JalriZo.Label
        Private WithEvents lblMPEsep5 As JalriZo.Label
        Private WithEvents lblMPEsep4 As JalriZo.Label
        Private WithEvents lblMPEsep3 As JalriZo.Label
        Private WithEvents lblMPEsep2 As JalriZo.Label
        ''' <summary>
        ''' Every row's high-range label, 1 to 10, is a System.Windows.Forms.Label, while the
        ''' separator labels lblMPEsep1 to lblMPEsep10 are JalriZo.Label. The full type name keeps
        ''' these distinct from the JalriZo.Label used elsewhere in the class.
        ''' </summary>
        Private WithEvents lblMPEhighrange1 As System.Windows.Forms.Label
        Private WithEvents lblMPEhighrange2 As System.Windows.Forms.Label
        Private WithEvents lblMPEhighrange3 As System.Windows.Forms.Label
        Private WithEvents lblMPEhighrange4 As System.Windows.Forms.Label
        Private WithEvents lblMPEhighrange5 As System.Windows.Forms.Label
        Private WithEvents lblMPE1 As JalriZo.Label
        Private WithEvents lblUncertaintyAtNoLoadPoint As JalriZo.Label
        Private WithEvents cboUncertaintyAtNoLoad As DtComboBox
        Private WithEvents lblNoLoadResolutionUncertainty As JalriZo.Label
        Private WithEvents cboNoLoadResolutionUncertainty As DtComboBox
        Private WithEvents lblRepStdDevLimitUnit As DtLabel
        Private WithEvents txtMinimumWeightKValue As DtTextBox
        Private WithEvents lblMinimumWeightKValue As JalriZo.Label
        ''' <summary>
        ''' txtSWFinalRampDelay and cboSWFinalRampDelay share a name stem, as do txtSWTravelTime
        ''' with cboSWTravelTime and txtSWPreScanStepDelay with cboSWPreScanStepDelay. The shared
        ''' stem is the only link between each box and its combo in these declarations.
        ''' </summary>
        Private WithEvents lblSWFinalRampDelay As JalriZo.Label
        Private WithEvents txtSWFinalRampDelay As DtTextBox
        Private WithEvents cboSWFinalRampDelay As DtComboBox
        Private WithEvents chkDefaultCalibrationValues As DtCheckBox
        Private WithEvents lblDefaultCalibrationValues As JalriZo.Label
        ''' <summary>
        ''' butRecommendedCalibrators, txtRecommendedCalibrators and the
        ''' frmRecommendedCalibratorsSelect field share one name stem. The text box is a
        ''' DtImprovedTextBox rather than the DtTextBox type used for most entry boxes here.
        ''' </summary>
        Private WithEvents butRecommendedCalibrators As DtButton
        Private WithEvents txtRecommendedCalibrators As DtImprovedTextBox
        Private WithEvents lblRecommendedCalibrators As JalriZo.Label
        Private WithEvents cboLoopSupplyOut As DtComboBox
        ''' <summary>
        ''' This is a second DtComboBox declared next to cboLoopSupplyOut. As separate WithEvents
        ''' fields, each gets only the handlers whose Handles clause names it.
        ''' </summary>
        Private WithEvents tempcboLoopSupplyOut As DtComboBox
        Private WithEvents chkRequireStableOutput As DtCheckBox
        Private WithEvents lblRequireStableOutput As JalriZo.Label
        ''' <summary>
        ''' Rows 6 to 10 are declared here, apart from rows 1 to 5 above, but they follow the same
        ''' suffix pattern.
        ''' </summary>
        Private WithEvents lblMPEhighrange10 As System.Windows.Forms.Label
        ''' <summary>
        ''' Row 10 is declared first in this block and row 6 last, so declaration order does not
        ''' follow row order. Reach a row through its suffix rather than through its position.
        ''' </summary>
        Private WithEvents txtScaleErrorRange10 As DtTextBox
        Private WithEvents lblRejectIfScaleError10 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError10 As DtTextBox
        Private WithEvents lblScaleErrorUnit10 As DtLabel
        Private WithEvents lblMPEhighrange9 As System.Windows.Forms.Label
        Private WithEvents txtScaleErrorRange9 As DtTextBox
        Private WithEvents lblRejectIfScaleError9 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError9 As DtTextBox
        Private WithEvents lblScaleErrorUnit9 As DtLabel
        Private WithEvents lblMPEhighrange8 As System.Windows.Forms.Label
        Private WithEvents txtScaleErrorRange8 As DtTextBox
        Private WithEvents lblRejectIfScaleError8 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError8 As DtTextBox
        Private WithEvents lblScaleErrorUnit8 As DtLabel
        Private WithEvents lblMPEhighrange7 As System.Windows.Forms.Label
        Private WithEvents txtScaleErrorRange7 As DtTextBox
        Private WithEvents lblRejectIfScaleError7 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError7 As DtTextBox
        Private WithEvents lblScaleErrorUnit7 As DtLabel
        Private WithEvents lblMPEhighrange6 As System.Windows.Forms.Label
        Private WithEvents txtScaleErrorRange6 As DtTextBox
        Private WithEvents lblRejectIfScaleError6 As JalriZo.Label
        Private WithEvents txtRejectIfScaleError6 As DtTextBox
        Private WithEvents lblScaleErrorUnit6 As DtLabel
        ''' <summary>
        ''' The separator labels for rows 6 to 10 are also out of numeric order here, running 10, 7,
        ''' 6, 9, 8.
        ''' </summary>
        Private WithEvents lblMPEsep10 As JalriZo.Label
        Private WithEvents lblMPEsep7 As JalriZo.Label
        Private WithEvents lblMPEsep6 As JalriZo.Label
        Private WithEvents lblMPEsep9 As JalriZo.Label
        Private WithEvents lblMPEsep8 As JalriZo.Label
        Private WithEvents cboErrorLimitsCalculatedFrom As DtComboBox
        Private WithEvents lblErrorLimitsCalculatedFrom As JalriZo.Label
        Private WithEvents lblLoopSupplyIn As JalriZo.Label
        Private WithEvents cboLoopSupplyIn As DtComboBox
        ''' <summary>
        ''' This pairs with cboLoopSupplyIn the same way tempcboLoopSupplyOut pairs with
        ''' cboLoopSupplyOut: two distinct DtComboBox fields whose events are handled independently.
        ''' </summary>
        Private WithEvents tempcboLoopSupplyIn As DtComboBox
        Private WithEvents lblErrCalcMethod As JalriZo.Label
        ''' <summary>
        ''' txtRejectIfErrRelative is a different DtTextBox from txtRejectIfErrConstant, declared
        ''' further down. Each raises its own events, so a handler must name each one it needs.
        ''' </summary>
        Private WithEvents txtRejectIfErrRelative As DtTextBox
        Private WithEvents lblRelativeError As JalriZo.Label
        Private WithEvents lblRelativeErrorType As DtLabel
        Private WithEvents lblRejectIfErrorUnit As DtLabel
        Private WithEvents lblErrorResolution As JalriZo.Label
        ''' <summary>
        ''' cboErrorResolution is separate from the ten numbered cboMPEResolution combos and carries
        ''' no row suffix.
        ''' </summary>
        Private WithEvents cboErrorResolution As DtComboBox
        Private WithEvents txtScaRepeabilityAccuracyLimit As DtTextBox
        ''' <summary>
        ''' chkUsp41Repeatability and its label lblUsp41Repeability spell the stem differently, as
        ''' do txtScaRepeabilityAccuracyLimit and lblScaRepeatabilityAccuracyLimit. A text search
        ''' for one spelling will miss the other.
        ''' </summary>
        Private WithEvents chkUsp41Repeatability As DtCheckBox
        Private WithEvents lblUsp41Repeability As JalriZo.Label
        Private WithEvents lblScaRepeatabilityAccuracyLimit As JalriZo.Label
        Private WithEvents lblScaRepeabilityAccuracyLimitUnit As DtLabel
        Private WithEvents chkCalibratorOverdue As DtCheckBox
        Private WithEvents lblCalibratorOverdue As JalriZo.Label
        Private WithEvents CalProcWOView As CalProcedureWorkOrderView
        Private WithEvents lblCheckListDescription As JalriZo.Label
        ''' <summary>
        ''' txtCheckListDescription is a DtByteLimitedTextBox, the same type as txtBeforeCalNote,
        ''' txtAdjustNote and txtAfterCalNote, and differs from both the DtTextBox and the
        ''' DtImprovedTextBox fields.
        ''' </summary>
        Private WithEvents txtCheckListDescription As DtByteLimitedTextBox
        Private WithEvents lblRequireResultNote As JalriZo.Label
        ''' <summary>
        ''' The three result note check boxes are independent DtCheckBox fields, each with its own
        ''' label. Nothing in their declarations stops more than one of them from being checked at
        ''' once.
        ''' </summary>
        Private WithEvents chkResultNotePassed As DtCheckBox
        Private WithEvents chkResultNoteFailed As DtCheckBox
        Private WithEvents chkResultNoteSkipped As DtCheckBox
        Private WithEvents lblResultNotePassed As JalriZo.Label
        Private WithEvents lblResultNoteFailed As JalriZo.Label
        Private WithEvents lblResultNoteSkipped As JalriZo.Label
        ''' <summary>
        ''' These resolution combos use the same 1 to 10 numbering as the scale error rows.
        ''' </summary>
        Private WithEvents cboMPEResolution1 As DtComboBox
        Private WithEvents cboMPEResolution2 As DtComboBox
        Private WithEvents cboMPEResolution3 As DtComboBox
        Private WithEvents cboMPEResolution4 As DtComboBox
        Private WithEvents cboMPEResolution5 As DtComboBox
        Private WithEvents cboMPEResolution6 As DtComboBox
        Private WithEvents cboMPEResolution7 As DtComboBox
        Private WithEvents cboMPEResolution8 As DtComboBox
        Private WithEvents cboMPEResolution9 As DtComboBox
        Private WithEvents cboMPEResolution10 As DtComboBox
        Private WithEvents lblErrCalcMethodSw As JalriZo.Label

#Region " Windows Form Designer generated code "


        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Declaring a field here does not add its control to components or to any Controls
        ''' collection. Both happen only where the control is created and added.
        ''' </summary>
        Private WithEvents lblSWResetErrorMultiplier As JalriZo.Label
        Private WithEvents txtSWResetErrorMultiplier As DtTextBox
        Private WithEvents cboResetErrorDirection As DtComboBox
        Private WithEvents cboSetErrorDirection As DtComboBox
        Private WithEvents lblSWSetErrorDirection As JalriZo.Label
        Private WithEvents txtAdjustToError As DtTextBox
        Private WithEvents lblAdjustToError As JalriZo.Label
        Private WithEvents txtDontAdjustIfErr As DtTextBox
        Private WithEvents lblDontAdjustIfErr As JalriZo.Label
        Private WithEvents txtAdjustIfErr As DtTextBox
        Private WithEvents lblAdjustIfErr As JalriZo.Label
        Private WithEvents lblInterval As JalriZo.Label
        Private WithEvents cboInterval As DtComboBox
        Private WithEvents txtInterval As DtTextBox
        Private WithEvents lblDuedate As JalriZo.Label
        Private WithEvents txtSWScanHiLimit As DtTextBox
        Private WithEvents lblSWScanHiLimit As JalriZo.Label
        Private WithEvents txtSWScanLoLimit As DtTextBox
        Private WithEvents lblSWScanLoLimit As JalriZo.Label
        Private WithEvents chkSWPrescanning As DtCheckBox
        Private WithEvents lblSWPrescanning As JalriZo.Label
        Private WithEvents chkSWAutoTesting As DtCheckBox
        Private WithEvents lblSWAutoTesting As JalriZo.Label
        ''' <summary>
        ''' The count labels lblAsLeftCalCount and lblAsFoundCalCount use a different stem from
        ''' their text boxes txtAsLeftCnt and txtAsFoundCnt. A search by one stem will not find the
        ''' other.
        ''' </summary>
        Private WithEvents lblAsLeftCalCount As JalriZo.Label
        Private WithEvents lblAsFoundCalCount As JalriZo.Label
        Private WithEvents cboAdvancement As DtComboBox
        Private WithEvents lblAdvancement As JalriZo.Label
        Private WithEvents cboAcceptance As DtComboBox
        Private WithEvents lblAcceptance As JalriZo.Label
        Private WithEvents chkFieldCal As DtCheckBox
        Private WithEvents lblFieldCal As JalriZo.Label
        ''' <summary>
        ''' Unlike the other controls, this field is Friend, so code elsewhere in the same assembly
        ''' can read it or assign a new instance. An assignment from outside still moves this
        ''' class's Handles-clause handlers to the new object.
        ''' </summary>
        Friend WithEvents CalProcedureData1 As BrideLia.DataAware.CalProcedureData
        Private WithEvents txtAfterCalNote As DtByteLimitedTextBox
        Private WithEvents lblAfterCalNote As JalriZo.Label
        Private WithEvents txtAdjustNote As DtByteLimitedTextBox
        Private WithEvents lblAdjustNote As JalriZo.Label
        Private WithEvents txtBeforeCalNote As DtByteLimitedTextBox
        ''' <summary>
        ''' CalPoints1 is the fourth CalPointsView field, declared apart from the three near the
        ''' top. A handler meant to cover all of them must list this field as well.
        ''' </summary>
        Private WithEvents CalPoints1 As CalPointsView
        Private WithEvents lblInitCalDate As JalriZo.Label
        Private WithEvents txtCalProcName As DtImprovedTextBox
        Private WithEvents lblCalProcName As JalriZo.Label
        ''' <summary>
        ''' Like CheckListView, this field shares its type's name. In expressions the bare name
        ''' means the field, and in an As clause it means the type.
        ''' </summary>
        Private WithEvents DocumentLinkView As DocumentLinkView
        ''' <summary>
        ''' The free text boxes txtFree1 to txtFree5 are DtImprovedTextBox, and the free check boxes
        ''' chkFreeCheck1 to chkFreeCheck5 are DtCheckBox. Only the numeric suffix ties each one to
        ''' its label, and they are declared in mixed order.
        ''' </summary>
        Private WithEvents chkFreeCheck5 As DtCheckBox
        Private WithEvents lblFreeCheck5 As JalriZo.Label
        Private WithEvents chkFreeCheck3 As DtCheckBox
        Private WithEvents lblFreeCheck3 As JalriZo.Label
        Private WithEvents chkFreeCheck4 As DtCheckBox
        Private WithEvents lblFreeCheck4 As JalriZo.Label
        Private WithEvents lblFreeCheck1 As JalriZo.Label
        Private WithEvents lblFree3 As JalriZo.Label
        Private WithEvents lblFree4 As JalriZo.Label
        Private WithEvents lblFree1 As JalriZo.Label
        Private WithEvents lblFree2 As JalriZo.Label
        Private WithEvents lblFree5 As JalriZo.Label
        Private WithEvents txtFree1 As DtImprovedTextBox
        Private WithEvents txtFree2 As DtImprovedTextBox
        Private WithEvents txtFree3 As DtImprovedTextBox
        Private WithEvents txtFree5 As DtImprovedTextBox
        Private WithEvents txtFree4 As DtImprovedTextBox
        Private WithEvents lblFreeCheck2 As JalriZo.Label
        Private WithEvents chkFreeCheck2 As DtCheckBox
        Private WithEvents chkFreeCheck1 As DtCheckBox
        Private WithEvents chkEnvironment As DtCheckBox
        Private WithEvents lblEnvironment As JalriZo.Label
        Private WithEvents chkQuality As DtCheckBox
        Private WithEvents lblQuality As JalriZo.Label
        Private WithEvents txtClassification As DtImprovedTextBox
        Private WithEvents lblClassification As JalriZo.Label
        Private WithEvents cboIntervalMode As DtComboBox
        Private WithEvents lblIntervalMode As JalriZo.Label
        Private WithEvents cboStartDateMode As DtComboBox
        Private WithEvents lblStartDateMode As JalriZo.Label
        Private WithEvents cboDueDateMode As DtComboBox
        Private WithEvents txtDriftmarg As DtTextBox
        Private WithEvents lblDriftmarg As JalriZo.Label
        ''' <summary>
        ''' txtAccuratio and its label lblAccuration spell the stem differently, so a search by
        ''' either name misses the other.
        ''' </summary>
        Private WithEvents txtAccuratio As DtTextBox
        Private WithEvents lblAccuration As JalriZo.Label
        Private WithEvents lblDueDateMode As JalriZo.Label
        Private WithEvents lblSWResetErrorDirection As JalriZo.Label
        Private WithEvents lblBeforeCalNote As JalriZo.Label
        Private WithEvents lblWorkTime As JalriZo.Label
        Private WithEvents txtWorkTime As DtTextBox
        Private WithEvents lblAssignedTo As JalriZo.Label
        Private WithEvents cboAssignedTo As DtComboBox
        Private WithEvents txtAsFoundCnt As DtTextBox
        Private WithEvents txtAsLeftCnt As DtTextBox
        Private WithEvents cboErrorType As DtComboBox
        Private WithEvents txtRejectIfErrConstant As DtTextBox
        Private WithEvents lblRejectIfError As JalriZo.Label
        ''' <summary>
        ''' These unit labels are DtLabel, while lblRejectIfError and lblExceptionTrigError next to
        ''' them are JalriZo.Label.
        ''' </summary>
        Private WithEvents lblDtAdjustIfErrorUnit As DtLabel
        Private WithEvents lblDtAdjustToErrorUnit As DtLabel
        Private WithEvents lblDtDontAdjustIfErrUnit As DtLabel
        Private WithEvents txtExceptionTriggerError As DtTextBox
        Private WithEvents lblExceptionTrigError As JalriZo.Label
        Private WithEvents lblDtExceptionTrigErrorUnit As DtLabel
        Private WithEvents txtSWRepeatCount As DtTextBox
        Private WithEvents lblSWRepeatCount As JalriZo.Label
        Private WithEvents lblSWTravelTime As JalriZo.Label
        Private WithEvents txtSWTravelTime As DtTextBox
        Private WithEvents cboSWTravelTime As DtComboBox
        Private WithEvents txtSWPreScanStepDelay As DtTextBox
        Private WithEvents lblSWPreScanStepDelay As JalriZo.Label
        Private WithEvents cboSWPreScanStepDelay As DtComboBox
        Private WithEvents cboSwErrorType As DtComboBox
        ''' <summary>
        ''' DtInitCalDate and DtDueDate are DtDateControl fields. By name, their labels are
        ''' lblInitCalDate and lblDuedate, the second with a lowercase d.
        ''' </summary>
        Private WithEvents DtInitCalDate As DtDateControl
        Private WithEvents DtDueDate As DtDateControl
        Private WithEvents chkActiveProc As DtCheckBox
        Private WithEvents lblActiveProc As JalriZo.Label
        Private WithEvents txtCalStrategy As DtImprovedTextBox
        Private WithEvents lblCalStrategy As JalriZo.Label
        Private WithEvents txtSetpointDelay As DtTextBox
        Private WithEvents lblCalPointDelay As JalriZo.Label
        Private WithEvents cboCalPointDelay As DtComboBox
        ''' <summary>
        ''' This field is not WithEvents, so no Handles clause can attach to it. Any event handling
        ''' for it would have to go through AddHandler.
        ''' </summary>
        Private _ilsObjects As ImageList
        ''' <summary>
        ''' This is the Win32 message that turns painting of a window off when wParam is zero and
        ''' back on when it is nonzero. Turning painting back on does not repaint by itself, so the
        ''' window still has to be invalidated afterwards. A call that turns painting off with no
        ''' matching call to turn it on leaves the control frozen on screen.
        ''' </summary>
        Private Const WM_SETREDRAW As Integer = &HB
        ''' <summary>
        ''' This field is also declared without WithEvents. Handlers for this FuncView must be
        ''' attached with AddHandler and removed with RemoveHandler, and assigning a new instance
        ''' carries no handlers across.
        ''' </summary>
        Private _BxWizardFuncView As FuncView

#End Region

		''' <summary>
		''' This field holds the selection form between uses. It stays Nothing until it is first
		''' assigned. While the field refers to the form, the form object cannot be garbage
		''' collected, even after it is closed.
		''' </summary>
		Private frmRecommendedCalibratorsSelect As QualeRia.AppComp.frmRecommendedCalibratorsSelect

        ''' <summary>
        ''' Declares the user32 SendMessage export so a message such as WM_SETREDRAW can go straight
        ''' to a window handle. With SetLastError:=True, Marshal.GetLastWin32Error can read the
        ''' failure code after the call. CharSet.Auto binds the Unicode export on current Windows.
        ''' All arguments are IntPtr, so no string marshalling happens here.
        ''' </summary>
        <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)>
        Private Shared Function SendMessage(hWnd As IntPtr, wMsg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
        End Function

    End Class
End Namespace
