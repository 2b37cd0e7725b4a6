Namespace DataForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptCalibration
    Inherits RenmeNia.DtViewBase

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Friend WithEvents lblReferenceRequired As JalriZo.Label
    Friend WithEvents chkReferenceRequired As RenmeNia.DtCheckBox
    Friend WithEvents lblAutoScale As JalriZo.Label
    Friend WithEvents chkAutoScale As RenmeNia.DtCheckBox
    Friend WithEvents lblShowExpandedUncertainty As JalriZo.Label
    Friend WithEvents lblShowAverageResults As JalriZo.Label
    Friend WithEvents chkShowExpandedUncertainty As RenmeNia.DtCheckBox
    Friend WithEvents chkShowAverageResults As RenmeNia.DtCheckBox
    Friend WithEvents lblCalibrationDayInterval As JalriZo.Label
    Friend WithEvents lblAllowSaveAsBoth As JalriZo.Label
    Friend WithEvents chkAllowSaveAsBoth As RenmeNia.DtCheckBox
    Friend WithEvents chkIncludePlantPath As RenmeNia.DtCheckBox
    Friend WithEvents lblIncludePlantPath As JalriZo.Label
    Friend WithEvents chkAllowReceiveOnlyResults As RenmeNia.DtCheckBox
    Friend WithEvents lblAllowReceiveOnlyResults As JalriZo.Label
    Friend WithEvents lblUpdCalibratorFromPDA As JalriZo.Label
    Friend WithEvents chkUpdCalibratorFromPDA As RenmeNia.DtCheckBox
    Friend WithEvents lblDefaultOuputInManualEntry As JalriZo.Label
    Friend WithEvents chkDefaultOuputInManualEntry As RenmeNia.DtCheckBox
    Friend WithEvents txtUncertaintyDecimals As RenmeNia.DtTextBox
    Friend WithEvents lblUncertaintyDecimals As JalriZo.Label
    Friend WithEvents lblFormatAccordingTodValue As JalriZo.Label
    Friend WithEvents chkFormatAccordingTodValue As RenmeNia.DtCheckBox
    Friend WithEvents lblErrorGraphScaling As JalriZo.Label
    Friend WithEvents cboErrorGraphScaling As RenmeNia.DtComboBox
    Friend WithEvents lblResults As JalriZo.Label
    Friend WithEvents lblManualEntry As JalriZo.Label
    Friend WithEvents lblCommunication As JalriZo.Label
    Friend WithEvents cboIdLenghtHandling As RenmeNia.DtComboBox
    Friend WithEvents lblIdLenghtHandling As JalriZo.Label
    Friend WithEvents chkSwapPosAndFunc As RenmeNia.DtCheckBox
    Friend WithEvents lblSwapPosAndFunc As JalriZo.Label
    Friend WithEvents cboCalibratorSortOrder As RenmeNia.DtComboBox
    Friend WithEvents lblCalibratorSortOrder As JalriZo.Label
    Friend WithEvents lblCalibratorOverdue As JalriZo.Label
    Friend WithEvents chkCalibratorOverdue As RenmeNia.DtCheckBox
    Friend WithEvents chkDbNameFirstLevelInPlantPath As RenmeNia.DtCheckBox
    Friend WithEvents lblDbNameFirstLevelInPlantPath As JalriZo.Label
    Friend WithEvents lblRequirePointNote As JalriZo.Label
    Friend WithEvents chkRequirePointNote As RenmeNia.DtCheckBox
    Friend WithEvents chkDenyPointSkip As RenmeNia.DtCheckBox
    Friend WithEvents lblDenyPointSkip As JalriZo.Label
    Friend WithEvents chkChronologicalValidation As RenmeNia.DtCheckBox
    Friend WithEvents lblChronologicalValidation As JalriZo.Label
    Friend WithEvents txtCalibrationDayInterval As RenmeNia.DtTextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblReferenceRequired = New JalriZo.Label()
        Me.chkReferenceRequired = New RenmeNia.DtCheckBox()
        Me.lblManualEntry = New JalriZo.Label()
        Me.lblAutoScale = New JalriZo.Label()
        Me.chkAutoScale = New RenmeNia.DtCheckBox()
        Me.txtUncertaintyDecimals = New RenmeNia.DtTextBox()
        Me.lblUncertaintyDecimals = New JalriZo.Label()
        Me.chkShowExpandedUncertainty = New RenmeNia.DtCheckBox()
        Me.lblShowExpandedUncertainty = New JalriZo.Label()
        Me.chkShowAverageResults = New RenmeNia.DtCheckBox()
        Me.lblShowAverageResults = New JalriZo.Label()
        Me.lblResults = New JalriZo.Label()
        Me.txtCalibrationDayInterval = New RenmeNia.DtTextBox()
        Me.lblCalibrationDayInterval = New JalriZo.Label()
        Me.chkDbNameFirstLevelInPlantPath = New RenmeNia.DtCheckBox()
        Me.lblDbNameFirstLevelInPlantPath = New JalriZo.Label()
        Me.chkIncludePlantPath = New RenmeNia.DtCheckBox()
        Me.lblIncludePlantPath = New JalriZo.Label()
        Me.chkUpdCalibratorFromPDA = New RenmeNia.DtCheckBox()
        Me.lblUpdCalibratorFromPDA = New JalriZo.Label()
        Me.chkAllowReceiveOnlyResults = New RenmeNia.DtCheckBox()
        Me.lblAllowReceiveOnlyResults = New JalriZo.Label()
        Me.lblCommunication = New JalriZo.Label()
        Me.chkAllowSaveAsBoth = New RenmeNia.DtCheckBox()
        Me.lblAllowSaveAsBoth = New JalriZo.Label()
        Me.lblDefaultOuputInManualEntry = New JalriZo.Label()
        Me.chkDefaultOuputInManualEntry = New RenmeNia.DtCheckBox()
        Me.lblFormatAccordingTodValue = New JalriZo.Label()
        Me.chkFormatAccordingTodValue = New RenmeNia.DtCheckBox()
        Me.lblErrorGraphScaling = New JalriZo.Label()
        Me.cboErrorGraphScaling = New RenmeNia.DtComboBox()
        Me.cboIdLenghtHandling = New RenmeNia.DtComboBox()
        Me.lblIdLenghtHandling = New JalriZo.Label()
        Me.chkSwapPosAndFunc = New RenmeNia.DtCheckBox()
        Me.lblSwapPosAndFunc = New JalriZo.Label()
        Me.cboCalibratorSortOrder = New RenmeNia.DtComboBox()
        Me.lblCalibratorSortOrder = New JalriZo.Label()
        Me.chkChronologicalValidation = New RenmeNia.DtCheckBox()
        Me.lblChronologicalValidation = New JalriZo.Label()
        Me.lblCalibratorOverdue = New JalriZo.Label()
        Me.chkCalibratorOverdue = New RenmeNia.DtCheckBox()
        Me.lblRequirePointNote = New JalriZo.Label()
        Me.chkRequirePointNote = New RenmeNia.DtCheckBox()
        Me.chkDenyPointSkip = New RenmeNia.DtCheckBox()
        Me.lblDenyPointSkip = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'lblReferenceRequired
        '
        Me.lblReferenceRequired.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReferenceRequired.AutoEllipsis = True
        Me.lblReferenceRequired.BxParallelParentField = Me.chkReferenceRequired
        Me.lblReferenceRequired.BxPreviousField = Nothing
        Me.lblReferenceRequired.Location = New System.Drawing.Point(24, 164)
        Me.lblReferenceRequired.Name = "lblReferenceRequired"
        Me.lblReferenceRequired.Size = New System.Drawing.Size(484, 16)
        Me.lblReferenceRequired.TabIndex = 13
        Me.lblReferenceRequired.Text = "Calibrator reference required when saving calibration"
        '
        'chkReferenceRequired
        '
        Me.chkReferenceRequired.BxFieldId = Nothing
        Me.chkReferenceRequired.BxImportant = False
        Me.chkReferenceRequired.BxLabelField = Me.lblReferenceRequired
        Me.chkReferenceRequired.BxParallelField = Nothing
        Me.chkReferenceRequired.BxParallelParentField = Nothing
        Me.chkReferenceRequired.BxPreviousField = Me.lblManualEntry
        Me.chkReferenceRequired.BxTableId = Nothing
        Me.chkReferenceRequired.BxUserHidable = False
        Me.chkReferenceRequired.Enabled = False
        Me.chkReferenceRequired.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkReferenceRequired.Location = New System.Drawing.Point(10, 164)
        Me.chkReferenceRequired.Name = "chkReferenceRequired"
        Me.chkReferenceRequired.Size = New System.Drawing.Size(16, 16)
        Me.chkReferenceRequired.TabIndex = 12
        '
        'lblManualEntry
        '
        Me.lblManualEntry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblManualEntry.AutoEllipsis = True
        Me.lblManualEntry.BxParallelParentField = Nothing
        Me.lblManualEntry.BxPreviousField = Nothing
        Me.lblManualEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblManualEntry.Location = New System.Drawing.Point(10, 144)
        Me.lblManualEntry.Name = "lblManualEntry"
        Me.lblManualEntry.Size = New System.Drawing.Size(498, 16)
        Me.lblManualEntry.TabIndex = 11
        Me.lblManualEntry.Text = "MANUAL ENTRY"
        '
        'lblAutoScale
        '
        Me.lblAutoScale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAutoScale.AutoEllipsis = True
        Me.lblAutoScale.BxParallelParentField = Me.chkAutoScale
        Me.lblAutoScale.BxPreviousField = Nothing
        Me.lblAutoScale.Location = New System.Drawing.Point(24, 89)
        Me.lblAutoScale.Name = "lblAutoScale"
        Me.lblAutoScale.Size = New System.Drawing.Size(484, 16)
        Me.lblAutoScale.TabIndex = 8
        Me.lblAutoScale.Text = "Autoscale graph according to calibration results"
        '
        'chkAutoScale
        '
        Me.chkAutoScale.BxFieldId = Nothing
        Me.chkAutoScale.BxImportant = False
        Me.chkAutoScale.BxLabelField = Me.lblAutoScale
        Me.chkAutoScale.BxParallelField = Nothing
        Me.chkAutoScale.BxParallelParentField = Nothing
        Me.chkAutoScale.BxPreviousField = Me.txtUncertaintyDecimals
        Me.chkAutoScale.BxTableId = Nothing
        Me.chkAutoScale.BxUserHidable = False
        Me.chkAutoScale.Enabled = False
        Me.chkAutoScale.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutoScale.Location = New System.Drawing.Point(10, 89)
        Me.chkAutoScale.Name = "chkAutoScale"
        Me.chkAutoScale.Size = New System.Drawing.Size(16, 16)
        Me.chkAutoScale.TabIndex = 7
        '
        'txtUncertaintyDecimals
        '
        Me.txtUncertaintyDecimals.BackColor = System.Drawing.SystemColors.Window
        Me.txtUncertaintyDecimals.BxDblClickNotepad = False
        Me.txtUncertaintyDecimals.BxFieldId = Nothing
        Me.txtUncertaintyDecimals.BxImportant = False
        Me.txtUncertaintyDecimals.BxLabelField = Me.lblUncertaintyDecimals
        Me.txtUncertaintyDecimals.BxParallelField = Nothing
        Me.txtUncertaintyDecimals.BxParallelParentField = Nothing
        Me.txtUncertaintyDecimals.BxPreviousField = Me.chkShowExpandedUncertainty
        Me.txtUncertaintyDecimals.BxTableId = Nothing
        Me.txtUncertaintyDecimals.BxUserHidable = False
        Me.txtUncertaintyDecimals.Location = New System.Drawing.Point(10, 65)
        Me.txtUncertaintyDecimals.Name = "txtUncertaintyDecimals"
        Me.txtUncertaintyDecimals.ReadOnly = True
        Me.txtUncertaintyDecimals.Size = New System.Drawing.Size(32, 20)
        Me.txtUncertaintyDecimals.TabIndex = 5
        '
        'lblUncertaintyDecimals
        '
        Me.lblUncertaintyDecimals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUncertaintyDecimals.AutoEllipsis = True
        Me.lblUncertaintyDecimals.BxParallelParentField = Me.txtUncertaintyDecimals
        Me.lblUncertaintyDecimals.BxPreviousField = Nothing
        Me.lblUncertaintyDecimals.Location = New System.Drawing.Point(48, 65)
        Me.lblUncertaintyDecimals.Name = "lblUncertaintyDecimals"
        Me.lblUncertaintyDecimals.Size = New System.Drawing.Size(460, 16)
        Me.lblUncertaintyDecimals.TabIndex = 6
        Me.lblUncertaintyDecimals.Text = "Additional Uncertainty Decimals"
        '
        'chkShowExpandedUncertainty
        '
        Me.chkShowExpandedUncertainty.BxFieldId = Nothing
        Me.chkShowExpandedUncertainty.BxImportant = False
        Me.chkShowExpandedUncertainty.BxLabelField = Me.lblShowExpandedUncertainty
        Me.chkShowExpandedUncertainty.BxParallelField = Nothing
        Me.chkShowExpandedUncertainty.BxParallelParentField = Nothing
        Me.chkShowExpandedUncertainty.BxPreviousField = Me.chkShowAverageResults
        Me.chkShowExpandedUncertainty.BxTableId = Nothing
        Me.chkShowExpandedUncertainty.BxUserHidable = False
        Me.chkShowExpandedUncertainty.Enabled = False
        Me.chkShowExpandedUncertainty.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowExpandedUncertainty.Location = New System.Drawing.Point(10, 45)
        Me.chkShowExpandedUncertainty.Name = "chkShowExpandedUncertainty"
        Me.chkShowExpandedUncertainty.Size = New System.Drawing.Size(16, 16)
        Me.chkShowExpandedUncertainty.TabIndex = 3
        '
        'lblShowExpandedUncertainty
        '
        Me.lblShowExpandedUncertainty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblShowExpandedUncertainty.AutoEllipsis = True
        Me.lblShowExpandedUncertainty.BxParallelParentField = Me.chkShowExpandedUncertainty
        Me.lblShowExpandedUncertainty.BxPreviousField = Nothing
        Me.lblShowExpandedUncertainty.Location = New System.Drawing.Point(24, 45)
        Me.lblShowExpandedUncertainty.Name = "lblShowExpandedUncertainty"
        Me.lblShowExpandedUncertainty.Size = New System.Drawing.Size(484, 16)
        Me.lblShowExpandedUncertainty.TabIndex = 4
        Me.lblShowExpandedUncertainty.Text = "Show Expanded Uncertainty"
        '
        'chkShowAverageResults
        '
        Me.chkShowAverageResults.BxFieldId = Nothing
        Me.chkShowAverageResults.BxImportant = False
        Me.chkShowAverageResults.BxLabelField = Me.lblShowAverageResults
        Me.chkShowAverageResults.BxParallelField = Nothing
        Me.chkShowAverageResults.BxParallelParentField = Nothing
        Me.chkShowAverageResults.BxPreviousField = Me.lblResults
        Me.chkShowAverageResults.BxTableId = Nothing
        Me.chkShowAverageResults.BxUserHidable = False
        Me.chkShowAverageResults.Enabled = False
        Me.chkShowAverageResults.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowAverageResults.Location = New System.Drawing.Point(10, 25)
        Me.chkShowAverageResults.Name = "chkShowAverageResults"
        Me.chkShowAverageResults.Size = New System.Drawing.Size(16, 16)
        Me.chkShowAverageResults.TabIndex = 1
        '
        'lblShowAverageResults
        '
        Me.lblShowAverageResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblShowAverageResults.AutoEllipsis = True
        Me.lblShowAverageResults.BxParallelParentField = Me.chkShowAverageResults
        Me.lblShowAverageResults.BxPreviousField = Nothing
        Me.lblShowAverageResults.Location = New System.Drawing.Point(24, 25)
        Me.lblShowAverageResults.Name = "lblShowAverageResults"
        Me.lblShowAverageResults.Size = New System.Drawing.Size(484, 16)
        Me.lblShowAverageResults.TabIndex = 2
        Me.lblShowAverageResults.Text = "Show Average Results"
        '
        'lblResults
        '
        Me.lblResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblResults.AutoEllipsis = True
        Me.lblResults.BxParallelParentField = Nothing
        Me.lblResults.BxPreviousField = Nothing
        Me.lblResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResults.Location = New System.Drawing.Point(10, 5)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(498, 16)
        Me.lblResults.TabIndex = 0
        Me.lblResults.Text = "RESULTS"
        '
        'txtCalibrationDayInterval
        '
        Me.txtCalibrationDayInterval.BackColor = System.Drawing.SystemColors.Window
        Me.txtCalibrationDayInterval.BxDblClickNotepad = False
        Me.txtCalibrationDayInterval.BxFieldId = Nothing
        Me.txtCalibrationDayInterval.BxImportant = False
        Me.txtCalibrationDayInterval.BxLabelField = Me.lblCalibrationDayInterval
        Me.txtCalibrationDayInterval.BxParallelField = Nothing
        Me.txtCalibrationDayInterval.BxParallelParentField = Nothing
        Me.txtCalibrationDayInterval.BxPreviousField = Me.chkDbNameFirstLevelInPlantPath
        Me.txtCalibrationDayInterval.BxTableId = Nothing
        Me.txtCalibrationDayInterval.BxUserHidable = False
        Me.txtCalibrationDayInterval.Location = New System.Drawing.Point(10, 399)
        Me.txtCalibrationDayInterval.Name = "txtCalibrationDayInterval"
        Me.txtCalibrationDayInterval.ReadOnly = True
        Me.txtCalibrationDayInterval.Size = New System.Drawing.Size(32, 20)
        Me.txtCalibrationDayInterval.TabIndex = 33
        '
        'lblCalibrationDayInterval
        '
        Me.lblCalibrationDayInterval.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCalibrationDayInterval.AutoEllipsis = True
        Me.lblCalibrationDayInterval.BxParallelParentField = Me.txtCalibrationDayInterval
        Me.lblCalibrationDayInterval.BxPreviousField = Nothing
        Me.lblCalibrationDayInterval.Location = New System.Drawing.Point(48, 399)
        Me.lblCalibrationDayInterval.Name = "lblCalibrationDayInterval"
        Me.lblCalibrationDayInterval.Size = New System.Drawing.Size(460, 16)
        Me.lblCalibrationDayInterval.TabIndex = 34
        Me.lblCalibrationDayInterval.Text = "Calibration interval to be received as one event (days)"
        '
        'chkDbNameFirstLevelInPlantPath
        '
        Me.chkDbNameFirstLevelInPlantPath.BxFieldId = Nothing
        Me.chkDbNameFirstLevelInPlantPath.BxImportant = False
        Me.chkDbNameFirstLevelInPlantPath.BxLabelField = Me.lblDbNameFirstLevelInPlantPath
        Me.chkDbNameFirstLevelInPlantPath.BxParallelField = Nothing
        Me.chkDbNameFirstLevelInPlantPath.BxParallelParentField = Nothing
        Me.chkDbNameFirstLevelInPlantPath.BxPreviousField = Me.chkIncludePlantPath
        Me.chkDbNameFirstLevelInPlantPath.BxTableId = Nothing
        Me.chkDbNameFirstLevelInPlantPath.BxUserHidable = False
        Me.chkDbNameFirstLevelInPlantPath.Enabled = False
        Me.chkDbNameFirstLevelInPlantPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDbNameFirstLevelInPlantPath.Location = New System.Drawing.Point(10, 379)
        Me.chkDbNameFirstLevelInPlantPath.Name = "chkDbNameFirstLevelInPlantPath"
        Me.chkDbNameFirstLevelInPlantPath.Size = New System.Drawing.Size(16, 16)
        Me.chkDbNameFirstLevelInPlantPath.TabIndex = 31
        '
        'lblDbNameFirstLevelInPlantPath
        '
        Me.lblDbNameFirstLevelInPlantPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDbNameFirstLevelInPlantPath.AutoEllipsis = True
        Me.lblDbNameFirstLevelInPlantPath.BxParallelParentField = Me.chkDbNameFirstLevelInPlantPath
        Me.lblDbNameFirstLevelInPlantPath.BxPreviousField = Nothing
        Me.lblDbNameFirstLevelInPlantPath.Location = New System.Drawing.Point(24, 379)
        Me.lblDbNameFirstLevelInPlantPath.Name = "lblDbNameFirstLevelInPlantPath"
        Me.lblDbNameFirstLevelInPlantPath.Size = New System.Drawing.Size(484, 16)
        Me.lblDbNameFirstLevelInPlantPath.TabIndex = 32
        Me.lblDbNameFirstLevelInPlantPath.Text = "Add Database Name as 1st Plant Path level"
        '
        'chkIncludePlantPath
        '
        Me.chkIncludePlantPath.BxFieldId = Nothing
        Me.chkIncludePlantPath.BxImportant = False
        Me.chkIncludePlantPath.BxLabelField = Me.lblIncludePlantPath
        Me.chkIncludePlantPath.BxParallelField = Nothing
        Me.chkIncludePlantPath.BxParallelParentField = Nothing
        Me.chkIncludePlantPath.BxPreviousField = Me.chkUpdCalibratorFromPDA
        Me.chkIncludePlantPath.BxTableId = Nothing
        Me.chkIncludePlantPath.BxUserHidable = False
        Me.chkIncludePlantPath.Enabled = False
        Me.chkIncludePlantPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkIncludePlantPath.Location = New System.Drawing.Point(10, 359)
        Me.chkIncludePlantPath.Name = "chkIncludePlantPath"
        Me.chkIncludePlantPath.Size = New System.Drawing.Size(16, 16)
        Me.chkIncludePlantPath.TabIndex = 29
        '
        'lblIncludePlantPath
        '
        Me.lblIncludePlantPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIncludePlantPath.AutoEllipsis = True
        Me.lblIncludePlantPath.BxParallelParentField = Me.chkIncludePlantPath
        Me.lblIncludePlantPath.BxPreviousField = Nothing
        Me.lblIncludePlantPath.Location = New System.Drawing.Point(24, 359)
        Me.lblIncludePlantPath.Name = "lblIncludePlantPath"
        Me.lblIncludePlantPath.Size = New System.Drawing.Size(484, 16)
        Me.lblIncludePlantPath.TabIndex = 30
        Me.lblIncludePlantPath.Text = "Include Plant Path while communicating with calibrator supporting Plant Path"
        '
        'chkUpdCalibratorFromPDA
        '
        Me.chkUpdCalibratorFromPDA.BxFieldId = Nothing
        Me.chkUpdCalibratorFromPDA.BxImportant = False
        Me.chkUpdCalibratorFromPDA.BxLabelField = Me.lblUpdCalibratorFromPDA
        Me.chkUpdCalibratorFromPDA.BxParallelField = Nothing
        Me.chkUpdCalibratorFromPDA.BxParallelParentField = Nothing
        Me.chkUpdCalibratorFromPDA.BxPreviousField = Me.chkAllowReceiveOnlyResults
        Me.chkUpdCalibratorFromPDA.BxTableId = Nothing
        Me.chkUpdCalibratorFromPDA.BxUserHidable = False
        Me.chkUpdCalibratorFromPDA.Enabled = False
        Me.chkUpdCalibratorFromPDA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUpdCalibratorFromPDA.Location = New System.Drawing.Point(10, 339)
        Me.chkUpdCalibratorFromPDA.Name = "chkUpdCalibratorFromPDA"
        Me.chkUpdCalibratorFromPDA.Size = New System.Drawing.Size(16, 16)
        Me.chkUpdCalibratorFromPDA.TabIndex = 27
        '
        'lblUpdCalibratorFromPDA
        '
        Me.lblUpdCalibratorFromPDA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUpdCalibratorFromPDA.AutoEllipsis = True
        Me.lblUpdCalibratorFromPDA.BxParallelParentField = Me.chkUpdCalibratorFromPDA
        Me.lblUpdCalibratorFromPDA.BxPreviousField = Nothing
        Me.lblUpdCalibratorFromPDA.Location = New System.Drawing.Point(24, 339)
        Me.lblUpdCalibratorFromPDA.Name = "lblUpdCalibratorFromPDA"
        Me.lblUpdCalibratorFromPDA.Size = New System.Drawing.Size(484, 16)
        Me.lblUpdCalibratorFromPDA.TabIndex = 28
        Me.lblUpdCalibratorFromPDA.Text = "Update Calibrator data from instruments received from Pocket PC"
        '
        'chkAllowReceiveOnlyResults
        '
        Me.chkAllowReceiveOnlyResults.BxFieldId = Nothing
        Me.chkAllowReceiveOnlyResults.BxImportant = False
        Me.chkAllowReceiveOnlyResults.BxLabelField = Me.lblAllowReceiveOnlyResults
        Me.chkAllowReceiveOnlyResults.BxParallelField = Nothing
        Me.chkAllowReceiveOnlyResults.BxParallelParentField = Nothing
        Me.chkAllowReceiveOnlyResults.BxPreviousField = Me.lblCommunication
        Me.chkAllowReceiveOnlyResults.BxTableId = Nothing
        Me.chkAllowReceiveOnlyResults.BxUserHidable = False
        Me.chkAllowReceiveOnlyResults.Enabled = False
        Me.chkAllowReceiveOnlyResults.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowReceiveOnlyResults.Location = New System.Drawing.Point(10, 319)
        Me.chkAllowReceiveOnlyResults.Name = "chkAllowReceiveOnlyResults"
        Me.chkAllowReceiveOnlyResults.Size = New System.Drawing.Size(16, 16)
        Me.chkAllowReceiveOnlyResults.TabIndex = 25
        '
        'lblAllowReceiveOnlyResults
        '
        Me.lblAllowReceiveOnlyResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAllowReceiveOnlyResults.AutoEllipsis = True
        Me.lblAllowReceiveOnlyResults.BxParallelParentField = Me.chkAllowReceiveOnlyResults
        Me.lblAllowReceiveOnlyResults.BxPreviousField = Nothing
        Me.lblAllowReceiveOnlyResults.Location = New System.Drawing.Point(24, 319)
        Me.lblAllowReceiveOnlyResults.Name = "lblAllowReceiveOnlyResults"
        Me.lblAllowReceiveOnlyResults.Size = New System.Drawing.Size(484, 16)
        Me.lblAllowReceiveOnlyResults.TabIndex = 26
        Me.lblAllowReceiveOnlyResults.Text = "Allow receiving Calibration Results without updating instrument data"
        '
        'lblCommunication
        '
        Me.lblCommunication.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCommunication.AutoEllipsis = True
        Me.lblCommunication.BxParallelParentField = Nothing
        Me.lblCommunication.BxPreviousField = Nothing
        Me.lblCommunication.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommunication.Location = New System.Drawing.Point(10, 299)
        Me.lblCommunication.Name = "lblCommunication"
        Me.lblCommunication.Size = New System.Drawing.Size(498, 16)
        Me.lblCommunication.TabIndex = 24
        Me.lblCommunication.Text = "COMMUNICATION"
        '
        'chkAllowSaveAsBoth
        '
        Me.chkAllowSaveAsBoth.BxFieldId = Nothing
        Me.chkAllowSaveAsBoth.BxImportant = False
        Me.chkAllowSaveAsBoth.BxLabelField = Me.lblAllowSaveAsBoth
        Me.chkAllowSaveAsBoth.BxParallelField = Nothing
        Me.chkAllowSaveAsBoth.BxParallelParentField = Nothing
        Me.chkAllowSaveAsBoth.BxPreviousField = Me.chkReferenceRequired
        Me.chkAllowSaveAsBoth.BxTableId = Nothing
        Me.chkAllowSaveAsBoth.BxUserHidable = False
        Me.chkAllowSaveAsBoth.Enabled = False
        Me.chkAllowSaveAsBoth.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowSaveAsBoth.Location = New System.Drawing.Point(10, 184)
        Me.chkAllowSaveAsBoth.Name = "chkAllowSaveAsBoth"
        Me.chkAllowSaveAsBoth.Size = New System.Drawing.Size(16, 16)
        Me.chkAllowSaveAsBoth.TabIndex = 14
        '
        'lblAllowSaveAsBoth
        '
        Me.lblAllowSaveAsBoth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAllowSaveAsBoth.AutoEllipsis = True
        Me.lblAllowSaveAsBoth.BxParallelParentField = Me.chkAllowSaveAsBoth
        Me.lblAllowSaveAsBoth.BxPreviousField = Nothing
        Me.lblAllowSaveAsBoth.Location = New System.Drawing.Point(24, 184)
        Me.lblAllowSaveAsBoth.Name = "lblAllowSaveAsBoth"
        Me.lblAllowSaveAsBoth.Size = New System.Drawing.Size(484, 16)
        Me.lblAllowSaveAsBoth.TabIndex = 15
        Me.lblAllowSaveAsBoth.Text = "Allow Save As Both calibration saving"
        '
        'lblDefaultOuputInManualEntry
        '
        Me.lblDefaultOuputInManualEntry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultOuputInManualEntry.AutoEllipsis = True
        Me.lblDefaultOuputInManualEntry.BxParallelParentField = Me.chkDefaultOuputInManualEntry
        Me.lblDefaultOuputInManualEntry.BxPreviousField = Nothing
        Me.lblDefaultOuputInManualEntry.Location = New System.Drawing.Point(24, 204)
        Me.lblDefaultOuputInManualEntry.Name = "lblDefaultOuputInManualEntry"
        Me.lblDefaultOuputInManualEntry.Size = New System.Drawing.Size(484, 16)
        Me.lblDefaultOuputInManualEntry.TabIndex = 17
        Me.lblDefaultOuputInManualEntry.Text = "Pre-enter nominal values to Manual Entry"
        '
        'chkDefaultOuputInManualEntry
        '
        Me.chkDefaultOuputInManualEntry.BxFieldId = Nothing
        Me.chkDefaultOuputInManualEntry.BxImportant = False
        Me.chkDefaultOuputInManualEntry.BxLabelField = Me.lblDefaultOuputInManualEntry
        Me.chkDefaultOuputInManualEntry.BxParallelField = Nothing
        Me.chkDefaultOuputInManualEntry.BxParallelParentField = Nothing
        Me.chkDefaultOuputInManualEntry.BxPreviousField = Me.chkAllowSaveAsBoth
        Me.chkDefaultOuputInManualEntry.BxTableId = Nothing
        Me.chkDefaultOuputInManualEntry.BxUserHidable = False
        Me.chkDefaultOuputInManualEntry.Enabled = False
        Me.chkDefaultOuputInManualEntry.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDefaultOuputInManualEntry.Location = New System.Drawing.Point(10, 204)
        Me.chkDefaultOuputInManualEntry.Name = "chkDefaultOuputInManualEntry"
        Me.chkDefaultOuputInManualEntry.Size = New System.Drawing.Size(16, 16)
        Me.chkDefaultOuputInManualEntry.TabIndex = 16
        '
        'lblFormatAccordingTodValue
        '
        Me.lblFormatAccordingTodValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFormatAccordingTodValue.AutoEllipsis = True
        Me.lblFormatAccordingTodValue.BxParallelParentField = Me.chkFormatAccordingTodValue
        Me.lblFormatAccordingTodValue.BxPreviousField = Nothing
        Me.lblFormatAccordingTodValue.Location = New System.Drawing.Point(24, 224)
        Me.lblFormatAccordingTodValue.Name = "lblFormatAccordingTodValue"
        Me.lblFormatAccordingTodValue.Size = New System.Drawing.Size(484, 16)
        Me.lblFormatAccordingTodValue.TabIndex = 19
        Me.lblFormatAccordingTodValue.Text = "Format Results According To d/e Value"
        '
        'chkFormatAccordingTodValue
        '
        Me.chkFormatAccordingTodValue.BxFieldId = Nothing
        Me.chkFormatAccordingTodValue.BxImportant = False
        Me.chkFormatAccordingTodValue.BxLabelField = Me.lblFormatAccordingTodValue
        Me.chkFormatAccordingTodValue.BxParallelField = Nothing
        Me.chkFormatAccordingTodValue.BxParallelParentField = Nothing
        Me.chkFormatAccordingTodValue.BxPreviousField = Me.chkDefaultOuputInManualEntry
        Me.chkFormatAccordingTodValue.BxTableId = Nothing
        Me.chkFormatAccordingTodValue.BxUserHidable = False
        Me.chkFormatAccordingTodValue.Enabled = False
        Me.chkFormatAccordingTodValue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFormatAccordingTodValue.Location = New System.Drawing.Point(10, 224)
        Me.chkFormatAccordingTodValue.Name = "chkFormatAccordingTodValue"
        Me.chkFormatAccordingTodValue.Size = New System.Drawing.Size(16, 16)
        Me.chkFormatAccordingTodValue.TabIndex = 18
        '
        'lblErrorGraphScaling
        '
        Me.lblErrorGraphScaling.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErrorGraphScaling.AutoEllipsis = True
        Me.lblErrorGraphScaling.BxParallelParentField = Me.cboErrorGraphScaling
        Me.lblErrorGraphScaling.BxPreviousField = Nothing
        Me.lblErrorGraphScaling.Location = New System.Drawing.Point(118, 109)
        Me.lblErrorGraphScaling.Name = "lblErrorGraphScaling"
        Me.lblErrorGraphScaling.Size = New System.Drawing.Size(390, 20)
        Me.lblErrorGraphScaling.TabIndex = 10
        Me.lblErrorGraphScaling.Text = "Error Graph Scaling (of 'Reject If Error >' Limit)"
        Me.lblErrorGraphScaling.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboErrorGraphScaling
        '
        Me.cboErrorGraphScaling.BackColor = System.Drawing.SystemColors.Window
        Me.cboErrorGraphScaling.BxEditable = False
        Me.cboErrorGraphScaling.BxFieldId = Nothing
        Me.cboErrorGraphScaling.BxImportant = False
        Me.cboErrorGraphScaling.BxItemAddNew = False
        Me.cboErrorGraphScaling.BxItemInFilterMode = False
        Me.cboErrorGraphScaling.BxItemNothing = False
        Me.cboErrorGraphScaling.BxLabelField = Me.lblErrorGraphScaling
        Me.cboErrorGraphScaling.BxListSource = Nothing
        Me.cboErrorGraphScaling.BxParallelField = Nothing
        Me.cboErrorGraphScaling.BxParallelParentField = Nothing
        Me.cboErrorGraphScaling.BxPreviousField = Me.chkAutoScale
        Me.cboErrorGraphScaling.BxTableId = Nothing
        Me.cboErrorGraphScaling.BxUserHidable = False
        Me.cboErrorGraphScaling.DiscardUpdate = False
        Me.cboErrorGraphScaling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboErrorGraphScaling.FormattingEnabled = True
        Me.cboErrorGraphScaling.Items.AddRange(New Object() {"1/4x", "1/2x", "1x", "1.5x", "2x", "4x", "5x", "10x"})
        Me.cboErrorGraphScaling.Location = New System.Drawing.Point(10, 109)
        Me.cboErrorGraphScaling.Name = "cboErrorGraphScaling"
        Me.cboErrorGraphScaling.Size = New System.Drawing.Size(100, 21)
        Me.cboErrorGraphScaling.TabIndex = 9
        '
        'cboIdLenghtHandling
        '
        Me.cboIdLenghtHandling.BackColor = System.Drawing.SystemColors.Window
        Me.cboIdLenghtHandling.BxEditable = False
        Me.cboIdLenghtHandling.BxFieldId = Nothing
        Me.cboIdLenghtHandling.BxImportant = False
        Me.cboIdLenghtHandling.BxItemAddNew = False
        Me.cboIdLenghtHandling.BxItemInFilterMode = False
        Me.cboIdLenghtHandling.BxItemNothing = False
        Me.cboIdLenghtHandling.BxLabelField = Me.lblIdLenghtHandling
        Me.cboIdLenghtHandling.BxListSource = Nothing
        Me.cboIdLenghtHandling.BxParallelField = Nothing
        Me.cboIdLenghtHandling.BxParallelParentField = Nothing
        Me.cboIdLenghtHandling.BxPreviousField = Me.txtCalibrationDayInterval
        Me.cboIdLenghtHandling.BxTableId = Nothing
        Me.cboIdLenghtHandling.BxUserHidable = False
        Me.cboIdLenghtHandling.DiscardUpdate = False
        Me.cboIdLenghtHandling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIdLenghtHandling.FormattingEnabled = True
        Me.cboIdLenghtHandling.Location = New System.Drawing.Point(10, 423)
        Me.cboIdLenghtHandling.Name = "cboIdLenghtHandling"
        Me.cboIdLenghtHandling.Size = New System.Drawing.Size(174, 21)
        Me.cboIdLenghtHandling.TabIndex = 35
        '
        'lblIdLenghtHandling
        '
        Me.lblIdLenghtHandling.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIdLenghtHandling.AutoEllipsis = True
        Me.lblIdLenghtHandling.BxParallelParentField = Me.cboIdLenghtHandling
        Me.lblIdLenghtHandling.BxPreviousField = Nothing
        Me.lblIdLenghtHandling.Location = New System.Drawing.Point(190, 423)
        Me.lblIdLenghtHandling.Name = "lblIdLenghtHandling"
        Me.lblIdLenghtHandling.Size = New System.Drawing.Size(318, 18)
        Me.lblIdLenghtHandling.TabIndex = 36
        Me.lblIdLenghtHandling.Text = "MC5 Family Position and Device ID Handling"
        '
        'chkSwapPosAndFunc
        '
        Me.chkSwapPosAndFunc.BxFieldId = Nothing
        Me.chkSwapPosAndFunc.BxImportant = False
        Me.chkSwapPosAndFunc.BxLabelField = Me.lblSwapPosAndFunc
        Me.chkSwapPosAndFunc.BxParallelField = Nothing
        Me.chkSwapPosAndFunc.BxParallelParentField = Nothing
        Me.chkSwapPosAndFunc.BxPreviousField = Me.cboIdLenghtHandling
        Me.chkSwapPosAndFunc.BxTableId = Nothing
        Me.chkSwapPosAndFunc.BxUserHidable = False
        Me.chkSwapPosAndFunc.Enabled = False
        Me.chkSwapPosAndFunc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSwapPosAndFunc.Location = New System.Drawing.Point(10, 448)
        Me.chkSwapPosAndFunc.Name = "chkSwapPosAndFunc"
        Me.chkSwapPosAndFunc.Size = New System.Drawing.Size(16, 16)
        Me.chkSwapPosAndFunc.TabIndex = 37
        '
        'lblSwapPosAndFunc
        '
        Me.lblSwapPosAndFunc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSwapPosAndFunc.AutoEllipsis = True
        Me.lblSwapPosAndFunc.BxParallelParentField = Me.chkSwapPosAndFunc
        Me.lblSwapPosAndFunc.BxPreviousField = Nothing
        Me.lblSwapPosAndFunc.Location = New System.Drawing.Point(24, 448)
        Me.lblSwapPosAndFunc.Name = "lblSwapPosAndFunc"
        Me.lblSwapPosAndFunc.Size = New System.Drawing.Size(484, 16)
        Me.lblSwapPosAndFunc.TabIndex = 38
        Me.lblSwapPosAndFunc.Text = "Swap Position Name and Function Name content when using MC5 family calibrators."
        '
        'cboCalibratorSortOrder
        '
        Me.cboCalibratorSortOrder.BackColor = System.Drawing.SystemColors.Window
        Me.cboCalibratorSortOrder.BxEditable = False
        Me.cboCalibratorSortOrder.BxFieldId = Nothing
        Me.cboCalibratorSortOrder.BxImportant = False
        Me.cboCalibratorSortOrder.BxItemAddNew = False
        Me.cboCalibratorSortOrder.BxItemInFilterMode = False
        Me.cboCalibratorSortOrder.BxItemNothing = False
        Me.cboCalibratorSortOrder.BxLabelField = Me.lblCalibratorSortOrder
        Me.cboCalibratorSortOrder.BxListSource = Nothing
        Me.cboCalibratorSortOrder.BxParallelField = Nothing
        Me.cboCalibratorSortOrder.BxParallelParentField = Nothing
        Me.cboCalibratorSortOrder.BxPreviousField = Me.chkChronologicalValidation
        Me.cboCalibratorSortOrder.BxTableId = Nothing
        Me.cboCalibratorSortOrder.BxUserHidable = False
        Me.cboCalibratorSortOrder.DiscardUpdate = False
        Me.cboCalibratorSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalibratorSortOrder.FormattingEnabled = True
        Me.cboCalibratorSortOrder.Location = New System.Drawing.Point(10, 264)
        Me.cboCalibratorSortOrder.Name = "cboCalibratorSortOrder"
        Me.cboCalibratorSortOrder.Size = New System.Drawing.Size(174, 21)
        Me.cboCalibratorSortOrder.TabIndex = 22
        '
        'lblCalibratorSortOrder
        '
        Me.lblCalibratorSortOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCalibratorSortOrder.AutoEllipsis = True
        Me.lblCalibratorSortOrder.BxParallelParentField = Me.cboCalibratorSortOrder
        Me.lblCalibratorSortOrder.BxPreviousField = Nothing
        Me.lblCalibratorSortOrder.Location = New System.Drawing.Point(193, 264)
        Me.lblCalibratorSortOrder.Name = "lblCalibratorSortOrder"
        Me.lblCalibratorSortOrder.Size = New System.Drawing.Size(307, 20)
        Me.lblCalibratorSortOrder.TabIndex = 23
        Me.lblCalibratorSortOrder.Text = "Calibrator sort order in Manual Entry"
        Me.lblCalibratorSortOrder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkChronologicalValidation
        '
        Me.chkChronologicalValidation.BackColor = System.Drawing.SystemColors.Window
        Me.chkChronologicalValidation.BxFieldId = Nothing
        Me.chkChronologicalValidation.BxImportant = False
        Me.chkChronologicalValidation.BxLabelField = Me.lblChronologicalValidation
        Me.chkChronologicalValidation.BxParallelField = Nothing
        Me.chkChronologicalValidation.BxParallelParentField = Nothing
        Me.chkChronologicalValidation.BxPreviousField = Me.chkFormatAccordingTodValue
        Me.chkChronologicalValidation.BxTableId = Nothing
        Me.chkChronologicalValidation.BxUserHidable = False
        Me.chkChronologicalValidation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkChronologicalValidation.Location = New System.Drawing.Point(10, 244)
        Me.chkChronologicalValidation.Name = "chkChronologicalValidation"
        Me.chkChronologicalValidation.Size = New System.Drawing.Size(16, 16)
        Me.chkChronologicalValidation.TabIndex = 20
        Me.chkChronologicalValidation.UseVisualStyleBackColor = False
        '
        'lblChronologicalValidation
        '
        Me.lblChronologicalValidation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChronologicalValidation.AutoEllipsis = True
        Me.lblChronologicalValidation.BxParallelParentField = Me.chkChronologicalValidation
        Me.lblChronologicalValidation.BxPreviousField = Nothing
        Me.lblChronologicalValidation.Location = New System.Drawing.Point(24, 244)
        Me.lblChronologicalValidation.Name = "lblChronologicalValidation"
        Me.lblChronologicalValidation.Size = New System.Drawing.Size(484, 16)
        Me.lblChronologicalValidation.TabIndex = 21
        Me.lblChronologicalValidation.Text = "Chronological Date/Time Validation"
        '
        'lblCalibratorOverdue
        '
        Me.lblCalibratorOverdue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCalibratorOverdue.AutoEllipsis = True
        Me.lblCalibratorOverdue.BxParallelParentField = Nothing
        Me.lblCalibratorOverdue.BxPreviousField = Nothing
        Me.lblCalibratorOverdue.Location = New System.Drawing.Point(24, 468)
        Me.lblCalibratorOverdue.Name = "lblCalibratorOverdue"
        Me.lblCalibratorOverdue.Size = New System.Drawing.Size(484, 16)
        Me.lblCalibratorOverdue.TabIndex = 40
        Me.lblCalibratorOverdue.Text = "Warn when Calibrator / Module is Overdue"
        '
        'chkCalibratorOverdue
        '
        Me.chkCalibratorOverdue.BackColor = System.Drawing.SystemColors.Window
        Me.chkCalibratorOverdue.BxFieldId = Nothing
        Me.chkCalibratorOverdue.BxImportant = False
        Me.chkCalibratorOverdue.BxLabelField = Nothing
        Me.chkCalibratorOverdue.BxParallelField = Nothing
        Me.chkCalibratorOverdue.BxParallelParentField = Nothing
        Me.chkCalibratorOverdue.BxPreviousField = Nothing
        Me.chkCalibratorOverdue.BxTableId = Nothing
        Me.chkCalibratorOverdue.BxUserHidable = False
        Me.chkCalibratorOverdue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCalibratorOverdue.Location = New System.Drawing.Point(10, 468)
        Me.chkCalibratorOverdue.Name = "chkCalibratorOverdue"
        Me.chkCalibratorOverdue.Size = New System.Drawing.Size(16, 16)
        Me.chkCalibratorOverdue.TabIndex = 39
        Me.chkCalibratorOverdue.UseVisualStyleBackColor = False
        '
        'lblRequirePointNote
        '
        Me.lblRequirePointNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRequirePointNote.AutoEllipsis = True
        Me.lblRequirePointNote.BxParallelParentField = Me.chkRequirePointNote
        Me.lblRequirePointNote.BxPreviousField = Nothing
        Me.lblRequirePointNote.Location = New System.Drawing.Point(24, 508)
        Me.lblRequirePointNote.Name = "lblRequirePointNote"
        Me.lblRequirePointNote.Size = New System.Drawing.Size(484, 16)
        Me.lblRequirePointNote.TabIndex = 44
        Me.lblRequirePointNote.Text = "Require a Note for Skipped/Abnormal Points"
        '
        'chkRequirePointNote
        '
        Me.chkRequirePointNote.BackColor = System.Drawing.SystemColors.Window
        Me.chkRequirePointNote.BxFieldId = Nothing
        Me.chkRequirePointNote.BxImportant = False
        Me.chkRequirePointNote.BxLabelField = Me.lblRequirePointNote
        Me.chkRequirePointNote.BxParallelField = Nothing
        Me.chkRequirePointNote.BxParallelParentField = Nothing
        Me.chkRequirePointNote.BxPreviousField = Me.chkDenyPointSkip
        Me.chkRequirePointNote.BxTableId = Nothing
        Me.chkRequirePointNote.BxUserHidable = False
        Me.chkRequirePointNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRequirePointNote.Location = New System.Drawing.Point(10, 508)
        Me.chkRequirePointNote.Name = "chkRequirePointNote"
        Me.chkRequirePointNote.Size = New System.Drawing.Size(16, 16)
        Me.chkRequirePointNote.TabIndex = 43
        Me.chkRequirePointNote.UseVisualStyleBackColor = False
        '
        'chkDenyPointSkip
        '
        Me.chkDenyPointSkip.BackColor = System.Drawing.SystemColors.Window
        Me.chkDenyPointSkip.BxFieldId = Nothing
        Me.chkDenyPointSkip.BxImportant = False
        Me.chkDenyPointSkip.BxLabelField = Me.lblDenyPointSkip
        Me.chkDenyPointSkip.BxParallelField = Nothing
        Me.chkDenyPointSkip.BxParallelParentField = Nothing
        Me.chkDenyPointSkip.BxPreviousField = Me.chkCalibratorOverdue
        Me.chkDenyPointSkip.BxTableId = Nothing
        Me.chkDenyPointSkip.BxUserHidable = False
        Me.chkDenyPointSkip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDenyPointSkip.Location = New System.Drawing.Point(10, 488)
        Me.chkDenyPointSkip.Name = "chkDenyPointSkip"
        Me.chkDenyPointSkip.Size = New System.Drawing.Size(16, 16)
        Me.chkDenyPointSkip.TabIndex = 41
        Me.chkDenyPointSkip.UseVisualStyleBackColor = False
        '
        'lblDenyPointSkip
        '
        Me.lblDenyPointSkip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDenyPointSkip.AutoEllipsis = True
        Me.lblDenyPointSkip.BxParallelParentField = Me.chkDenyPointSkip
        Me.lblDenyPointSkip.BxPreviousField = Nothing
        Me.lblDenyPointSkip.Location = New System.Drawing.Point(24, 488)
        Me.lblDenyPointSkip.Name = "lblDenyPointSkip"
        Me.lblDenyPointSkip.Size = New System.Drawing.Size(489, 16)
        Me.lblDenyPointSkip.TabIndex = 42
        Me.lblDenyPointSkip.Text = "Deny Skipping of Calibration Points"
        '
        'OptCalibration
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblChronologicalValidation)
        Me.Controls.Add(Me.chkChronologicalValidation)
        Me.Controls.Add(Me.lblRequirePointNote)
        Me.Controls.Add(Me.lblDenyPointSkip)
        Me.Controls.Add(Me.chkRequirePointNote)
        Me.Controls.Add(Me.chkDenyPointSkip)
        Me.Controls.Add(Me.chkDbNameFirstLevelInPlantPath)
        Me.Controls.Add(Me.lblDbNameFirstLevelInPlantPath)
        Me.Controls.Add(Me.cboCalibratorSortOrder)
        Me.Controls.Add(Me.lblCalibratorSortOrder)
        Me.Controls.Add(Me.lblCommunication)
        Me.Controls.Add(Me.lblManualEntry)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.chkCalibratorOverdue)
        Me.Controls.Add(Me.cboIdLenghtHandling)
        Me.Controls.Add(Me.cboErrorGraphScaling)
        Me.Controls.Add(Me.lblCalibratorOverdue)
        Me.Controls.Add(Me.lblErrorGraphScaling)
        Me.Controls.Add(Me.lblIdLenghtHandling)
        Me.Controls.Add(Me.lblFormatAccordingTodValue)
        Me.Controls.Add(Me.chkFormatAccordingTodValue)
        Me.Controls.Add(Me.txtUncertaintyDecimals)
        Me.Controls.Add(Me.lblUncertaintyDecimals)
        Me.Controls.Add(Me.lblDefaultOuputInManualEntry)
        Me.Controls.Add(Me.chkDefaultOuputInManualEntry)
        Me.Controls.Add(Me.lblUpdCalibratorFromPDA)
        Me.Controls.Add(Me.chkUpdCalibratorFromPDA)
        Me.Controls.Add(Me.lblAllowReceiveOnlyResults)
        Me.Controls.Add(Me.chkAllowReceiveOnlyResults)
        Me.Controls.Add(Me.chkSwapPosAndFunc)
        Me.Controls.Add(Me.chkIncludePlantPath)
        Me.Controls.Add(Me.lblSwapPosAndFunc)
        Me.Controls.Add(Me.lblIncludePlantPath)
        Me.Controls.Add(Me.lblAllowSaveAsBoth)
        Me.Controls.Add(Me.chkAllowSaveAsBoth)
        Me.Controls.Add(Me.txtCalibrationDayInterval)
        Me.Controls.Add(Me.lblCalibrationDayInterval)
        Me.Controls.Add(Me.chkShowAverageResults)
        Me.Controls.Add(Me.chkShowExpandedUncertainty)
        Me.Controls.Add(Me.lblShowAverageResults)
        Me.Controls.Add(Me.lblShowExpandedUncertainty)
        Me.Controls.Add(Me.lblAutoScale)
        Me.Controls.Add(Me.chkAutoScale)
        Me.Controls.Add(Me.lblReferenceRequired)
        Me.Controls.Add(Me.chkReferenceRequired)
        Me.Name = "OptCalibration"
        Me.Size = New System.Drawing.Size(516, 532)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
