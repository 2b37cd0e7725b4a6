Imports RenmeNia
Imports JalriZo
Imports AlmeTor

Namespace DataForm
  Partial Public Class CalProcedure
    Inherits DtViewWithFilterBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
      Me.lblSWResetErrorMultiplier = New JalriZo.Label()
      Me.txtSWResetErrorMultiplier = New RenmeNia.DtTextBox()
      Me.cboResetErrorDirection = New RenmeNia.DtComboBox()
      Me.lblSWResetErrorDirection = New JalriZo.Label()
      Me.cboSetErrorDirection = New RenmeNia.DtComboBox()
      Me.lblSWSetErrorDirection = New JalriZo.Label()
      Me.cboIntervalMode = New RenmeNia.DtComboBox()
      Me.lblIntervalMode = New JalriZo.Label()
      Me.cboStartDateMode = New RenmeNia.DtComboBox()
      Me.lblStartDateMode = New JalriZo.Label()
      Me.cboDueDateMode = New RenmeNia.DtComboBox()
      Me.lblDueDateMode = New JalriZo.Label()
      Me.txtDriftmarg = New RenmeNia.DtTextBox()
      Me.lblDriftmarg = New JalriZo.Label()
      Me.txtAccuratio = New RenmeNia.DtTextBox()
      Me.lblAccuration = New JalriZo.Label()
      Me.chkEnvironment = New RenmeNia.DtCheckBox()
      Me.lblEnvironment = New JalriZo.Label()
      Me.chkQuality = New RenmeNia.DtCheckBox()
      Me.lblQuality = New JalriZo.Label()
      Me.chkFieldCal = New RenmeNia.DtCheckBox()
      Me.lblFieldCal = New JalriZo.Label()
      Me.txtClassification = New RenmeNia.DtImprovedTextBox()
      Me.lblClassification = New JalriZo.Label()
      Me.txtCalStrategy = New RenmeNia.DtImprovedTextBox()
      Me.lblCalStrategy = New JalriZo.Label()
      Me.chkDefaultCalibrationValues = New RenmeNia.DtCheckBox()
      Me.lblDefaultCalibrationValues = New JalriZo.Label()
      Me.txtAsLeftCnt = New RenmeNia.DtTextBox()
      Me.lblAsLeftCalCount = New JalriZo.Label()
      Me.txtAsFoundCnt = New RenmeNia.DtTextBox()
      Me.lblAsFoundCalCount = New JalriZo.Label()
      Me.txtSWFinalRampDelay = New RenmeNia.DtTextBox()
      Me.lblSWFinalRampDelay = New JalriZo.Label()
      Me.cboSWFinalRampDelay = New RenmeNia.DtComboBox()
      Me.txtSWTravelTime = New RenmeNia.DtTextBox()
      Me.lblSWTravelTime = New JalriZo.Label()
      Me.cboSWTravelTime = New RenmeNia.DtComboBox()
      Me.txtSWPreScanStepDelay = New RenmeNia.DtTextBox()
      Me.lblSWPreScanStepDelay = New JalriZo.Label()
      Me.cboSWPreScanStepDelay = New RenmeNia.DtComboBox()
      Me.chkSWPrescanning = New RenmeNia.DtCheckBox()
      Me.lblSWPrescanning = New JalriZo.Label()
      Me.chkSWAutoTesting = New RenmeNia.DtCheckBox()
      Me.lblSWAutoTesting = New JalriZo.Label()
      Me.txtSWScanHiLimit = New RenmeNia.DtTextBox()
      Me.lblSWScanHiLimit = New JalriZo.Label()
      Me.txtSWScanLoLimit = New RenmeNia.DtTextBox()
      Me.lblSWScanLoLimit = New JalriZo.Label()
      Me.txtSWRepeatCount = New RenmeNia.DtTextBox()
      Me.lblSWRepeatCount = New JalriZo.Label()
      Me.cboLoopSupplyOut = New RenmeNia.DtComboBox()
      Me.lblLoopSupplyMode = New JalriZo.Label()
      Me.cboLoopSupplyIn = New RenmeNia.DtComboBox()
      Me.lblLoopSupplyIn = New JalriZo.Label()
      Me.chkRequireStableOutput = New RenmeNia.DtCheckBox()
      Me.lblRequireStableOutput = New JalriZo.Label()
      Me.CheckListView = New QualeRia.CheckListView()
      Me.chkResultNotePassed = New RenmeNia.DtCheckBox()
      Me.lblRequireResultNote = New JalriZo.Label()
      Me.chkResultNoteFailed = New RenmeNia.DtCheckBox()
      Me.lblResultNoteFailed = New JalriZo.Label()
      Me.chkResultNoteSkipped = New RenmeNia.DtCheckBox()
      Me.lblResultNoteSkipped = New JalriZo.Label()
      Me.txtCheckListDescription = New RenmeNia.DtByteLimitedTextBox()
      Me.lblCheckListDescription = New JalriZo.Label()
      Me.CalPointsMinimumWeight = New QualeRia.CalPointsView()
      Me.txtSetpointDelay = New RenmeNia.DtTextBox()
      Me.lblCalPointDelay = New JalriZo.Label()
      Me.cboCalPointDelay = New RenmeNia.DtComboBox()
      Me.CalPoints1 = New QualeRia.CalPointsView()
      Me.CalPointsRepeatability = New QualeRia.CalPointsView()
      Me.CalPointsEccentricity = New QualeRia.CalPointsView()
      Me.cboAdvancement = New RenmeNia.DtComboBox()
      Me.lblAdvancement = New JalriZo.Label()
      Me.cboAcceptance = New RenmeNia.DtComboBox()
      Me.lblAcceptance = New JalriZo.Label()
      Me.cboErrorLimitsCalculatedFrom = New RenmeNia.DtComboBox()
      Me.lblErrorLimitsCalculatedFrom = New JalriZo.Label()
      Me.cboNoLoadResolutionUncertainty = New RenmeNia.DtComboBox()
      Me.lblNoLoadResolutionUncertainty = New JalriZo.Label()
      Me.cboUncertaintyAtNoLoad = New RenmeNia.DtComboBox()
      Me.lblUncertaintyAtNoLoadPoint = New JalriZo.Label()
      Me.cboEccentricityUncertainty = New RenmeNia.DtComboBox()
      Me.lblEccentricityUncertainty = New JalriZo.Label()
      Me.cboMassInCalc = New RenmeNia.DtComboBox()
      Me.lblMassInCalc = New JalriZo.Label()
      Me.chkUseHystInUncertCalc = New RenmeNia.DtCheckBox()
      Me.lblUseHystInUncertCalc = New JalriZo.Label()
      Me.chkServiceErrors = New RenmeNia.DtCheckBox()
      Me.lblServiceErrors = New JalriZo.Label()
      Me.chkUsp41Repeatability = New RenmeNia.DtCheckBox()
      Me.lblUsp41Repeability = New JalriZo.Label()
      Me.txtScaRepeabilityAccuracyLimit = New RenmeNia.DtTextBox()
      Me.lblScaRepeatabilityAccuracyLimit = New JalriZo.Label()
      Me.lblScaRepeabilityAccuracyLimitUnit = New RenmeNia.DtLabel()
      Me.txtMinimumWeightKValue = New RenmeNia.DtTextBox()
      Me.lblMinimumWeightKValue = New JalriZo.Label()
      Me.txtMinimumWeightErrorLimit = New RenmeNia.DtTextBox()
      Me.lblMinimumWeightErrorLimit = New JalriZo.Label()
      Me.txtRepeatabilityErrorLimit = New RenmeNia.DtTextBox()
      Me.lblRepeatabilityErrorLimit = New JalriZo.Label()
      Me.lblRepStdDevLimitUnit = New RenmeNia.DtLabel()
      Me.txtScaleErrorRange10 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError10 = New JalriZo.Label()
      Me.txtRejectIfScaleError10 = New RenmeNia.DtTextBox()
      Me.txtRejectIfScaleError9 = New RenmeNia.DtTextBox()
      Me.txtScaleErrorRange9 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError9 = New JalriZo.Label()
      Me.txtScaleErrorRange8 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError8 = New JalriZo.Label()
      Me.txtRejectIfScaleError8 = New RenmeNia.DtTextBox()
      Me.txtRejectIfScaleError7 = New RenmeNia.DtTextBox()
      Me.txtScaleErrorRange7 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError7 = New JalriZo.Label()
      Me.txtScaleErrorRange6 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError6 = New JalriZo.Label()
      Me.txtRejectIfScaleError6 = New RenmeNia.DtTextBox()
      Me.txtRejectIfScaleError5 = New RenmeNia.DtTextBox()
      Me.txtScaleErrorRange5 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError5 = New JalriZo.Label()
      Me.txtScaleErrorRange4 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError4 = New JalriZo.Label()
      Me.txtRejectIfScaleError4 = New RenmeNia.DtTextBox()
      Me.txtRejectIfScaleError3 = New RenmeNia.DtTextBox()
      Me.txtScaleErrorRange3 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError3 = New JalriZo.Label()
      Me.txtScaleErrorRange2 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError2 = New JalriZo.Label()
      Me.txtRejectIfScaleError2 = New RenmeNia.DtTextBox()
      Me.txtRejectIfScaleError1 = New RenmeNia.DtTextBox()
      Me.txtScaleErrorRange1 = New RenmeNia.DtTextBox()
      Me.lblRejectIfScaleError1 = New JalriZo.Label()
      Me.cboAccuracyClass = New RenmeNia.DtComboBox()
      Me.lblAccuracyClass = New JalriZo.Label()
      Me.txtExceptionTriggerError = New RenmeNia.DtTextBox()
      Me.lblExceptionTrigError = New JalriZo.Label()
      Me.lblDtExceptionTrigErrorUnit = New RenmeNia.DtLabel()
      Me.cboErrorResolution = New RenmeNia.DtComboBox()
      Me.lblErrorResolution = New JalriZo.Label()
      Me.txtAdjustToError = New RenmeNia.DtTextBox()
      Me.lblAdjustToError = New JalriZo.Label()
      Me.lblDtAdjustToErrorUnit = New RenmeNia.DtLabel()
      Me.txtDontAdjustIfErr = New RenmeNia.DtTextBox()
      Me.lblDontAdjustIfErr = New JalriZo.Label()
      Me.lblDtDontAdjustIfErrUnit = New RenmeNia.DtLabel()
      Me.txtAdjustIfErr = New RenmeNia.DtTextBox()
      Me.lblAdjustIfErr = New JalriZo.Label()
      Me.lblDtAdjustIfErrorUnit = New RenmeNia.DtLabel()
      Me.txtRejectIfErrRelative = New RenmeNia.DtTextBox()
      Me.lblRelativeError = New JalriZo.Label()
      Me.lblRelativeErrorType = New RenmeNia.DtLabel()
      Me.txtRejectIfErrConstant = New RenmeNia.DtTextBox()
      Me.lblRejectIfError = New JalriZo.Label()
      Me.lblRejectIfErrorUnit = New RenmeNia.DtLabel()
      Me.cboSwErrorType = New RenmeNia.DtComboBox()
      Me.lblErrCalcMethodSw = New JalriZo.Label()
      Me.cboErrorType = New RenmeNia.DtComboBox()
      Me.lblErrCalcMethod = New JalriZo.Label()
      Me.DtDueDate = New RenmeNia.DtDateControl()
      Me.lblDuedate = New JalriZo.Label()
      Me.txtInterval = New RenmeNia.DtTextBox()
      Me.lblInterval = New JalriZo.Label()
      Me.cboInterval = New RenmeNia.DtComboBox()
      Me.DtInitCalDate = New RenmeNia.DtDateControl()
      Me.lblInitCalDate = New JalriZo.Label()
      Me.chkActiveProc = New RenmeNia.DtCheckBox()
      Me.lblActiveProc = New JalriZo.Label()
      Me.CalProcWOView = New QualeRia.CalProcedureWorkOrderView()
      Me.txtCalProcName = New RenmeNia.DtImprovedTextBox()
      Me.lblCalProcName = New JalriZo.Label()
      Me.lblResultNotePassed = New JalriZo.Label()
      Me.tempcboLoopSupplyOut = New RenmeNia.DtComboBox()
      Me.tempcboLoopSupplyIn = New RenmeNia.DtComboBox()
      Me.lblMPE1 = New JalriZo.Label()
      Me.cboScaleErrorType = New RenmeNia.DtComboBox()
      Me.txtAfterCalNote = New RenmeNia.DtByteLimitedTextBox()
      Me.lblAfterCalNote = New JalriZo.Label()
      Me.txtAdjustNote = New RenmeNia.DtByteLimitedTextBox()
      Me.lblAdjustNote = New JalriZo.Label()
      Me.txtBeforeCalNote = New RenmeNia.DtByteLimitedTextBox()
      Me.lblBeforeCalNote = New JalriZo.Label()
      Me.cboAssignedTo = New RenmeNia.DtComboBox()
      Me.lblAssignedTo = New JalriZo.Label()
      Me.txtWorkTime = New RenmeNia.DtTextBox()
      Me.lblWorkTime = New JalriZo.Label()
      Me.CalProcedureData1 = New BrideLia.DataAware.CalProcedureData()
      Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView()
      Me.chkCalibratorOverdue = New RenmeNia.DtCheckBox()
      Me.lblCalibratorOverdue = New JalriZo.Label()
      Me.butRecommendedCalibrators = New RenmeNia.DtButton()
      Me.txtRecommendedCalibrators = New RenmeNia.DtImprovedTextBox()
      Me.lblRecommendedCalibrators = New JalriZo.Label()
      Me.chkFreeCheck5 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck5 = New JalriZo.Label()
      Me.chkFreeCheck3 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck3 = New JalriZo.Label()
      Me.chkFreeCheck4 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck4 = New JalriZo.Label()
      Me.chkFreeCheck1 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck1 = New JalriZo.Label()
      Me.chkFreeCheck2 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck2 = New JalriZo.Label()
      Me.txtFree5 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree5 = New JalriZo.Label()
      Me.txtFree4 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree4 = New JalriZo.Label()
      Me.txtFree3 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree3 = New JalriZo.Label()
      Me.txtFree2 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree2 = New JalriZo.Label()
      Me.txtFree1 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree1 = New JalriZo.Label()
      Me.lblScaleErrorUnit2 = New RenmeNia.DtLabel()
      Me.lblScaleErrorUnit3 = New RenmeNia.DtLabel()
      Me.lblScaleErrorUnit4 = New RenmeNia.DtLabel()
      Me.lblScaleErrorUnit5 = New RenmeNia.DtLabel()
      Me.lblMPEsep1 = New JalriZo.Label()
      Me.lblMPEsep5 = New JalriZo.Label()
      Me.lblMPEsep4 = New JalriZo.Label()
      Me.lblMPEsep3 = New JalriZo.Label()
      Me.lblMPEsep2 = New JalriZo.Label()
      Me.lblMPEhighrange1 = New System.Windows.Forms.Label()
      Me.lblMPEhighrange2 = New System.Windows.Forms.Label()
      Me.lblMPEhighrange3 = New System.Windows.Forms.Label()
      Me.lblMPEhighrange4 = New System.Windows.Forms.Label()
      Me.lblMPEhighrange5 = New System.Windows.Forms.Label()
      Me.lblMPEhighrange10 = New System.Windows.Forms.Label()
      Me.lblScaleErrorUnit10 = New RenmeNia.DtLabel()
      Me.lblMPEhighrange9 = New System.Windows.Forms.Label()
      Me.lblScaleErrorUnit9 = New RenmeNia.DtLabel()
      Me.lblMPEhighrange8 = New System.Windows.Forms.Label()
      Me.lblScaleErrorUnit8 = New RenmeNia.DtLabel()
      Me.lblMPEhighrange7 = New System.Windows.Forms.Label()
      Me.lblScaleErrorUnit7 = New RenmeNia.DtLabel()
      Me.lblMPEhighrange6 = New System.Windows.Forms.Label()
      Me.lblScaleErrorUnit6 = New RenmeNia.DtLabel()
      Me.lblMPEsep10 = New JalriZo.Label()
      Me.lblMPEsep7 = New JalriZo.Label()
      Me.lblMPEsep6 = New JalriZo.Label()
      Me.lblMPEsep9 = New JalriZo.Label()
      Me.lblMPEsep8 = New JalriZo.Label()
      Me.cboMPEResolution1 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution2 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution3 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution4 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution5 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution6 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution7 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution8 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution9 = New RenmeNia.DtComboBox()
      Me.cboMPEResolution10 = New RenmeNia.DtComboBox()
      Me.SuspendLayout()
      '
      'lblSWResetErrorMultiplier
      '
      Me.lblSWResetErrorMultiplier.AutoEllipsis = True
      Me.lblSWResetErrorMultiplier.BxParallelParentField = Me.txtSWResetErrorMultiplier
      Me.lblSWResetErrorMultiplier.BxPreviousField = Nothing
      Me.lblSWResetErrorMultiplier.Location = New System.Drawing.Point(8, 2955)
      Me.lblSWResetErrorMultiplier.Name = "lblSWResetErrorMultiplier"
      Me.lblSWResetErrorMultiplier.Size = New System.Drawing.Size(200, 21)
      Me.lblSWResetErrorMultiplier.TabIndex = 210
      Me.lblSWResetErrorMultiplier.Text = "Reset Error Multiplier"
      '
      'txtSWResetErrorMultiplier
      '
      Me.txtSWResetErrorMultiplier.BackColor = System.Drawing.SystemColors.Window
      Me.txtSWResetErrorMultiplier.BxDblClickNotepad = False
      Me.txtSWResetErrorMultiplier.BxFieldId = "SWRESETERRMULTIP"
      Me.txtSWResetErrorMultiplier.BxImportant = False
      Me.txtSWResetErrorMultiplier.BxLabelField = Me.lblSWResetErrorMultiplier
      Me.txtSWResetErrorMultiplier.BxParallelField = Nothing
      Me.txtSWResetErrorMultiplier.BxParallelParentField = Nothing
      Me.txtSWResetErrorMultiplier.BxPreviousField = Me.cboResetErrorDirection
      Me.txtSWResetErrorMultiplier.BxTableId = "CALPROCEDURE"
      Me.txtSWResetErrorMultiplier.BxUserHidable = True
      Me.txtSWResetErrorMultiplier.Enabled = False
      Me.txtSWResetErrorMultiplier.Location = New System.Drawing.Point(208, 2955)
      Me.txtSWResetErrorMultiplier.Name = "txtSWResetErrorMultiplier"
      Me.txtSWResetErrorMultiplier.ReadOnly = True
      Me.txtSWResetErrorMultiplier.Size = New System.Drawing.Size(120, 20)
      Me.txtSWResetErrorMultiplier.TabIndex = 211
      '
      'cboResetErrorDirection
      '
      Me.cboResetErrorDirection.BackColor = System.Drawing.SystemColors.Window
      Me.cboResetErrorDirection.BxEditable = False
      Me.cboResetErrorDirection.BxFieldId = "SWRESETERRDIRCODE"
      Me.cboResetErrorDirection.BxImportant = False
      Me.cboResetErrorDirection.BxItemAddNew = False
      Me.cboResetErrorDirection.BxItemInFilterMode = False
      Me.cboResetErrorDirection.BxItemNothing = False
      Me.cboResetErrorDirection.BxLabelField = Me.lblSWResetErrorDirection
      Me.cboResetErrorDirection.BxListSource = Nothing
      Me.cboResetErrorDirection.BxParallelField = Nothing
      Me.cboResetErrorDirection.BxParallelParentField = Nothing
      Me.cboResetErrorDirection.BxPreviousField = Me.cboSetErrorDirection
      Me.cboResetErrorDirection.BxTableId = "CALPROCEDURE"
      Me.cboResetErrorDirection.BxUserHidable = False
      Me.cboResetErrorDirection.DiscardUpdate = False
      Me.cboResetErrorDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboResetErrorDirection.Enabled = False
      Me.cboResetErrorDirection.Location = New System.Drawing.Point(208, 2930)
      Me.cboResetErrorDirection.MaximumSize = New System.Drawing.Size(290, 0)
      Me.cboResetErrorDirection.Name = "cboResetErrorDirection"
      Me.cboResetErrorDirection.Size = New System.Drawing.Size(120, 21)
      Me.cboResetErrorDirection.TabIndex = 209
      '
      'lblSWResetErrorDirection
      '
      Me.lblSWResetErrorDirection.AutoEllipsis = True
      Me.lblSWResetErrorDirection.BxParallelParentField = Me.cboResetErrorDirection
      Me.lblSWResetErrorDirection.BxPreviousField = Nothing
      Me.lblSWResetErrorDirection.Location = New System.Drawing.Point(8, 2930)
      Me.lblSWResetErrorDirection.Name = "lblSWResetErrorDirection"
      Me.lblSWResetErrorDirection.Size = New System.Drawing.Size(200, 21)
      Me.lblSWResetErrorDirection.TabIndex = 208
      Me.lblSWResetErrorDirection.Text = "Reset Error Direction"
      '
      'cboSetErrorDirection
      '
      Me.cboSetErrorDirection.BackColor = System.Drawing.SystemColors.Window
      Me.cboSetErrorDirection.BxEditable = False
      Me.cboSetErrorDirection.BxFieldId = "SWSETERRDIRCODE"
      Me.cboSetErrorDirection.BxImportant = False
      Me.cboSetErrorDirection.BxItemAddNew = False
      Me.cboSetErrorDirection.BxItemInFilterMode = False
      Me.cboSetErrorDirection.BxItemNothing = False
      Me.cboSetErrorDirection.BxLabelField = Me.lblSWSetErrorDirection
      Me.cboSetErrorDirection.BxListSource = Nothing
      Me.cboSetErrorDirection.BxParallelField = Nothing
      Me.cboSetErrorDirection.BxParallelParentField = Nothing
      Me.cboSetErrorDirection.BxPreviousField = Me.cboIntervalMode
      Me.cboSetErrorDirection.BxTableId = "CALPROCEDURE"
      Me.cboSetErrorDirection.BxUserHidable = False
      Me.cboSetErrorDirection.DiscardUpdate = False
      Me.cboSetErrorDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboSetErrorDirection.Enabled = False
      Me.cboSetErrorDirection.Location = New System.Drawing.Point(208, 2905)
      Me.cboSetErrorDirection.MaximumSize = New System.Drawing.Size(290, 0)
      Me.cboSetErrorDirection.Name = "cboSetErrorDirection"
      Me.cboSetErrorDirection.Size = New System.Drawing.Size(120, 21)
      Me.cboSetErrorDirection.TabIndex = 207
      '
      'lblSWSetErrorDirection
      '
      Me.lblSWSetErrorDirection.AutoEllipsis = True
      Me.lblSWSetErrorDirection.BxParallelParentField = Me.cboSetErrorDirection
      Me.lblSWSetErrorDirection.BxPreviousField = Nothing
      Me.lblSWSetErrorDirection.Location = New System.Drawing.Point(8, 2905)
      Me.lblSWSetErrorDirection.Name = "lblSWSetErrorDirection"
      Me.lblSWSetErrorDirection.Size = New System.Drawing.Size(200, 21)
      Me.lblSWSetErrorDirection.TabIndex = 206
      Me.lblSWSetErrorDirection.Text = "Set Error Direction"
      '
      'cboIntervalMode
      '
      Me.cboIntervalMode.BackColor = System.Drawing.SystemColors.Window
      Me.cboIntervalMode.BxEditable = False
      Me.cboIntervalMode.BxFieldId = "INTERVALMODECODE"
      Me.cboIntervalMode.BxImportant = False
      Me.cboIntervalMode.BxItemAddNew = False
      Me.cboIntervalMode.BxItemInFilterMode = False
      Me.cboIntervalMode.BxItemNothing = True
      Me.cboIntervalMode.BxLabelField = Me.lblIntervalMode
      Me.cboIntervalMode.BxListSource = Nothing
      Me.cboIntervalMode.BxParallelField = Nothing
      Me.cboIntervalMode.BxParallelParentField = Nothing
      Me.cboIntervalMode.BxPreviousField = Me.cboStartDateMode
      Me.cboIntervalMode.BxTableId = "CALPROCEDURE"
      Me.cboIntervalMode.BxUserHidable = False
      Me.cboIntervalMode.DiscardUpdate = False
      Me.cboIntervalMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboIntervalMode.Enabled = False
      Me.cboIntervalMode.Location = New System.Drawing.Point(208, 2880)
      Me.cboIntervalMode.MaximumSize = New System.Drawing.Size(360, 0)
      Me.cboIntervalMode.Name = "cboIntervalMode"
      Me.cboIntervalMode.Size = New System.Drawing.Size(360, 21)
      Me.cboIntervalMode.TabIndex = 205
      '
      'lblIntervalMode
      '
      Me.lblIntervalMode.AutoEllipsis = True
      Me.lblIntervalMode.BxParallelParentField = Me.cboIntervalMode
      Me.lblIntervalMode.BxPreviousField = Nothing
      Me.lblIntervalMode.Location = New System.Drawing.Point(8, 2880)
      Me.lblIntervalMode.Name = "lblIntervalMode"
      Me.lblIntervalMode.Size = New System.Drawing.Size(200, 21)
      Me.lblIntervalMode.TabIndex = 204
      Me.lblIntervalMode.Text = "Interval Mode"
      '
      'cboStartDateMode
      '
      Me.cboStartDateMode.BackColor = System.Drawing.SystemColors.Window
      Me.cboStartDateMode.BxEditable = False
      Me.cboStartDateMode.BxFieldId = "STARTDATEMODECODE"
      Me.cboStartDateMode.BxImportant = False
      Me.cboStartDateMode.BxItemAddNew = False
      Me.cboStartDateMode.BxItemInFilterMode = False
      Me.cboStartDateMode.BxItemNothing = True
      Me.cboStartDateMode.BxLabelField = Me.lblStartDateMode
      Me.cboStartDateMode.BxListSource = Nothing
      Me.cboStartDateMode.BxParallelField = Nothing
      Me.cboStartDateMode.BxParallelParentField = Nothing
      Me.cboStartDateMode.BxPreviousField = Me.cboDueDateMode
      Me.cboStartDateMode.BxTableId = "CALPROCEDURE"
      Me.cboStartDateMode.BxUserHidable = False
      Me.cboStartDateMode.DiscardUpdate = False
      Me.cboStartDateMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboStartDateMode.Enabled = False
      Me.cboStartDateMode.Location = New System.Drawing.Point(208, 2855)
      Me.cboStartDateMode.MaximumSize = New System.Drawing.Size(360, 0)
      Me.cboStartDateMode.Name = "cboStartDateMode"
      Me.cboStartDateMode.Size = New System.Drawing.Size(360, 21)
      Me.cboStartDateMode.TabIndex = 203
      '
      'lblStartDateMode
      '
      Me.lblStartDateMode.AutoEllipsis = True
      Me.lblStartDateMode.BxParallelParentField = Me.cboStartDateMode
      Me.lblStartDateMode.BxPreviousField = Nothing
      Me.lblStartDateMode.Location = New System.Drawing.Point(8, 2855)
      Me.lblStartDateMode.Name = "lblStartDateMode"
      Me.lblStartDateMode.Size = New System.Drawing.Size(200, 21)
      Me.lblStartDateMode.TabIndex = 202
      Me.lblStartDateMode.Text = "Due Date Calculation"
      '
      'cboDueDateMode
      '
      Me.cboDueDateMode.BackColor = System.Drawing.SystemColors.Window
      Me.cboDueDateMode.BxEditable = False
      Me.cboDueDateMode.BxFieldId = "DUEDATEMODECODE"
      Me.cboDueDateMode.BxImportant = False
      Me.cboDueDateMode.BxItemAddNew = False
      Me.cboDueDateMode.BxItemInFilterMode = False
      Me.cboDueDateMode.BxItemNothing = True
      Me.cboDueDateMode.BxLabelField = Me.lblDueDateMode
      Me.cboDueDateMode.BxListSource = Nothing
      Me.cboDueDateMode.BxParallelField = Nothing
      Me.cboDueDateMode.BxParallelParentField = Nothing
      Me.cboDueDateMode.BxPreviousField = Me.txtDriftmarg
      Me.cboDueDateMode.BxTableId = "CALPROCEDURE"
      Me.cboDueDateMode.BxUserHidable = False
      Me.cboDueDateMode.DiscardUpdate = False
      Me.cboDueDateMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboDueDateMode.Enabled = False
      Me.cboDueDateMode.Location = New System.Drawing.Point(208, 2830)
      Me.cboDueDateMode.MaximumSize = New System.Drawing.Size(360, 0)
      Me.cboDueDateMode.Name = "cboDueDateMode"
      Me.cboDueDateMode.Size = New System.Drawing.Size(360, 21)
      Me.cboDueDateMode.TabIndex = 201
      Me.cboDueDateMode.Visible = False
      '
      'lblDueDateMode
      '
      Me.lblDueDateMode.AutoEllipsis = True
      Me.lblDueDateMode.BxParallelParentField = Me.cboDueDateMode
      Me.lblDueDateMode.BxPreviousField = Nothing
      Me.lblDueDateMode.Location = New System.Drawing.Point(8, 2830)
      Me.lblDueDateMode.Name = "lblDueDateMode"
      Me.lblDueDateMode.Size = New System.Drawing.Size(200, 21)
      Me.lblDueDateMode.TabIndex = 200
      Me.lblDueDateMode.Text = "Due Date Mode"
      Me.lblDueDateMode.Visible = False
      '
      'txtDriftmarg
      '
      Me.txtDriftmarg.BackColor = System.Drawing.SystemColors.Window
      Me.txtDriftmarg.BxDblClickNotepad = False
      Me.txtDriftmarg.BxFieldId = "DRIFTMARG"
      Me.txtDriftmarg.BxImportant = False
      Me.txtDriftmarg.BxLabelField = Me.lblDriftmarg
      Me.txtDriftmarg.BxParallelField = Nothing
      Me.txtDriftmarg.BxParallelParentField = Nothing
      Me.txtDriftmarg.BxPreviousField = Me.txtAccuratio
      Me.txtDriftmarg.BxTableId = "CALPROCEDURE"
      Me.txtDriftmarg.BxUserHidable = True
      Me.txtDriftmarg.Enabled = False
      Me.txtDriftmarg.Location = New System.Drawing.Point(208, 2806)
      Me.txtDriftmarg.Name = "txtDriftmarg"
      Me.txtDriftmarg.ReadOnly = True
      Me.txtDriftmarg.Size = New System.Drawing.Size(120, 20)
      Me.txtDriftmarg.TabIndex = 199
      Me.txtDriftmarg.Visible = False
      '
      'lblDriftmarg
      '
      Me.lblDriftmarg.AutoEllipsis = True
      Me.lblDriftmarg.BxParallelParentField = Me.txtDriftmarg
      Me.lblDriftmarg.BxPreviousField = Nothing
      Me.lblDriftmarg.Location = New System.Drawing.Point(8, 2806)
      Me.lblDriftmarg.Name = "lblDriftmarg"
      Me.lblDriftmarg.Size = New System.Drawing.Size(200, 21)
      Me.lblDriftmarg.TabIndex = 198
      Me.lblDriftmarg.Text = "Drift Margin"
      Me.lblDriftmarg.Visible = False
      '
      'txtAccuratio
      '
      Me.txtAccuratio.BackColor = System.Drawing.SystemColors.Window
      Me.txtAccuratio.BxDblClickNotepad = False
      Me.txtAccuratio.BxFieldId = "ACCURATIO"
      Me.txtAccuratio.BxImportant = False
      Me.txtAccuratio.BxLabelField = Me.lblAccuration
      Me.txtAccuratio.BxParallelField = Nothing
      Me.txtAccuratio.BxParallelParentField = Nothing
      Me.txtAccuratio.BxPreviousField = Me.chkEnvironment
      Me.txtAccuratio.BxTableId = "CALPROCEDURE"
      Me.txtAccuratio.BxUserHidable = True
      Me.txtAccuratio.Enabled = False
      Me.txtAccuratio.Location = New System.Drawing.Point(208, 2782)
      Me.txtAccuratio.Name = "txtAccuratio"
      Me.txtAccuratio.ReadOnly = True
      Me.txtAccuratio.Size = New System.Drawing.Size(120, 20)
      Me.txtAccuratio.TabIndex = 197
      Me.txtAccuratio.Visible = False
      '
      'lblAccuration
      '
      Me.lblAccuration.AutoEllipsis = True
      Me.lblAccuration.BxParallelParentField = Me.txtAccuratio
      Me.lblAccuration.BxPreviousField = Nothing
      Me.lblAccuration.Location = New System.Drawing.Point(8, 2782)
      Me.lblAccuration.Name = "lblAccuration"
      Me.lblAccuration.Size = New System.Drawing.Size(200, 21)
      Me.lblAccuration.TabIndex = 196
      Me.lblAccuration.Text = "Accuratio"
      Me.lblAccuration.Visible = False
      '
      'chkEnvironment
      '
      Me.chkEnvironment.BxFieldId = "ENVIRONMENT"
      Me.chkEnvironment.BxImportant = False
      Me.chkEnvironment.BxLabelField = Me.lblEnvironment
      Me.chkEnvironment.BxParallelField = Nothing
      Me.chkEnvironment.BxParallelParentField = Nothing
      Me.chkEnvironment.BxPreviousField = Me.chkQuality
      Me.chkEnvironment.BxTableId = "CALPROCEDURE"
      Me.chkEnvironment.BxUserHidable = True
      Me.chkEnvironment.Enabled = False
      Me.chkEnvironment.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.chkEnvironment.Location = New System.Drawing.Point(208, 2757)
      Me.chkEnvironment.Name = "chkEnvironment"
      Me.chkEnvironment.Size = New System.Drawing.Size(24, 21)
      Me.chkEnvironment.TabIndex = 195
      '
      'lblEnvironment
      '
      Me.lblEnvironment.AutoEllipsis = True
      Me.lblEnvironment.BxParallelParentField = Me.chkEnvironment
      Me.lblEnvironment.BxPreviousField = Nothing
      Me.lblEnvironment.Location = New System.Drawing.Point(8, 2757)
      Me.lblEnvironment.Name = "lblEnvironment"
      Me.lblEnvironment.Size = New System.Drawing.Size(200, 21)
      Me.lblEnvironment.TabIndex = 194
      Me.lblEnvironment.Text = "Environment"
      '
      'chkQuality
      '
      Me.chkQuality.BxFieldId = "QUALITY"
      Me.chkQuality.BxImportant = False
      Me.chkQuality.BxLabelField = Me.lblQuality
      Me.chkQuality.BxParallelField = Nothing
      Me.chkQuality.BxParallelParentField = Nothing
      Me.chkQuality.BxPreviousField = Me.chkFieldCal
      Me.chkQuality.BxTableId = "CALPROCEDURE"
      Me.chkQuality.BxUserHidable = True
      Me.chkQuality.Enabled = False
      Me.chkQuality.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.chkQuality.Location = New System.Drawing.Point(208, 2732)
      Me.chkQuality.Name = "chkQuality"
      Me.chkQuality.Size = New System.Drawing.Size(24, 21)
      Me.chkQuality.TabIndex = 193
      '
      'lblQuality
      '
      Me.lblQuality.AutoEllipsis = True
      Me.lblQuality.BxParallelParentField = Me.chkQuality
      Me.lblQuality.BxPreviousField = Nothing
      Me.lblQuality.Location = New System.Drawing.Point(8, 2732)
      Me.lblQuality.Name = "lblQuality"
      Me.lblQuality.Size = New System.Drawing.Size(200, 21)
      Me.lblQuality.TabIndex = 192
      Me.lblQuality.Text = "Quality"
      '
      'chkFieldCal
      '
      Me.chkFieldCal.BxFieldId = "FIELDCAL"
      Me.chkFieldCal.BxImportant = False
      Me.chkFieldCal.BxLabelField = Me.lblFieldCal
      Me.chkFieldCal.BxParallelField = Nothing
      Me.chkFieldCal.BxParallelParentField = Nothing
      Me.chkFieldCal.BxPreviousField = Me.txtClassification
      Me.chkFieldCal.BxTableId = "CALPROCEDURE"
      Me.chkFieldCal.BxUserHidable = True
      Me.chkFieldCal.Enabled = False
      Me.chkFieldCal.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.chkFieldCal.Location = New System.Drawing.Point(208, 2707)
      Me.chkFieldCal.Name = "chkFieldCal"
      Me.chkFieldCal.Size = New System.Drawing.Size(24, 21)
      Me.chkFieldCal.TabIndex = 191
      '
      'lblFieldCal
      '
      Me.lblFieldCal.AutoEllipsis = True
      Me.lblFieldCal.BxParallelParentField = Me.chkFieldCal
      Me.lblFieldCal.BxPreviousField = Nothing
      Me.lblFieldCal.Location = New System.Drawing.Point(8, 2707)
      Me.lblFieldCal.Name = "lblFieldCal"
      Me.lblFieldCal.Size = New System.Drawing.Size(200, 21)
      Me.lblFieldCal.TabIndex = 190
      Me.lblFieldCal.Text = "Field Calibration"
      '
      'txtClassification
      '
      Me.txtClassification.BackColor = System.Drawing.SystemColors.Window
      Me.txtClassification.BxDblClickNotepad = False
      Me.txtClassification.BxFieldId = "CLASSIFICATION"
      Me.txtClassification.BxImportant = False
      Me.txtClassification.BxLabelField = Me.lblClassification
      Me.txtClassification.BxParallelField = Nothing
      Me.txtClassification.BxParallelParentField = Nothing
      Me.txtClassification.BxPreviousField = Me.txtCalStrategy
      Me.txtClassification.BxTableId = "CALPROCEDURE"
      Me.txtClassification.BxUserHidable = True
      Me.txtClassification.Enabled = False
      Me.txtClassification.Location = New System.Drawing.Point(208, 2683)
      Me.txtClassification.MaxLength = 10
      Me.txtClassification.Name = "txtClassification"
      Me.txtClassification.ReadOnly = True
      Me.txtClassification.Size = New System.Drawing.Size(120, 20)
      Me.txtClassification.TabIndex = 189
      '
      'lblClassification
      '
      Me.lblClassification.AutoEllipsis = True
      Me.lblClassification.BxParallelParentField = Me.txtClassification
      Me.lblClassification.BxPreviousField = Nothing
      Me.lblClassification.Location = New System.Drawing.Point(8, 2683)
      Me.lblClassification.Name = "lblClassification"
      Me.lblClassification.Size = New System.Drawing.Size(200, 21)
      Me.lblClassification.TabIndex = 188
      Me.lblClassification.Text = "Classification"
      '
      'txtCalStrategy
      '
      Me.txtCalStrategy.BackColor = System.Drawing.SystemColors.Window
      Me.txtCalStrategy.BxDblClickNotepad = False
      Me.txtCalStrategy.BxFieldId = "CALIBRATIONSTRATEGY"
      Me.txtCalStrategy.BxImportant = False
      Me.txtCalStrategy.BxLabelField = Me.lblCalStrategy
      Me.txtCalStrategy.BxParallelField = Nothing
      Me.txtCalStrategy.BxParallelParentField = Nothing
      Me.txtCalStrategy.BxPreviousField = Me.chkDefaultCalibrationValues
      Me.txtCalStrategy.BxTableId = "CALPROCEDURE"
      Me.txtCalStrategy.BxUserHidable = True
      Me.txtCalStrategy.Enabled = False
      Me.txtCalStrategy.Location = New System.Drawing.Point(208, 2659)
      Me.txtCalStrategy.MaximumSize = New System.Drawing.Size(460, 0)
      Me.txtCalStrategy.MaxLength = 254
      Me.txtCalStrategy.Name = "txtCalStrategy"
      Me.txtCalStrategy.ReadOnly = True
      Me.txtCalStrategy.Size = New System.Drawing.Size(460, 20)
      Me.txtCalStrategy.TabIndex = 187
      '
      'lblCalStrategy
      '
      Me.lblCalStrategy.AutoEllipsis = True
      Me.lblCalStrategy.BxParallelParentField = Me.txtCalStrategy
      Me.lblCalStrategy.BxPreviousField = Nothing
      Me.lblCalStrategy.Location = New System.Drawing.Point(8, 2659)
      Me.lblCalStrategy.Name = "lblCalStrategy"
      Me.lblCalStrategy.Size = New System.Drawing.Size(200, 21)
      Me.lblCalStrategy.TabIndex = 186
      Me.lblCalStrategy.Text = "Calibration Strategy"
      '
      'chkDefaultCalibrationValues
      '
      Me.chkDefaultCalibrationValues.BxFieldId = "USEPREVIOUSCALIBRATIONPOINTS"
      Me.chkDefaultCalibrationValues.BxImportant = False
      Me.chkDefaultCalibrationValues.BxLabelField = Me.lblDefaultCalibrationValues
      Me.chkDefaultCalibrationValues.BxParallelField = Nothing
      Me.chkDefaultCalibrationValues.BxParallelParentField = Nothing
      Me.chkDefaultCalibrationValues.BxPreviousField = Me.txtAsLeftCnt
      Me.chkDefaultCalibrationValues.BxTableId = "CALPROCEDURE"
      Me.chkDefaultCalibrationValues.BxUserHidable = True
      Me.chkDefaultCalibrationValues.Enabled = False
      Me.chkDefaultCalibrationValues.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.chkDefaultCalibrationValues.Location = New System.Drawing.Point(315, 2634)
      Me.chkDefaultCalibrationValues.Name = "chkDefaultCalibrationValues"
      Me.chkDefaultCalibrationValues.Size = New System.Drawing.Size(24, 21)
      Me.chkDefaultCalibrationValues.TabIndex = 185
      '
      'lblDefaultCalibrationValues
      '
      Me.lblDefaultCalibrationValues.AutoEllipsis = True
      Me.lblDefaultCalibrationValues.BxParallelParentField = Me.chkDefaultCalibrationValues
      Me.lblDefaultCalibrationValues.BxPreviousField = Nothing
      Me.lblDefaultCalibrationValues.Location = New System.Drawing.Point(8, 2634)
      Me.lblDefaultCalibrationValues.Name = "lblDefaultCalibrationValues"
      Me.lblDefaultCalibrationValues.Size = New System.Drawing.Size(290, 21)
      Me.lblDefaultCalibrationValues.TabIndex = 184
      Me.lblDefaultCalibrationValues.Text = "Pre-enter previous values to Manual Entry"
      '
      'txtAsLeftCnt
      '
      Me.txtAsLeftCnt.BackColor = System.Drawing.SystemColors.Window
      Me.txtAsLeftCnt.BxDblClickNotepad = False
      Me.txtAsLeftCnt.BxFieldId = "ASLEFTCNT"
      Me.txtAsLeftCnt.BxImportant = False
      Me.txtAsLeftCnt.BxLabelField = Me.lblAsLeftCalCount
      Me.txtAsLeftCnt.BxParallelField = Nothing
      Me.txtAsLeftCnt.BxParallelParentField = Nothing
      Me.txtAsLeftCnt.BxPreviousField = Me.txtAsFoundCnt
      Me.txtAsLeftCnt.BxTableId = "CALPROCEDURE"
      Me.txtAsLeftCnt.BxUserHidable = True
      Me.txtAsLeftCnt.Enabled = False
      Me.txtAsLeftCnt.Location = New System.Drawing.Point(208, 2610)
      Me.txtAsLeftCnt.Name = "txtAsLeftCnt"
      Me.txtAsLeftCnt.ReadOnly = True
      Me.txtAsLeftCnt.Size = New System.Drawing.Size(120, 20)
      Me.txtAsLeftCnt.TabIndex = 183
      '
      'lblAsLeftCalCount
      '
      Me.lblAsLeftCalCount.AutoEllipsis = True
      Me.lblAsLeftCalCount.BxParallelParentField = Me.txtAsLeftCnt
      Me.lblAsLeftCalCount.BxPreviousField = Nothing
      Me.lblAsLeftCalCount.Location = New System.Drawing.Point(8, 2610)
      Me.lblAsLeftCalCount.Name = "lblAsLeftCalCount"
      Me.lblAsLeftCalCount.Size = New System.Drawing.Size(200, 21)
      Me.lblAsLeftCalCount.TabIndex = 182
      Me.lblAsLeftCalCount.Text = "As Left Count"
      '
      'txtAsFoundCnt
      '
      Me.txtAsFoundCnt.BackColor = System.Drawing.SystemColors.Window
      Me.txtAsFoundCnt.BxDblClickNotepad = False
      Me.txtAsFoundCnt.BxFieldId = "ASFOUNDCNT"
      Me.txtAsFoundCnt.BxImportant = False
      Me.txtAsFoundCnt.BxLabelField = Me.lblAsFoundCalCount
      Me.txtAsFoundCnt.BxParallelField = Nothing
      Me.txtAsFoundCnt.BxParallelParentField = Nothing
      Me.txtAsFoundCnt.BxPreviousField = Me.txtSWFinalRampDelay
      Me.txtAsFoundCnt.BxTableId = "CALPROCEDURE"
      Me.txtAsFoundCnt.BxUserHidable = True
      Me.txtAsFoundCnt.Enabled = False
      Me.txtAsFoundCnt.Location = New System.Drawing.Point(208, 2586)
      Me.txtAsFoundCnt.Name = "txtAsFoundCnt"
      Me.txtAsFoundCnt.ReadOnly = True
      Me.txtAsFoundCnt.Size = New System.Drawing.Size(120, 20)
      Me.txtAsFoundCnt.TabIndex = 181
      '
      'lblAsFoundCalCount
      '
      Me.lblAsFoundCalCount.AutoEllipsis = True
      Me.lblAsFoundCalCount.BxParallelParentField = Me.txtAsFoundCnt
      Me.lblAsFoundCalCount.BxPreviousField = Nothing
      Me.lblAsFoundCalCount.Location = New System.Drawing.Point(8, 2586)
      Me.lblAsFoundCalCount.Name = "lblAsFoundCalCount"
      Me.lblAsFoundCalCount.Size = New System.Drawing.Size(200, 21)
      Me.lblAsFoundCalCount.TabIndex = 180
      Me.lblAsFoundCalCount.Text = "As Found Count"
      '
      'txtSWFinalRampDelay
      '
      Me.txtSWFinalRampDelay.BackColor = System.Drawing.SystemColors.Window
      Me.txtSWFinalRampDelay.BxDblClickNotepad = False
      Me.txtSWFinalRampDelay.BxFieldId = "SWFINALRAMPDELAY"
      Me.txtSWFinalRampDelay.BxImportant = False
      Me.txtSWFinalRampDelay.BxLabelField = Me.lblSWFinalRampDelay
      Me.txtSWFinalRampDelay.BxParallelField = Me.cboSWFinalRampDelay
      Me.txtSWFinalRampDelay.BxParallelParentField = Nothing
      Me.txtSWFinalRampDelay.BxPreviousField = Me.txtSWTravelTime
      Me.txtSWFinalRampDelay.BxTableId = "CALPROCEDURE"
      Me.txtSWFinalRampDelay.BxUserHidable = True
      Me.txtSWFinalRampDelay.Enabled = False
      Me.txtSWFinalRampDelay.Location = New System.Drawing.Point(208, 2562)
      Me.txtSWFinalRampDelay.Name = "txtSWFinalRampDelay"
      Me.txtSWFinalRampDelay.ReadOnly = True
      Me.txtSWFinalRampDelay.Size = New System.Drawing.Size(120, 20)
      Me.txtSWFinalRampDelay.TabIndex = 178
      '
      'lblSWFinalRampDelay
      '
      Me.lblSWFinalRampDelay.AutoEllipsis = True
      Me.lblSWFinalRampDelay.BxParallelParentField = Me.txtSWFinalRampDelay
      Me.lblSWFinalRampDelay.BxPreviousField = Nothing
      Me.lblSWFinalRampDelay.Location = New System.Drawing.Point(8, 2562)
      Me.lblSWFinalRampDelay.Name = "lblSWFinalRampDelay"
      Me.lblSWFinalRampDelay.Size = New System.Drawing.Size(200, 21)
      Me.lblSWFinalRampDelay.TabIndex = 177
      Me.lblSWFinalRampDelay.Text = "Final Ramp Delay"
      '
      InitializeComponentPart2()
      InitializeComponentPart3()
      InitializeComponentPart4()
      InitializeComponentPart5()
      InitializeComponentPart6()
      InitializeComponentPart7()
    End Sub
  End Class
End Namespace
