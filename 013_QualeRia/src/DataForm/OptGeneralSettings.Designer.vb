Namespace DataForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptGeneralSettings
    Inherits RenmeNia.DtViewBase

    'Dispose (inherit)
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then components.Dispose()
            PosQueryList1.Dispose()
            DevQueryList1.Dispose()
            CalibratorQueryList1.Dispose()
            CalibratorModuleQueryList1.Dispose()
            TempUnitList1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblStartUpQuery = New JalriZo.Label
        Me.lblDefaultDevQuery = New JalriZo.Label
        Me.lblDefaultCalibratorQuery = New JalriZo.Label
        Me.lblDefaultModuleQuery = New JalriZo.Label
        Me.lblDefaultTempUnit = New JalriZo.Label
        Me.chkAutomaticCheckOut = New RenmeNia.DtCheckBox
        Me.lblAutomaticCheckOut = New JalriZo.Label
        Me.txtPlantPathSeparator = New RenmeNia.DtTextBox
        Me.lblPlantPathSeparator = New JalriZo.Label
        Me.txtMaxItemsInTrees = New RenmeNia.DtTextBox
        Me.lblMaxItemsInTrees = New JalriZo.Label
        Me.chkRemeberPlantSelection = New RenmeNia.DtCheckBox
        Me.txtPlantLevelNumber = New RenmeNia.DtTextBox
        Me.lblPlantLevelNumber = New JalriZo.Label
        Me.chkAutomaticRefresh = New RenmeNia.DtCheckBox
        Me.lblAutomaticRefresh = New JalriZo.Label
        Me.lblRememberPlantSelection = New JalriZo.Label
        Me.lblAllowFileStoring = New JalriZo.Label
        Me.chkAllowFileStoring = New RenmeNia.DtCheckBox
        Me.lblEnhancedWorkOrderHandling = New JalriZo.Label
        Me.chkEnhancedWorkOrderHandling = New RenmeNia.DtCheckBox
        Me.lblAutomaticWorkOrderStatusUpdate = New JalriZo.Label
        Me.chkAutomaticWorkOrderStatusUpdate = New RenmeNia.DtCheckBox
        Me.lblWoTriggerRule = New JalriZo.Label
        Me.txtWoTriggerRuleSetting = New AlmeTor.TextBox
        Me.lblMobileSecurityPlus = New JalriZo.Label
        Me.chkMobileSecurityPlus = New RenmeNia.DtCheckBox
        Me.lblShowUTCOffset = New JalriZo.Label
        Me.chkShowUTCOffset = New RenmeNia.DtCheckBox
        Me.cboDefaultTempUnit = New RenmeNia.DtComboBox
        Me.TempUnitList1 = New BrideLia.DataAware.UnitList
        Me.cboDefaultModuleQuery = New RenmeNia.DtComboBox
        Me.CalibratorModuleQueryList1 = New BrideLia.DataAware.CalibratorModuleQueryList
        Me.cboDefaultCalibratorQuery = New RenmeNia.DtComboBox
        Me.CalibratorQueryList1 = New BrideLia.DataAware.CalibratorQueryList
        Me.cboDefaultDevQuery = New RenmeNia.DtComboBox
        Me.DevQueryList1 = New BrideLia.DataAware.DevQueryList
        Me.cboStartUpQuery = New RenmeNia.DtComboBox
        Me.PosQueryList1 = New BrideLia.DataAware.PosQueryList
        Me.SuspendLayout()
        '
        'lblStartUpQuery
        '
        Me.lblStartUpQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStartUpQuery.AutoEllipsis = True
        Me.lblStartUpQuery.BxParallelParentField = Nothing
        Me.lblStartUpQuery.BxPreviousField = Nothing
        Me.lblStartUpQuery.Location = New System.Drawing.Point(10, 10)
        Me.lblStartUpQuery.Name = "lblStartUpQuery"
        Me.lblStartUpQuery.Size = New System.Drawing.Size(494, 13)
        Me.lblStartUpQuery.TabIndex = 0
        Me.lblStartUpQuery.Text = "Position Query to be run at startup"
        '
        'lblDefaultDevQuery
        '
        Me.lblDefaultDevQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultDevQuery.AutoEllipsis = True
        Me.lblDefaultDevQuery.BxParallelParentField = Nothing
        Me.lblDefaultDevQuery.BxPreviousField = Me.cboStartUpQuery
        Me.lblDefaultDevQuery.Location = New System.Drawing.Point(10, 52)
        Me.lblDefaultDevQuery.Name = "lblDefaultDevQuery"
        Me.lblDefaultDevQuery.Size = New System.Drawing.Size(494, 13)
        Me.lblDefaultDevQuery.TabIndex = 2
        Me.lblDefaultDevQuery.Text = "Default Device Query"
        '
        'lblDefaultCalibratorQuery
        '
        Me.lblDefaultCalibratorQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultCalibratorQuery.AutoEllipsis = True
        Me.lblDefaultCalibratorQuery.BxParallelParentField = Nothing
        Me.lblDefaultCalibratorQuery.BxPreviousField = Me.cboDefaultDevQuery
        Me.lblDefaultCalibratorQuery.Location = New System.Drawing.Point(10, 94)
        Me.lblDefaultCalibratorQuery.Name = "lblDefaultCalibratorQuery"
        Me.lblDefaultCalibratorQuery.Size = New System.Drawing.Size(494, 13)
        Me.lblDefaultCalibratorQuery.TabIndex = 4
        Me.lblDefaultCalibratorQuery.Text = "Default Calibrator Query"
        '
        'lblDefaultModuleQuery
        '
        Me.lblDefaultModuleQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultModuleQuery.AutoEllipsis = True
        Me.lblDefaultModuleQuery.BxParallelParentField = Nothing
        Me.lblDefaultModuleQuery.BxPreviousField = Me.cboDefaultCalibratorQuery
        Me.lblDefaultModuleQuery.Location = New System.Drawing.Point(10, 136)
        Me.lblDefaultModuleQuery.Name = "lblDefaultModuleQuery"
        Me.lblDefaultModuleQuery.Size = New System.Drawing.Size(494, 13)
        Me.lblDefaultModuleQuery.TabIndex = 6
        Me.lblDefaultModuleQuery.Text = "Default Calibrator Module Query"
        '
        'lblDefaultTempUnit
        '
        Me.lblDefaultTempUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultTempUnit.AutoEllipsis = True
        Me.lblDefaultTempUnit.BxParallelParentField = Nothing
        Me.lblDefaultTempUnit.BxPreviousField = Me.chkAutomaticCheckOut
        Me.lblDefaultTempUnit.Location = New System.Drawing.Point(10, 310)
        Me.lblDefaultTempUnit.Name = "lblDefaultTempUnit"
        Me.lblDefaultTempUnit.Size = New System.Drawing.Size(494, 13)
        Me.lblDefaultTempUnit.TabIndex = 20
        Me.lblDefaultTempUnit.Text = "Default Temperature Unit"
        Me.lblDefaultTempUnit.Visible = False
        '
        'chkAutomaticCheckOut
        '
        Me.chkAutomaticCheckOut.BxFieldId = Nothing
        Me.chkAutomaticCheckOut.BxImportant = False
        Me.chkAutomaticCheckOut.BxLabelField = Me.lblAutomaticCheckOut
        Me.chkAutomaticCheckOut.BxParallelField = Nothing
        Me.chkAutomaticCheckOut.BxParallelParentField = Nothing
        Me.chkAutomaticCheckOut.BxPreviousField = Me.txtPlantPathSeparator
        Me.chkAutomaticCheckOut.BxTableId = Nothing
        Me.chkAutomaticCheckOut.BxUserHidable = False
        Me.chkAutomaticCheckOut.Enabled = False
        Me.chkAutomaticCheckOut.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutomaticCheckOut.Location = New System.Drawing.Point(10, 290)
        Me.chkAutomaticCheckOut.Name = "chkAutomaticCheckOut"
        Me.chkAutomaticCheckOut.Size = New System.Drawing.Size(16, 16)
        Me.chkAutomaticCheckOut.TabIndex = 18
        Me.chkAutomaticCheckOut.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lblAutomaticCheckOut
        '
        Me.lblAutomaticCheckOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAutomaticCheckOut.AutoEllipsis = True
        Me.lblAutomaticCheckOut.BxParallelParentField = Me.chkAutomaticCheckOut
        Me.lblAutomaticCheckOut.BxPreviousField = Nothing
        Me.lblAutomaticCheckOut.Location = New System.Drawing.Point(24, 290)
        Me.lblAutomaticCheckOut.Name = "lblAutomaticCheckOut"
        Me.lblAutomaticCheckOut.Size = New System.Drawing.Size(480, 16)
        Me.lblAutomaticCheckOut.TabIndex = 19
        Me.lblAutomaticCheckOut.Text = "Automatic Check Out/Check In"
        '
        'txtPlantPathSeparator
        '
        Me.txtPlantPathSeparator.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlantPathSeparator.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlantPathSeparator.BxDblClickNotepad = False
        Me.txtPlantPathSeparator.BxFieldId = Nothing
        Me.txtPlantPathSeparator.BxImportant = False
        Me.txtPlantPathSeparator.BxLabelField = Me.lblPlantPathSeparator
        Me.txtPlantPathSeparator.BxParallelField = Nothing
        Me.txtPlantPathSeparator.BxParallelParentField = Nothing
        Me.txtPlantPathSeparator.BxPreviousField = Me.txtMaxItemsInTrees
        Me.txtPlantPathSeparator.BxTableId = Nothing
        Me.txtPlantPathSeparator.BxUserHidable = False
        Me.txtPlantPathSeparator.Enabled = False
        Me.txtPlantPathSeparator.Location = New System.Drawing.Point(391, 266)
        Me.txtPlantPathSeparator.MaxLength = 1
        Me.txtPlantPathSeparator.Name = "txtPlantPathSeparator"
        Me.txtPlantPathSeparator.ReadOnly = True
        Me.txtPlantPathSeparator.Size = New System.Drawing.Size(113, 20)
        Me.txtPlantPathSeparator.TabIndex = 17
        '
        'lblPlantPathSeparator
        '
        Me.lblPlantPathSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPlantPathSeparator.AutoEllipsis = True
        Me.lblPlantPathSeparator.BxParallelParentField = Me.txtPlantPathSeparator
        Me.lblPlantPathSeparator.BxPreviousField = Nothing
        Me.lblPlantPathSeparator.Location = New System.Drawing.Point(10, 266)
        Me.lblPlantPathSeparator.Name = "lblPlantPathSeparator"
        Me.lblPlantPathSeparator.Size = New System.Drawing.Size(375, 20)
        Me.lblPlantPathSeparator.TabIndex = 16
        Me.lblPlantPathSeparator.Text = "Plant Path Separator Character"
        '
        'txtMaxItemsInTrees
        '
        Me.txtMaxItemsInTrees.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMaxItemsInTrees.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxItemsInTrees.BxDblClickNotepad = False
        Me.txtMaxItemsInTrees.BxFieldId = Nothing
        Me.txtMaxItemsInTrees.BxImportant = False
        Me.txtMaxItemsInTrees.BxLabelField = Me.lblMaxItemsInTrees
        Me.txtMaxItemsInTrees.BxParallelField = Nothing
        Me.txtMaxItemsInTrees.BxParallelParentField = Nothing
        Me.txtMaxItemsInTrees.BxPreviousField = Me.chkRemeberPlantSelection
        Me.txtMaxItemsInTrees.BxTableId = Nothing
        Me.txtMaxItemsInTrees.BxUserHidable = False
        Me.txtMaxItemsInTrees.Enabled = False
        Me.txtMaxItemsInTrees.Location = New System.Drawing.Point(391, 242)
        Me.txtMaxItemsInTrees.MaxLength = 5
        Me.txtMaxItemsInTrees.Name = "txtMaxItemsInTrees"
        Me.txtMaxItemsInTrees.ReadOnly = True
        Me.txtMaxItemsInTrees.Size = New System.Drawing.Size(113, 20)
        Me.txtMaxItemsInTrees.TabIndex = 15
        '
        'lblMaxItemsInTrees
        '
        Me.lblMaxItemsInTrees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMaxItemsInTrees.AutoEllipsis = True
        Me.lblMaxItemsInTrees.BxParallelParentField = Me.txtMaxItemsInTrees
        Me.lblMaxItemsInTrees.BxPreviousField = Nothing
        Me.lblMaxItemsInTrees.Location = New System.Drawing.Point(10, 242)
        Me.lblMaxItemsInTrees.Name = "lblMaxItemsInTrees"
        Me.lblMaxItemsInTrees.Size = New System.Drawing.Size(375, 20)
        Me.lblMaxItemsInTrees.TabIndex = 14
        Me.lblMaxItemsInTrees.Text = "Positions/Devices shown on display"
        '
        'chkRemeberPlantSelection
        '
        Me.chkRemeberPlantSelection.BxFieldId = Nothing
        Me.chkRemeberPlantSelection.BxImportant = False
        Me.chkRemeberPlantSelection.BxLabelField = Nothing
        Me.chkRemeberPlantSelection.BxParallelField = Nothing
        Me.chkRemeberPlantSelection.BxParallelParentField = Nothing
        Me.chkRemeberPlantSelection.BxPreviousField = Me.txtPlantLevelNumber
        Me.chkRemeberPlantSelection.BxTableId = Nothing
        Me.chkRemeberPlantSelection.BxUserHidable = False
        Me.chkRemeberPlantSelection.Enabled = False
        Me.chkRemeberPlantSelection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRemeberPlantSelection.Location = New System.Drawing.Point(10, 222)
        Me.chkRemeberPlantSelection.Name = "chkRemeberPlantSelection"
        Me.chkRemeberPlantSelection.Size = New System.Drawing.Size(16, 16)
        Me.chkRemeberPlantSelection.TabIndex = 12
        Me.chkRemeberPlantSelection.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'txtPlantLevelNumber
        '
        Me.txtPlantLevelNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlantLevelNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlantLevelNumber.BxDblClickNotepad = False
        Me.txtPlantLevelNumber.BxFieldId = Nothing
        Me.txtPlantLevelNumber.BxImportant = False
        Me.txtPlantLevelNumber.BxLabelField = Me.lblPlantLevelNumber
        Me.txtPlantLevelNumber.BxParallelField = Nothing
        Me.txtPlantLevelNumber.BxParallelParentField = Nothing
        Me.txtPlantLevelNumber.BxPreviousField = Me.chkAutomaticRefresh
        Me.txtPlantLevelNumber.BxTableId = Nothing
        Me.txtPlantLevelNumber.BxUserHidable = False
        Me.txtPlantLevelNumber.Enabled = False
        Me.txtPlantLevelNumber.Location = New System.Drawing.Point(391, 198)
        Me.txtPlantLevelNumber.MaxLength = 2
        Me.txtPlantLevelNumber.Name = "txtPlantLevelNumber"
        Me.txtPlantLevelNumber.ReadOnly = True
        Me.txtPlantLevelNumber.Size = New System.Drawing.Size(113, 20)
        Me.txtPlantLevelNumber.TabIndex = 11
        '
        'lblPlantLevelNumber
        '
        Me.lblPlantLevelNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPlantLevelNumber.AutoEllipsis = True
        Me.lblPlantLevelNumber.BxParallelParentField = Me.txtPlantLevelNumber
        Me.lblPlantLevelNumber.BxPreviousField = Nothing
        Me.lblPlantLevelNumber.Location = New System.Drawing.Point(10, 198)
        Me.lblPlantLevelNumber.Name = "lblPlantLevelNumber"
        Me.lblPlantLevelNumber.Size = New System.Drawing.Size(375, 20)
        Me.lblPlantLevelNumber.TabIndex = 10
        Me.lblPlantLevelNumber.Text = "Number of Plant Levels in Plant Structure List"
        '
        'chkAutomaticRefresh
        '
        Me.chkAutomaticRefresh.BxFieldId = Nothing
        Me.chkAutomaticRefresh.BxImportant = False
        Me.chkAutomaticRefresh.BxLabelField = Me.lblAutomaticRefresh
        Me.chkAutomaticRefresh.BxParallelField = Nothing
        Me.chkAutomaticRefresh.BxParallelParentField = Nothing
        Me.chkAutomaticRefresh.BxPreviousField = Me.cboDefaultModuleQuery
        Me.chkAutomaticRefresh.BxTableId = Nothing
        Me.chkAutomaticRefresh.BxUserHidable = False
        Me.chkAutomaticRefresh.Enabled = False
        Me.chkAutomaticRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutomaticRefresh.Location = New System.Drawing.Point(10, 178)
        Me.chkAutomaticRefresh.Name = "chkAutomaticRefresh"
        Me.chkAutomaticRefresh.Size = New System.Drawing.Size(16, 16)
        Me.chkAutomaticRefresh.TabIndex = 8
        Me.chkAutomaticRefresh.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lblAutomaticRefresh
        '
        Me.lblAutomaticRefresh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAutomaticRefresh.AutoEllipsis = True
        Me.lblAutomaticRefresh.BxParallelParentField = Me.chkAutomaticRefresh
        Me.lblAutomaticRefresh.BxPreviousField = Nothing
        Me.lblAutomaticRefresh.Location = New System.Drawing.Point(24, 178)
        Me.lblAutomaticRefresh.Name = "lblAutomaticRefresh"
        Me.lblAutomaticRefresh.Size = New System.Drawing.Size(480, 16)
        Me.lblAutomaticRefresh.TabIndex = 9
        Me.lblAutomaticRefresh.Text = "Automatic Database Refresh"
        '
        'lblRememberPlantSelection
        '
        Me.lblRememberPlantSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRememberPlantSelection.AutoEllipsis = True
        Me.lblRememberPlantSelection.BxParallelParentField = Nothing
        Me.lblRememberPlantSelection.BxPreviousField = Nothing
        Me.lblRememberPlantSelection.Location = New System.Drawing.Point(24, 222)
        Me.lblRememberPlantSelection.Name = "lblRememberPlantSelection"
        Me.lblRememberPlantSelection.Size = New System.Drawing.Size(480, 16)
        Me.lblRememberPlantSelection.TabIndex = 13
        Me.lblRememberPlantSelection.Text = "Remember Plant Structure List Selection"
        '
        'lblAllowFileStoring
        '
        Me.lblAllowFileStoring.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAllowFileStoring.AutoEllipsis = True
        Me.lblAllowFileStoring.BxParallelParentField = Me.chkAllowFileStoring
        Me.lblAllowFileStoring.BxPreviousField = Nothing
        Me.lblAllowFileStoring.Location = New System.Drawing.Point(24, 352)
        Me.lblAllowFileStoring.Name = "lblAllowFileStoring"
        Me.lblAllowFileStoring.Size = New System.Drawing.Size(480, 16)
        Me.lblAllowFileStoring.TabIndex = 23
        Me.lblAllowFileStoring.Text = "Allow file storing in database"
        '
        'chkAllowFileStoring
        '
        Me.chkAllowFileStoring.BxFieldId = Nothing
        Me.chkAllowFileStoring.BxImportant = False
        Me.chkAllowFileStoring.BxLabelField = Me.lblAllowFileStoring
        Me.chkAllowFileStoring.BxParallelField = Nothing
        Me.chkAllowFileStoring.BxParallelParentField = Nothing
        Me.chkAllowFileStoring.BxPreviousField = Me.cboDefaultTempUnit
        Me.chkAllowFileStoring.BxTableId = Nothing
        Me.chkAllowFileStoring.BxUserHidable = False
        Me.chkAllowFileStoring.Enabled = False
        Me.chkAllowFileStoring.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowFileStoring.Location = New System.Drawing.Point(10, 352)
        Me.chkAllowFileStoring.Name = "chkAllowFileStoring"
        Me.chkAllowFileStoring.Size = New System.Drawing.Size(16, 16)
        Me.chkAllowFileStoring.TabIndex = 22
        Me.chkAllowFileStoring.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lblEnhancedWorkOrderHandling
        '
        Me.lblEnhancedWorkOrderHandling.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEnhancedWorkOrderHandling.AutoEllipsis = True
        Me.lblEnhancedWorkOrderHandling.BxParallelParentField = Me.chkEnhancedWorkOrderHandling
        Me.lblEnhancedWorkOrderHandling.BxPreviousField = Nothing
        Me.lblEnhancedWorkOrderHandling.Location = New System.Drawing.Point(24, 372)
        Me.lblEnhancedWorkOrderHandling.Name = "lblEnhancedWorkOrderHandling"
        Me.lblEnhancedWorkOrderHandling.Size = New System.Drawing.Size(480, 16)
        Me.lblEnhancedWorkOrderHandling.TabIndex = 25
        Me.lblEnhancedWorkOrderHandling.Text = "Enhanced Work Order Handling"
        '
        'chkEnhancedWorkOrderHandling
        '
        Me.chkEnhancedWorkOrderHandling.BxFieldId = Nothing
        Me.chkEnhancedWorkOrderHandling.BxImportant = False
        Me.chkEnhancedWorkOrderHandling.BxLabelField = Me.lblEnhancedWorkOrderHandling
        Me.chkEnhancedWorkOrderHandling.BxParallelField = Nothing
        Me.chkEnhancedWorkOrderHandling.BxParallelParentField = Nothing
        Me.chkEnhancedWorkOrderHandling.BxPreviousField = Me.chkAllowFileStoring
        Me.chkEnhancedWorkOrderHandling.BxTableId = Nothing
        Me.chkEnhancedWorkOrderHandling.BxUserHidable = False
        Me.chkEnhancedWorkOrderHandling.Enabled = False
        Me.chkEnhancedWorkOrderHandling.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEnhancedWorkOrderHandling.Location = New System.Drawing.Point(10, 372)
        Me.chkEnhancedWorkOrderHandling.Name = "chkEnhancedWorkOrderHandling"
        Me.chkEnhancedWorkOrderHandling.Size = New System.Drawing.Size(16, 16)
        Me.chkEnhancedWorkOrderHandling.TabIndex = 24
        Me.chkEnhancedWorkOrderHandling.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lblAutomaticWorkOrderStatusUpdate
        '
        Me.lblAutomaticWorkOrderStatusUpdate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAutomaticWorkOrderStatusUpdate.AutoEllipsis = True
        Me.lblAutomaticWorkOrderStatusUpdate.BxParallelParentField = Me.chkAutomaticWorkOrderStatusUpdate
        Me.lblAutomaticWorkOrderStatusUpdate.BxPreviousField = Nothing
        Me.lblAutomaticWorkOrderStatusUpdate.Location = New System.Drawing.Point(24, 392)
        Me.lblAutomaticWorkOrderStatusUpdate.Name = "lblAutomaticWorkOrderStatusUpdate"
        Me.lblAutomaticWorkOrderStatusUpdate.Size = New System.Drawing.Size(480, 16)
        Me.lblAutomaticWorkOrderStatusUpdate.TabIndex = 27
        Me.lblAutomaticWorkOrderStatusUpdate.Text = "Automatically Update Work Order State"
        '
        'chkAutomaticWorkOrderStatusUpdate
        '
        Me.chkAutomaticWorkOrderStatusUpdate.BxFieldId = Nothing
        Me.chkAutomaticWorkOrderStatusUpdate.BxImportant = False
        Me.chkAutomaticWorkOrderStatusUpdate.BxLabelField = Me.lblAutomaticWorkOrderStatusUpdate
        Me.chkAutomaticWorkOrderStatusUpdate.BxParallelField = Nothing
        Me.chkAutomaticWorkOrderStatusUpdate.BxParallelParentField = Nothing
        Me.chkAutomaticWorkOrderStatusUpdate.BxPreviousField = Me.chkEnhancedWorkOrderHandling
        Me.chkAutomaticWorkOrderStatusUpdate.BxTableId = Nothing
        Me.chkAutomaticWorkOrderStatusUpdate.BxUserHidable = False
        Me.chkAutomaticWorkOrderStatusUpdate.Enabled = False
        Me.chkAutomaticWorkOrderStatusUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutomaticWorkOrderStatusUpdate.Location = New System.Drawing.Point(10, 392)
        Me.chkAutomaticWorkOrderStatusUpdate.Name = "chkAutomaticWorkOrderStatusUpdate"
        Me.chkAutomaticWorkOrderStatusUpdate.Size = New System.Drawing.Size(16, 16)
        Me.chkAutomaticWorkOrderStatusUpdate.TabIndex = 26
        Me.chkAutomaticWorkOrderStatusUpdate.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lblWoTriggerRule
        '
        Me.lblWoTriggerRule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWoTriggerRule.AutoEllipsis = True
        Me.lblWoTriggerRule.BxParallelParentField = Me.txtWoTriggerRuleSetting
        Me.lblWoTriggerRule.BxPreviousField = Nothing
        Me.lblWoTriggerRule.Location = New System.Drawing.Point(10, 412)
        Me.lblWoTriggerRule.Name = "lblWoTriggerRule"
        Me.lblWoTriggerRule.Size = New System.Drawing.Size(375, 17)
        Me.lblWoTriggerRule.TabIndex = 28
        Me.lblWoTriggerRule.Text = "Work Order State change is allowed when calibration is"
        '
        'txtWoTriggerRuleSetting
        '
        Me.txtWoTriggerRuleSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWoTriggerRuleSetting.BackColor = System.Drawing.SystemColors.Window
        Me.txtWoTriggerRuleSetting.BxLabelField = Me.lblWoTriggerRule
        Me.txtWoTriggerRuleSetting.BxParallelField = Nothing
        Me.txtWoTriggerRuleSetting.BxParallelParentField = Nothing
        Me.txtWoTriggerRuleSetting.BxPreviousField = Me.chkAutomaticWorkOrderStatusUpdate
        Me.txtWoTriggerRuleSetting.Enabled = False
        Me.txtWoTriggerRuleSetting.Location = New System.Drawing.Point(391, 412)
        Me.txtWoTriggerRuleSetting.MaxLength = 1
        Me.txtWoTriggerRuleSetting.Name = "txtWoTriggerRuleSetting"
        Me.txtWoTriggerRuleSetting.ReadOnly = True
        Me.txtWoTriggerRuleSetting.Size = New System.Drawing.Size(113, 20)
        Me.txtWoTriggerRuleSetting.TabIndex = 30
        '
        'lblMobileSecurityPlus
        '
        Me.lblMobileSecurityPlus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMobileSecurityPlus.AutoEllipsis = True
        Me.lblMobileSecurityPlus.BxParallelParentField = Me.chkMobileSecurityPlus
        Me.lblMobileSecurityPlus.BxPreviousField = Nothing
        Me.lblMobileSecurityPlus.Location = New System.Drawing.Point(24, 436)
        Me.lblMobileSecurityPlus.Name = "lblMobileSecurityPlus"
        Me.lblMobileSecurityPlus.Size = New System.Drawing.Size(480, 16)
        Me.lblMobileSecurityPlus.TabIndex = 32
        Me.lblMobileSecurityPlus.Text = "Mobile Security Plus"
        '
        'chkMobileSecurityPlus
        '
        Me.chkMobileSecurityPlus.BxFieldId = Nothing
        Me.chkMobileSecurityPlus.BxImportant = False
        Me.chkMobileSecurityPlus.BxLabelField = Me.lblMobileSecurityPlus
        Me.chkMobileSecurityPlus.BxParallelField = Nothing
        Me.chkMobileSecurityPlus.BxParallelParentField = Nothing
        Me.chkMobileSecurityPlus.BxPreviousField = Me.txtWoTriggerRuleSetting
        Me.chkMobileSecurityPlus.BxTableId = Nothing
        Me.chkMobileSecurityPlus.BxUserHidable = False
        Me.chkMobileSecurityPlus.Enabled = False
        Me.chkMobileSecurityPlus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMobileSecurityPlus.Location = New System.Drawing.Point(10, 436)
        Me.chkMobileSecurityPlus.Name = "chkMobileSecurityPlus"
        Me.chkMobileSecurityPlus.Size = New System.Drawing.Size(16, 16)
        Me.chkMobileSecurityPlus.TabIndex = 31
        Me.chkMobileSecurityPlus.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lblShowUTCOffset
        '
        Me.lblShowUTCOffset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblShowUTCOffset.AutoEllipsis = True
        Me.lblShowUTCOffset.BxParallelParentField = Me.chkShowUTCOffset
        Me.lblShowUTCOffset.BxPreviousField = Nothing
        Me.lblShowUTCOffset.Location = New System.Drawing.Point(24, 456)
        Me.lblShowUTCOffset.Name = "lblShowUTCOffset"
        Me.lblShowUTCOffset.Size = New System.Drawing.Size(480, 16)
        Me.lblShowUTCOffset.TabIndex = 34
        Me.lblShowUTCOffset.Text = "Show UTC offset"
        '
        'chkShowUTCOffset
        '
        Me.chkShowUTCOffset.BxFieldId = Nothing
        Me.chkShowUTCOffset.BxImportant = False
        Me.chkShowUTCOffset.BxLabelField = Me.lblShowUTCOffset
        Me.chkShowUTCOffset.BxParallelField = Nothing
        Me.chkShowUTCOffset.BxParallelParentField = Nothing
        Me.chkShowUTCOffset.BxPreviousField = Me.chkMobileSecurityPlus
        Me.chkShowUTCOffset.BxTableId = Nothing
        Me.chkShowUTCOffset.BxUserHidable = False
        Me.chkShowUTCOffset.Enabled = False
        Me.chkShowUTCOffset.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowUTCOffset.Location = New System.Drawing.Point(10, 456)
        Me.chkShowUTCOffset.Name = "chkShowUTCOffset"
        Me.chkShowUTCOffset.Size = New System.Drawing.Size(16, 16)
        Me.chkShowUTCOffset.TabIndex = 33
        Me.chkShowUTCOffset.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'cboDefaultTempUnit
        '
        Me.cboDefaultTempUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDefaultTempUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboDefaultTempUnit.BxEditable = False
        Me.cboDefaultTempUnit.BxFieldId = ""
        Me.cboDefaultTempUnit.BxImportant = False
        Me.cboDefaultTempUnit.BxItemAddNew = False
        Me.cboDefaultTempUnit.BxItemInFilterMode = False
        Me.cboDefaultTempUnit.BxItemNothing = False
        Me.cboDefaultTempUnit.BxLabelField = Nothing
        Me.cboDefaultTempUnit.BxListSource = Me.TempUnitList1
        Me.cboDefaultTempUnit.BxParallelField = Nothing
        Me.cboDefaultTempUnit.BxParallelParentField = Nothing
        Me.cboDefaultTempUnit.BxPreviousField = Me.lblDefaultTempUnit
        Me.cboDefaultTempUnit.BxTableId = ""
        Me.cboDefaultTempUnit.BxUserHidable = False
        Me.cboDefaultTempUnit.DiscardUpdate = False
        Me.cboDefaultTempUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultTempUnit.Enabled = False
        Me.cboDefaultTempUnit.ItemHeight = 13
        Me.cboDefaultTempUnit.Location = New System.Drawing.Point(10, 327)
        Me.cboDefaultTempUnit.Name = "cboDefaultTempUnit"
        Me.cboDefaultTempUnit.Size = New System.Drawing.Size(494, 21)
        Me.cboDefaultTempUnit.TabIndex = 21
        Me.cboDefaultTempUnit.Visible = False
        '
        'TempUnitList1
        '
        Me.TempUnitList1.Quantity = CType(-3, ValtaRa.Constants.Quantities)
        Me.TempUnitList1.QuantityCode = -3
        Me.TempUnitList1.Session = Nothing
        Me.TempUnitList1.SourceDataChangedTimeStamp = New Date(2006, 8, 28, 10, 9, 9, 883)
        '
        'cboDefaultModuleQuery
        '
        Me.cboDefaultModuleQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDefaultModuleQuery.BackColor = System.Drawing.SystemColors.Window
        Me.cboDefaultModuleQuery.BxEditable = False
        Me.cboDefaultModuleQuery.BxFieldId = ""
        Me.cboDefaultModuleQuery.BxImportant = False
        Me.cboDefaultModuleQuery.BxItemAddNew = False
        Me.cboDefaultModuleQuery.BxItemInFilterMode = False
        Me.cboDefaultModuleQuery.BxItemNothing = False
        Me.cboDefaultModuleQuery.BxLabelField = Nothing
        Me.cboDefaultModuleQuery.BxListSource = Me.CalibratorModuleQueryList1
        Me.cboDefaultModuleQuery.BxParallelField = Nothing
        Me.cboDefaultModuleQuery.BxParallelParentField = Nothing
        Me.cboDefaultModuleQuery.BxPreviousField = Me.lblDefaultModuleQuery
        Me.cboDefaultModuleQuery.BxTableId = ""
        Me.cboDefaultModuleQuery.BxUserHidable = False
        Me.cboDefaultModuleQuery.DiscardUpdate = False
        Me.cboDefaultModuleQuery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultModuleQuery.Enabled = False
        Me.cboDefaultModuleQuery.ItemHeight = 13
        Me.cboDefaultModuleQuery.Location = New System.Drawing.Point(10, 153)
        Me.cboDefaultModuleQuery.Name = "cboDefaultModuleQuery"
        Me.cboDefaultModuleQuery.Size = New System.Drawing.Size(494, 21)
        Me.cboDefaultModuleQuery.TabIndex = 7
        '
        'CalibratorModuleQueryList1
        '
        Me.CalibratorModuleQueryList1.Session = Nothing
        Me.CalibratorModuleQueryList1.SourceDataChangedTimeStamp = New Date(2006, 8, 28, 10, 9, 9, 867)
        '
        'cboDefaultCalibratorQuery
        '
        Me.cboDefaultCalibratorQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDefaultCalibratorQuery.BackColor = System.Drawing.SystemColors.Window
        Me.cboDefaultCalibratorQuery.BxEditable = False
        Me.cboDefaultCalibratorQuery.BxFieldId = ""
        Me.cboDefaultCalibratorQuery.BxImportant = False
        Me.cboDefaultCalibratorQuery.BxItemAddNew = False
        Me.cboDefaultCalibratorQuery.BxItemInFilterMode = False
        Me.cboDefaultCalibratorQuery.BxItemNothing = False
        Me.cboDefaultCalibratorQuery.BxLabelField = Nothing
        Me.cboDefaultCalibratorQuery.BxListSource = Me.CalibratorQueryList1
        Me.cboDefaultCalibratorQuery.BxParallelField = Nothing
        Me.cboDefaultCalibratorQuery.BxParallelParentField = Nothing
        Me.cboDefaultCalibratorQuery.BxPreviousField = Me.lblDefaultCalibratorQuery
        Me.cboDefaultCalibratorQuery.BxTableId = ""
        Me.cboDefaultCalibratorQuery.BxUserHidable = False
        Me.cboDefaultCalibratorQuery.DiscardUpdate = False
        Me.cboDefaultCalibratorQuery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultCalibratorQuery.Enabled = False
        Me.cboDefaultCalibratorQuery.ItemHeight = 13
        Me.cboDefaultCalibratorQuery.Location = New System.Drawing.Point(10, 111)
        Me.cboDefaultCalibratorQuery.Name = "cboDefaultCalibratorQuery"
        Me.cboDefaultCalibratorQuery.Size = New System.Drawing.Size(494, 21)
        Me.cboDefaultCalibratorQuery.TabIndex = 5
        '
        'CalibratorQueryList1
        '
        Me.CalibratorQueryList1.Session = Nothing
        Me.CalibratorQueryList1.SourceDataChangedTimeStamp = New Date(2006, 8, 28, 10, 9, 9, 851)
        '
        'cboDefaultDevQuery
        '
        Me.cboDefaultDevQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDefaultDevQuery.BackColor = System.Drawing.SystemColors.Window
        Me.cboDefaultDevQuery.BxEditable = False
        Me.cboDefaultDevQuery.BxFieldId = ""
        Me.cboDefaultDevQuery.BxImportant = False
        Me.cboDefaultDevQuery.BxItemAddNew = False
        Me.cboDefaultDevQuery.BxItemInFilterMode = False
        Me.cboDefaultDevQuery.BxItemNothing = False
        Me.cboDefaultDevQuery.BxLabelField = Nothing
        Me.cboDefaultDevQuery.BxListSource = Me.DevQueryList1
        Me.cboDefaultDevQuery.BxParallelField = Nothing
        Me.cboDefaultDevQuery.BxParallelParentField = Nothing
        Me.cboDefaultDevQuery.BxPreviousField = Me.lblDefaultDevQuery
        Me.cboDefaultDevQuery.BxTableId = ""
        Me.cboDefaultDevQuery.BxUserHidable = False
        Me.cboDefaultDevQuery.DiscardUpdate = False
        Me.cboDefaultDevQuery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultDevQuery.Enabled = False
        Me.cboDefaultDevQuery.ItemHeight = 13
        Me.cboDefaultDevQuery.Location = New System.Drawing.Point(10, 69)
        Me.cboDefaultDevQuery.Name = "cboDefaultDevQuery"
        Me.cboDefaultDevQuery.Size = New System.Drawing.Size(494, 21)
        Me.cboDefaultDevQuery.TabIndex = 3
        '
        'DevQueryList1
        '
        Me.DevQueryList1.Session = Nothing
        Me.DevQueryList1.SourceDataChangedTimeStamp = New Date(2006, 8, 28, 10, 9, 9, 805)
        '
        'cboStartUpQuery
        '
        Me.cboStartUpQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStartUpQuery.BackColor = System.Drawing.SystemColors.Window
        Me.cboStartUpQuery.BxEditable = False
        Me.cboStartUpQuery.BxFieldId = ""
        Me.cboStartUpQuery.BxImportant = False
        Me.cboStartUpQuery.BxItemAddNew = False
        Me.cboStartUpQuery.BxItemInFilterMode = False
        Me.cboStartUpQuery.BxItemNothing = False
        Me.cboStartUpQuery.BxLabelField = Nothing
        Me.cboStartUpQuery.BxListSource = Me.PosQueryList1
        Me.cboStartUpQuery.BxParallelField = Nothing
        Me.cboStartUpQuery.BxParallelParentField = Nothing
        Me.cboStartUpQuery.BxPreviousField = Me.lblStartUpQuery
        Me.cboStartUpQuery.BxTableId = ""
        Me.cboStartUpQuery.BxUserHidable = False
        Me.cboStartUpQuery.DiscardUpdate = False
        Me.cboStartUpQuery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartUpQuery.Enabled = False
        Me.cboStartUpQuery.ItemHeight = 13
        Me.cboStartUpQuery.Location = New System.Drawing.Point(10, 27)
        Me.cboStartUpQuery.Name = "cboStartUpQuery"
        Me.cboStartUpQuery.Size = New System.Drawing.Size(494, 21)
        Me.cboStartUpQuery.TabIndex = 1
        '
        'PosQueryList1
        '
        Me.PosQueryList1.Session = Nothing
        Me.PosQueryList1.SourceDataChangedTimeStamp = New Date(2006, 8, 28, 10, 9, 9, 680)
        '
        'OptGeneralSettings
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblShowUTCOffset)
        Me.Controls.Add(Me.chkShowUTCOffset)
        Me.Controls.Add(Me.lblMobileSecurityPlus)
        Me.Controls.Add(Me.chkMobileSecurityPlus)
        Me.Controls.Add(Me.txtWoTriggerRuleSetting)
        Me.Controls.Add(Me.lblWoTriggerRule)
        Me.Controls.Add(Me.lblAutomaticWorkOrderStatusUpdate)
        Me.Controls.Add(Me.chkAutomaticWorkOrderStatusUpdate)
        Me.Controls.Add(Me.lblEnhancedWorkOrderHandling)
        Me.Controls.Add(Me.chkEnhancedWorkOrderHandling)
        Me.Controls.Add(Me.lblAllowFileStoring)
        Me.Controls.Add(Me.chkAllowFileStoring)
        Me.Controls.Add(Me.lblAutomaticCheckOut)
        Me.Controls.Add(Me.chkAutomaticCheckOut)
        Me.Controls.Add(Me.txtMaxItemsInTrees)
        Me.Controls.Add(Me.lblMaxItemsInTrees)
        Me.Controls.Add(Me.lblRememberPlantSelection)
        Me.Controls.Add(Me.chkRemeberPlantSelection)
        Me.Controls.Add(Me.txtPlantLevelNumber)
        Me.Controls.Add(Me.lblPlantLevelNumber)
        Me.Controls.Add(Me.lblAutomaticRefresh)
        Me.Controls.Add(Me.chkAutomaticRefresh)
        Me.Controls.Add(Me.txtPlantPathSeparator)
        Me.Controls.Add(Me.lblPlantPathSeparator)
        Me.Controls.Add(Me.cboDefaultTempUnit)
        Me.Controls.Add(Me.lblDefaultTempUnit)
        Me.Controls.Add(Me.cboDefaultModuleQuery)
        Me.Controls.Add(Me.lblDefaultModuleQuery)
        Me.Controls.Add(Me.cboDefaultCalibratorQuery)
        Me.Controls.Add(Me.lblDefaultCalibratorQuery)
        Me.Controls.Add(Me.cboDefaultDevQuery)
        Me.Controls.Add(Me.lblDefaultDevQuery)
        Me.Controls.Add(Me.cboStartUpQuery)
        Me.Controls.Add(Me.lblStartUpQuery)
        Me.Name = "OptGeneralSettings"
        Me.Size = New System.Drawing.Size(516, 482)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents cboStartUpQuery As RenmeNia.DtComboBox
    Friend WithEvents lblStartUpQuery As JalriZo.Label
    Friend WithEvents PosQueryList1 As BrideLia.DataAware.PosQueryList
    Protected WithEvents cboDefaultDevQuery As RenmeNia.DtComboBox
    Friend WithEvents lblDefaultDevQuery As JalriZo.Label
    Friend WithEvents DevQueryList1 As BrideLia.DataAware.DevQueryList
    Protected WithEvents cboDefaultCalibratorQuery As RenmeNia.DtComboBox
    Friend WithEvents lblDefaultCalibratorQuery As JalriZo.Label
    Protected WithEvents cboDefaultModuleQuery As RenmeNia.DtComboBox
    Friend WithEvents lblDefaultModuleQuery As JalriZo.Label
    Friend WithEvents CalibratorQueryList1 As BrideLia.DataAware.CalibratorQueryList
    Friend WithEvents CalibratorModuleQueryList1 As BrideLia.DataAware.CalibratorModuleQueryList
    Protected WithEvents cboDefaultTempUnit As RenmeNia.DtComboBox
    Friend WithEvents lblDefaultTempUnit As JalriZo.Label
    Friend WithEvents TempUnitList1 As BrideLia.DataAware.UnitList
    Friend WithEvents lblPlantPathSeparator As JalriZo.Label
    Friend WithEvents txtPlantPathSeparator As RenmeNia.DtTextBox
    Friend WithEvents lblAutomaticRefresh As JalriZo.Label
    Friend WithEvents chkAutomaticRefresh As RenmeNia.DtCheckBox
    Friend WithEvents lblPlantLevelNumber As JalriZo.Label
    Friend WithEvents txtPlantLevelNumber As RenmeNia.DtTextBox
    Friend WithEvents lblRememberPlantSelection As JalriZo.Label
    Friend WithEvents chkRemeberPlantSelection As RenmeNia.DtCheckBox
    Friend WithEvents txtMaxItemsInTrees As RenmeNia.DtTextBox
    Friend WithEvents chkAutomaticCheckOut As RenmeNia.DtCheckBox
    Friend WithEvents lblAutomaticCheckOut As JalriZo.Label
    Friend WithEvents lblAllowFileStoring As JalriZo.Label
    Friend WithEvents chkAllowFileStoring As RenmeNia.DtCheckBox
    Friend WithEvents lblEnhancedWorkOrderHandling As JalriZo.Label
    Friend WithEvents chkEnhancedWorkOrderHandling As RenmeNia.DtCheckBox
    Friend WithEvents lblAutomaticWorkOrderStatusUpdate As JalriZo.Label
    Friend WithEvents chkAutomaticWorkOrderStatusUpdate As RenmeNia.DtCheckBox
    Friend WithEvents lblWoTriggerRule As JalriZo.Label
    Friend WithEvents txtWoTriggerRuleSetting As AlmeTor.TextBox
    Friend WithEvents lblMobileSecurityPlus As JalriZo.Label
    Friend WithEvents chkMobileSecurityPlus As RenmeNia.DtCheckBox
    Friend WithEvents lblShowUTCOffset As JalriZo.Label
    Friend WithEvents chkShowUTCOffset As RenmeNia.DtCheckBox
    Friend WithEvents lblMaxItemsInTrees As JalriZo.Label
End Class
End Namespace
