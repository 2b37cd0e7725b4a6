Namespace DataForm
Partial Class ResultFilterView
    Inherits RenmeNia.DtViewWithFilterBase

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            UserList1.Dispose()
            CalibratorList1.Dispose()
            CalibratorModuleList1.Dispose()
            SignStatusList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Protected WithEvents chkFreeCheck5 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck5 As AlmeTor.Label
    Protected WithEvents chkFreeCheck4 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck4 As AlmeTor.Label
    Protected WithEvents chkFreeCheck3 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck3 As AlmeTor.Label
    Protected WithEvents chkFreeCheck2 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck2 As AlmeTor.Label
    Protected WithEvents chkFreeCheck1 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck1 As AlmeTor.Label
    Protected WithEvents txtFree5 As RenmeNia.DtTextBox
    Protected WithEvents lblFree5 As AlmeTor.Label
    Protected WithEvents lblFree3 As AlmeTor.Label
    Protected WithEvents lblFree2 As AlmeTor.Label
    Protected WithEvents lblFree1 As AlmeTor.Label
    Protected WithEvents txtFree4 As RenmeNia.DtTextBox
    Protected WithEvents lblFree4 As AlmeTor.Label
    Protected WithEvents txtFree3 As RenmeNia.DtTextBox
    Protected WithEvents txtFree2 As RenmeNia.DtTextBox
    Protected WithEvents txtFree1 As RenmeNia.DtTextBox
    Protected WithEvents lblCertificate As AlmeTor.Label
    Protected WithEvents lblCalibrationTime As JalriZo.Label
    Protected WithEvents txtCertificate As RenmeNia.DtTextBox
    Protected WithEvents lblCalNote As AlmeTor.Label
    Protected WithEvents txtWorkTime As RenmeNia.DtTextBox
    Protected WithEvents lblWorkTime As AlmeTor.Label
    Protected WithEvents chkPassed As RenmeNia.DtCheckBox
    Protected WithEvents lblPassed As JalriZo.Label
    Protected WithEvents cboCalibrator As RenmeNia.DtComboBox
    Protected WithEvents lblCalibrator As JalriZo.Label
    Protected WithEvents txtCalNote As RenmeNia.DtTextBox
    Protected WithEvents lblModule As JalriZo.Label
    Protected WithEvents cboModule As RenmeNia.DtComboBox
    Protected WithEvents lblPerson As JalriZo.Label
    Protected WithEvents cboPerson As RenmeNia.DtComboBox
    Friend WithEvents DtFromCalTime As RenmeNia.DtDateControl
    Friend WithEvents DtToCalTime As RenmeNia.DtDateControl
    Protected WithEvents lblViiva As AlmeTor.Label
    Protected WithEvents UserList1 As BrideLia.DataAware.GroupUserList
    Protected WithEvents CalibratorList1 As BrideLia.DataAware.CalibratorModuleList
    Protected WithEvents CalibratorModuleList1 As BrideLia.DataAware.CalibratorModuleList


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblWorkTime = New AlmeTor.Label()
        Me.txtWorkTime = New RenmeNia.DtTextBox()
        Me.chkPassed = New RenmeNia.DtCheckBox()
        Me.lblPassed = New JalriZo.Label()
        Me.txtCertificate = New RenmeNia.DtTextBox()
        Me.lblCertificate = New AlmeTor.Label()
        Me.cboPerson = New RenmeNia.DtComboBox()
        Me.lblPerson = New JalriZo.Label()
        Me.UserList1 = New BrideLia.DataAware.GroupUserList()
        Me.DtFromCalTime = New RenmeNia.DtDateControl()
        Me.lblCalibrationTime = New JalriZo.Label()
        Me.DtToCalTime = New RenmeNia.DtDateControl()
        Me.lblViiva = New AlmeTor.Label()
        Me.cboCalibrator = New RenmeNia.DtComboBox()
        Me.lblCalibrator = New JalriZo.Label()
        Me.CalibratorList1 = New BrideLia.DataAware.CalibratorModuleList()
        Me.chkValidEvent = New RenmeNia.DtCheckBox()
        Me.lblValidResult = New AlmeTor.Label()
        Me.txtCalNote = New RenmeNia.DtTextBox()
        Me.lblCalNote = New AlmeTor.Label()
        Me.cboModule = New RenmeNia.DtComboBox()
        Me.lblModule = New JalriZo.Label()
        Me.CalibratorModuleList1 = New BrideLia.DataAware.CalibratorModuleList()
        Me.chkFreeCheck5 = New RenmeNia.DtCheckBox()
        Me.lblFreeCheck5 = New AlmeTor.Label()
        Me.chkFreeCheck4 = New RenmeNia.DtCheckBox()
        Me.lblFreeCheck4 = New AlmeTor.Label()
        Me.chkFreeCheck3 = New RenmeNia.DtCheckBox()
        Me.lblFreeCheck3 = New AlmeTor.Label()
        Me.chkFreeCheck2 = New RenmeNia.DtCheckBox()
        Me.lblFreeCheck2 = New AlmeTor.Label()
        Me.chkFreeCheck1 = New RenmeNia.DtCheckBox()
        Me.lblFreeCheck1 = New AlmeTor.Label()
        Me.txtFree5 = New RenmeNia.DtTextBox()
        Me.lblFree5 = New AlmeTor.Label()
        Me.txtFree4 = New RenmeNia.DtTextBox()
        Me.lblFree4 = New AlmeTor.Label()
        Me.txtFree3 = New RenmeNia.DtTextBox()
        Me.lblFree3 = New AlmeTor.Label()
        Me.txtFree2 = New RenmeNia.DtTextBox()
        Me.lblFree2 = New AlmeTor.Label()
        Me.txtFree1 = New RenmeNia.DtTextBox()
        Me.lblFree1 = New AlmeTor.Label()
        Me.chkCompleteCalibration = New RenmeNia.DtCheckBox()
        Me.lblIncompleteCalibration = New AlmeTor.Label()
        Me.chkApproved = New RenmeNia.DtCheckBox()
        Me.lblApproved = New JalriZo.Label()
        Me.cboSignStatus = New RenmeNia.DtComboBox()
        Me.lblSignStatus = New JalriZo.Label()
        Me.SignStatusList = New BrideLia.DataAware.GeneralListBuilder()
        Me.chkSearchCalHistory = New RenmeNia.DtCheckBox()
        Me.lblSearchCalHistory = New JalriZo.Label()
        Me.chkAsLeft = New RenmeNia.DtCheckBox()
        Me.lblAsLeft = New JalriZo.Label()
        Me.chkAsFound = New RenmeNia.DtCheckBox()
        Me.lblAsFound = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'lblWorkTime
        '
        Me.lblWorkTime.BxParallelParentField = Me.txtWorkTime
        Me.lblWorkTime.BxPreviousField = Nothing
        Me.lblWorkTime.Location = New System.Drawing.Point(8, 121)
        Me.lblWorkTime.Name = "lblWorkTime"
        Me.lblWorkTime.Size = New System.Drawing.Size(200, 20)
        Me.lblWorkTime.TabIndex = 10
        Me.lblWorkTime.Text = "Time spent (h)"
        '
        'txtWorkTime
        '
        Me.txtWorkTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWorkTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtWorkTime.BxDblClickNotepad = False
        Me.txtWorkTime.BxFieldId = "WORKTIMEUSED"
        Me.txtWorkTime.BxImportant = False
        Me.txtWorkTime.BxLabelField = Me.lblWorkTime
        Me.txtWorkTime.BxParallelField = Nothing
        Me.txtWorkTime.BxParallelParentField = Nothing
        Me.txtWorkTime.BxPreviousField = Me.chkPassed
        Me.txtWorkTime.BxTableId = "CALREPEATHISTORY"
        Me.txtWorkTime.BxUserHidable = True
        Me.txtWorkTime.Enabled = False
        Me.txtWorkTime.Location = New System.Drawing.Point(208, 121)
        Me.txtWorkTime.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtWorkTime.Name = "txtWorkTime"
        Me.txtWorkTime.ReadOnly = True
        Me.txtWorkTime.Size = New System.Drawing.Size(392, 20)
        Me.txtWorkTime.TabIndex = 11
        '
        'chkPassed
        '
        Me.chkPassed.BxFieldId = "CALPASSED"
        Me.chkPassed.BxImportant = False
        Me.chkPassed.BxLabelField = Me.lblPassed
        Me.chkPassed.BxParallelField = Nothing
        Me.chkPassed.BxParallelParentField = Nothing
        Me.chkPassed.BxPreviousField = Me.txtCertificate
        Me.chkPassed.BxTableId = "CALREPEATHISTORY"
        Me.chkPassed.BxUserHidable = True
        Me.chkPassed.Enabled = False
        Me.chkPassed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPassed.Location = New System.Drawing.Point(208, 101)
        Me.chkPassed.Name = "chkPassed"
        Me.chkPassed.Size = New System.Drawing.Size(16, 16)
        Me.chkPassed.TabIndex = 9
        '
        'lblPassed
        '
        Me.lblPassed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPassed.AutoEllipsis = True
        Me.lblPassed.BxParallelParentField = Me.chkPassed
        Me.lblPassed.BxPreviousField = Nothing
        Me.lblPassed.Location = New System.Drawing.Point(8, 101)
        Me.lblPassed.Name = "lblPassed"
        Me.lblPassed.Size = New System.Drawing.Size(200, 20)
        Me.lblPassed.TabIndex = 8
        Me.lblPassed.Text = "Calibration Passed"
        '
        'txtCertificate
        '
        Me.txtCertificate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCertificate.BackColor = System.Drawing.SystemColors.Window
        Me.txtCertificate.BxDblClickNotepad = False
        Me.txtCertificate.BxFieldId = "CERTIFICATENO"
        Me.txtCertificate.BxImportant = False
        Me.txtCertificate.BxLabelField = Me.lblCertificate
        Me.txtCertificate.BxParallelField = Nothing
        Me.txtCertificate.BxParallelParentField = Nothing
        Me.txtCertificate.BxPreviousField = Me.cboPerson
        Me.txtCertificate.BxTableId = "EVENTHISTORY"
        Me.txtCertificate.BxUserHidable = True
        Me.txtCertificate.Enabled = False
        Me.txtCertificate.Location = New System.Drawing.Point(208, 77)
        Me.txtCertificate.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtCertificate.Name = "txtCertificate"
        Me.txtCertificate.ReadOnly = True
        Me.txtCertificate.Size = New System.Drawing.Size(392, 20)
        Me.txtCertificate.TabIndex = 7
        '
        'lblCertificate
        '
        Me.lblCertificate.BxParallelParentField = Me.txtCertificate
        Me.lblCertificate.BxPreviousField = Nothing
        Me.lblCertificate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCertificate.Location = New System.Drawing.Point(8, 77)
        Me.lblCertificate.Name = "lblCertificate"
        Me.lblCertificate.Size = New System.Drawing.Size(200, 20)
        Me.lblCertificate.TabIndex = 6
        Me.lblCertificate.Text = "Certificate number"
        '
        'cboPerson
        '
        Me.cboPerson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPerson.BackColor = System.Drawing.SystemColors.Window
        Me.cboPerson.BxEditable = False
        Me.cboPerson.BxFieldId = ""
        Me.cboPerson.BxImportant = False
        Me.cboPerson.BxItemAddNew = False
        Me.cboPerson.BxItemInFilterMode = False
        Me.cboPerson.BxItemNothing = True
        Me.cboPerson.BxLabelField = Me.lblPerson
        Me.cboPerson.BxListSource = Me.UserList1
        Me.cboPerson.BxParallelField = Nothing
        Me.cboPerson.BxParallelParentField = Nothing
        Me.cboPerson.BxPreviousField = Nothing
        Me.cboPerson.BxTableId = ""
        Me.cboPerson.BxUserHidable = True
        Me.cboPerson.DiscardUpdate = False
        Me.cboPerson.Enabled = False
        Me.cboPerson.ItemHeight = 13
        Me.cboPerson.Location = New System.Drawing.Point(208, 52)
        Me.cboPerson.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboPerson.Name = "cboPerson"
        Me.cboPerson.Size = New System.Drawing.Size(392, 21)
        Me.cboPerson.TabIndex = 5
        '
        'lblPerson
        '
        Me.lblPerson.AutoEllipsis = True
        Me.lblPerson.BxParallelParentField = Me.cboPerson
        Me.lblPerson.BxPreviousField = Nothing
        Me.lblPerson.Location = New System.Drawing.Point(8, 52)
        Me.lblPerson.Name = "lblPerson"
        Me.lblPerson.Size = New System.Drawing.Size(200, 20)
        Me.lblPerson.TabIndex = 4
        Me.lblPerson.Text = "Calibrated by"
        '
        'UserList1
        '
        Me.UserList1.AllUsers = True
        Me.UserList1.Group = Nothing
        Me.UserList1.InGroup = False
        Me.UserList1.Session = Nothing
        Me.UserList1.SourceDataChangedTimeStamp = New Date(2004, 12, 22, 9, 48, 36, 54)
        '
        'DtFromCalTime
        '
        Me.DtFromCalTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtFromCalTime.BxFieldId = ""
        Me.DtFromCalTime.BxImportant = False
        Me.DtFromCalTime.BxLabelField = Me.lblCalibrationTime
        Me.DtFromCalTime.BxParallelField = Me.DtToCalTime
        Me.DtFromCalTime.BxParallelParentField = Nothing
        Me.DtFromCalTime.BxPreviousField = Nothing
        Me.DtFromCalTime.BxTableId = ""
        Me.DtFromCalTime.BxUserHidable = True
        Me.DtFromCalTime.EditEnabled = False
        Me.DtFromCalTime.Location = New System.Drawing.Point(208, 24)
        Me.DtFromCalTime.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtFromCalTime.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtFromCalTime.Name = "DtFromCalTime"
        Me.DtFromCalTime.Size = New System.Drawing.Size(188, 20)
        Me.DtFromCalTime.TabIndex = 1
        '
        'lblCalibrationTime
        '
        Me.lblCalibrationTime.AutoEllipsis = True
        Me.lblCalibrationTime.BxParallelParentField = Me.DtFromCalTime
        Me.lblCalibrationTime.BxPreviousField = Nothing
        Me.lblCalibrationTime.Location = New System.Drawing.Point(8, 24)
        Me.lblCalibrationTime.Name = "lblCalibrationTime"
        Me.lblCalibrationTime.Size = New System.Drawing.Size(200, 20)
        Me.lblCalibrationTime.TabIndex = 0
        Me.lblCalibrationTime.Text = "Calibration time"
        '
        'DtToCalTime
        '
        Me.DtToCalTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtToCalTime.BxFieldId = ""
        Me.DtToCalTime.BxImportant = False
        Me.DtToCalTime.BxLabelField = Me.lblViiva
        Me.DtToCalTime.BxParallelField = Nothing
        Me.DtToCalTime.BxParallelParentField = Me.DtFromCalTime
        Me.DtToCalTime.BxPreviousField = Nothing
        Me.DtToCalTime.BxTableId = ""
        Me.DtToCalTime.BxUserHidable = True
        Me.DtToCalTime.EditEnabled = False
        Me.DtToCalTime.Location = New System.Drawing.Point(412, 24)
        Me.DtToCalTime.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtToCalTime.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtToCalTime.Name = "DtToCalTime"
        Me.DtToCalTime.Size = New System.Drawing.Size(188, 20)
        Me.DtToCalTime.TabIndex = 3
        '
        'lblViiva
        '
        Me.lblViiva.BxParallelParentField = Me.DtToCalTime
        Me.lblViiva.BxPreviousField = Nothing
        Me.lblViiva.Location = New System.Drawing.Point(398, 24)
        Me.lblViiva.Name = "lblViiva"
        Me.lblViiva.Size = New System.Drawing.Size(10, 20)
        Me.lblViiva.TabIndex = 2
        Me.lblViiva.Text = "-"
        '
        'cboCalibrator
        '
        Me.cboCalibrator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCalibrator.BackColor = System.Drawing.SystemColors.Window
        Me.cboCalibrator.BxEditable = False
        Me.cboCalibrator.BxFieldId = ""
        Me.cboCalibrator.BxImportant = False
        Me.cboCalibrator.BxItemAddNew = False
        Me.cboCalibrator.BxItemInFilterMode = False
        Me.cboCalibrator.BxItemNothing = True
        Me.cboCalibrator.BxLabelField = Me.lblCalibrator
        Me.cboCalibrator.BxListSource = Me.CalibratorList1
        Me.cboCalibrator.BxParallelField = Nothing
        Me.cboCalibrator.BxParallelParentField = Nothing
        Me.cboCalibrator.BxPreviousField = Me.txtWorkTime
        Me.cboCalibrator.BxTableId = ""
        Me.cboCalibrator.BxUserHidable = True
        Me.cboCalibrator.DiscardUpdate = False
        Me.cboCalibrator.Enabled = False
        Me.cboCalibrator.ItemHeight = 13
        Me.cboCalibrator.Location = New System.Drawing.Point(208, 145)
        Me.cboCalibrator.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboCalibrator.Name = "cboCalibrator"
        Me.cboCalibrator.Size = New System.Drawing.Size(392, 21)
        Me.cboCalibrator.TabIndex = 13
        '
        'lblCalibrator
        '
        Me.lblCalibrator.AutoEllipsis = True
        Me.lblCalibrator.BxParallelParentField = Me.cboCalibrator
        Me.lblCalibrator.BxPreviousField = Nothing
        Me.lblCalibrator.Location = New System.Drawing.Point(8, 145)
        Me.lblCalibrator.Name = "lblCalibrator"
        Me.lblCalibrator.Size = New System.Drawing.Size(200, 20)
        Me.lblCalibrator.TabIndex = 12
        Me.lblCalibrator.Text = "Calibrator"
        '
        'CalibratorList1
        '
        Me.CalibratorList1.Calibrator = True
        Me.CalibratorList1.Session = Nothing
        Me.CalibratorList1.SourceDataChangedTimeStamp = New Date(2004, 12, 22, 9, 48, 36, 224)
        '
        'chkValidEvent
        '
        Me.chkValidEvent.BxFieldId = "ISVALIDEVENT"
        Me.chkValidEvent.BxImportant = False
        Me.chkValidEvent.BxLabelField = Me.lblValidResult
        Me.chkValidEvent.BxParallelField = Nothing
        Me.chkValidEvent.BxParallelParentField = Nothing
        Me.chkValidEvent.BxPreviousField = Me.txtCalNote
        Me.chkValidEvent.BxTableId = "EVENTHISTORY"
        Me.chkValidEvent.BxUserHidable = True
        Me.chkValidEvent.Enabled = False
        Me.chkValidEvent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkValidEvent.Location = New System.Drawing.Point(208, 259)
        Me.chkValidEvent.Name = "chkValidEvent"
        Me.chkValidEvent.Size = New System.Drawing.Size(16, 16)
        Me.chkValidEvent.TabIndex = 19
        '
        'lblValidResult
        '
        Me.lblValidResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValidResult.BxParallelParentField = Me.chkValidEvent
        Me.lblValidResult.BxPreviousField = Nothing
        Me.lblValidResult.Location = New System.Drawing.Point(8, 259)
        Me.lblValidResult.Name = "lblValidResult"
        Me.lblValidResult.Size = New System.Drawing.Size(200, 20)
        Me.lblValidResult.TabIndex = 18
        Me.lblValidResult.Text = "Valid Result"
        '
        'txtCalNote
        '
        Me.txtCalNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtCalNote.BxDblClickNotepad = True
        Me.txtCalNote.BxFieldId = "CALNOTE"
        Me.txtCalNote.BxImportant = False
        Me.txtCalNote.BxLabelField = Me.lblCalNote
        Me.txtCalNote.BxParallelField = Nothing
        Me.txtCalNote.BxParallelParentField = Nothing
        Me.txtCalNote.BxPreviousField = Me.cboModule
        Me.txtCalNote.BxTableId = "CALREPEATHISTORY"
        Me.txtCalNote.BxUserHidable = True
        Me.txtCalNote.Enabled = False
        Me.txtCalNote.Location = New System.Drawing.Point(208, 195)
        Me.txtCalNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtCalNote.Multiline = True
        Me.txtCalNote.Name = "txtCalNote"
        Me.txtCalNote.ReadOnly = True
        Me.txtCalNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCalNote.Size = New System.Drawing.Size(392, 60)
        Me.txtCalNote.TabIndex = 17
        '
        'lblCalNote
        '
        Me.lblCalNote.BxParallelParentField = Me.txtCalNote
        Me.lblCalNote.BxPreviousField = Nothing
        Me.lblCalNote.Location = New System.Drawing.Point(8, 195)
        Me.lblCalNote.Name = "lblCalNote"
        Me.lblCalNote.Size = New System.Drawing.Size(200, 20)
        Me.lblCalNote.TabIndex = 16
        Me.lblCalNote.Text = "Calibration Note"
        '
        'cboModule
        '
        Me.cboModule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModule.BackColor = System.Drawing.SystemColors.Window
        Me.cboModule.BxEditable = False
        Me.cboModule.BxFieldId = ""
        Me.cboModule.BxImportant = False
        Me.cboModule.BxItemAddNew = False
        Me.cboModule.BxItemInFilterMode = False
        Me.cboModule.BxItemNothing = True
        Me.cboModule.BxLabelField = Me.lblModule
        Me.cboModule.BxListSource = Me.CalibratorModuleList1
        Me.cboModule.BxParallelField = Nothing
        Me.cboModule.BxParallelParentField = Nothing
        Me.cboModule.BxPreviousField = Me.cboCalibrator
        Me.cboModule.BxTableId = ""
        Me.cboModule.BxUserHidable = True
        Me.cboModule.DiscardUpdate = False
        Me.cboModule.Enabled = False
        Me.cboModule.ItemHeight = 13
        Me.cboModule.Location = New System.Drawing.Point(208, 170)
        Me.cboModule.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboModule.Name = "cboModule"
        Me.cboModule.Size = New System.Drawing.Size(392, 21)
        Me.cboModule.TabIndex = 15
        '
        'lblModule
        '
        Me.lblModule.AutoEllipsis = True
        Me.lblModule.BxParallelParentField = Me.cboModule
        Me.lblModule.BxPreviousField = Nothing
        Me.lblModule.Location = New System.Drawing.Point(8, 170)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(200, 20)
        Me.lblModule.TabIndex = 14
        Me.lblModule.Text = "Module"
        '
        'CalibratorModuleList1
        '
        Me.CalibratorModuleList1.Calibrator = False
        Me.CalibratorModuleList1.Session = Nothing
        Me.CalibratorModuleList1.SourceDataChangedTimeStamp = New Date(2004, 12, 22, 9, 48, 36, 254)
        '
        'chkFreeCheck5
        '
        Me.chkFreeCheck5.BxFieldId = "UFBOOLEAN5"
        Me.chkFreeCheck5.BxImportant = False
        Me.chkFreeCheck5.BxLabelField = Me.lblFreeCheck5
        Me.chkFreeCheck5.BxParallelField = Nothing
        Me.chkFreeCheck5.BxParallelParentField = Nothing
        Me.chkFreeCheck5.BxPreviousField = Me.chkFreeCheck4
        Me.chkFreeCheck5.BxTableId = "CALREPEATHISTORY"
        Me.chkFreeCheck5.BxUserHidable = True
        Me.chkFreeCheck5.Enabled = False
        Me.chkFreeCheck5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck5.Location = New System.Drawing.Point(208, 499)
        Me.chkFreeCheck5.Name = "chkFreeCheck5"
        Me.chkFreeCheck5.Size = New System.Drawing.Size(24, 16)
        Me.chkFreeCheck5.TabIndex = 39
        '
        'lblFreeCheck5
        '
        Me.lblFreeCheck5.BxParallelParentField = Me.chkFreeCheck5
        Me.lblFreeCheck5.BxPreviousField = Nothing
        Me.lblFreeCheck5.Location = New System.Drawing.Point(8, 499)
        Me.lblFreeCheck5.Name = "lblFreeCheck5"
        Me.lblFreeCheck5.Size = New System.Drawing.Size(200, 20)
        Me.lblFreeCheck5.TabIndex = 38
        Me.lblFreeCheck5.Text = "Free Check 5"
        '
        'chkFreeCheck4
        '
        Me.chkFreeCheck4.BxFieldId = "UFBOOLEAN4"
        Me.chkFreeCheck4.BxImportant = False
        Me.chkFreeCheck4.BxLabelField = Me.lblFreeCheck4
        Me.chkFreeCheck4.BxParallelField = Nothing
        Me.chkFreeCheck4.BxParallelParentField = Nothing
        Me.chkFreeCheck4.BxPreviousField = Me.chkFreeCheck3
        Me.chkFreeCheck4.BxTableId = "CALREPEATHISTORY"
        Me.chkFreeCheck4.BxUserHidable = True
        Me.chkFreeCheck4.Enabled = False
        Me.chkFreeCheck4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck4.Location = New System.Drawing.Point(208, 479)
        Me.chkFreeCheck4.Name = "chkFreeCheck4"
        Me.chkFreeCheck4.Size = New System.Drawing.Size(16, 16)
        Me.chkFreeCheck4.TabIndex = 37
        '
        'lblFreeCheck4
        '
        Me.lblFreeCheck4.BxParallelParentField = Me.chkFreeCheck4
        Me.lblFreeCheck4.BxPreviousField = Nothing
        Me.lblFreeCheck4.Location = New System.Drawing.Point(8, 479)
        Me.lblFreeCheck4.Name = "lblFreeCheck4"
        Me.lblFreeCheck4.Size = New System.Drawing.Size(200, 20)
        Me.lblFreeCheck4.TabIndex = 36
        Me.lblFreeCheck4.Text = "Free Check 4"
        '
        'chkFreeCheck3
        '
        Me.chkFreeCheck3.BxFieldId = "UFBOOLEAN3"
        Me.chkFreeCheck3.BxImportant = False
        Me.chkFreeCheck3.BxLabelField = Me.lblFreeCheck3
        Me.chkFreeCheck3.BxParallelField = Nothing
        Me.chkFreeCheck3.BxParallelParentField = Nothing
        Me.chkFreeCheck3.BxPreviousField = Me.chkFreeCheck2
        Me.chkFreeCheck3.BxTableId = "CALREPEATHISTORY"
        Me.chkFreeCheck3.BxUserHidable = True
        Me.chkFreeCheck3.Enabled = False
        Me.chkFreeCheck3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck3.Location = New System.Drawing.Point(208, 459)
        Me.chkFreeCheck3.Name = "chkFreeCheck3"
        Me.chkFreeCheck3.Size = New System.Drawing.Size(24, 16)
        Me.chkFreeCheck3.TabIndex = 35
        '
        'lblFreeCheck3
        '
        Me.lblFreeCheck3.BxParallelParentField = Me.chkFreeCheck3
        Me.lblFreeCheck3.BxPreviousField = Nothing
        Me.lblFreeCheck3.Location = New System.Drawing.Point(8, 459)
        Me.lblFreeCheck3.Name = "lblFreeCheck3"
        Me.lblFreeCheck3.Size = New System.Drawing.Size(200, 20)
        Me.lblFreeCheck3.TabIndex = 34
        Me.lblFreeCheck3.Text = "Free Check 3"
        '
        'chkFreeCheck2
        '
        Me.chkFreeCheck2.BxFieldId = "UFBOOLEAN2"
        Me.chkFreeCheck2.BxImportant = False
        Me.chkFreeCheck2.BxLabelField = Me.lblFreeCheck2
        Me.chkFreeCheck2.BxParallelField = Nothing
        Me.chkFreeCheck2.BxParallelParentField = Nothing
        Me.chkFreeCheck2.BxPreviousField = Me.chkFreeCheck1
        Me.chkFreeCheck2.BxTableId = "CALREPEATHISTORY"
        Me.chkFreeCheck2.BxUserHidable = True
        Me.chkFreeCheck2.Enabled = False
        Me.chkFreeCheck2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck2.Location = New System.Drawing.Point(208, 439)
        Me.chkFreeCheck2.Name = "chkFreeCheck2"
        Me.chkFreeCheck2.Size = New System.Drawing.Size(16, 16)
        Me.chkFreeCheck2.TabIndex = 33
        '
        'lblFreeCheck2
        '
        Me.lblFreeCheck2.BxParallelParentField = Me.chkFreeCheck2
        Me.lblFreeCheck2.BxPreviousField = Nothing
        Me.lblFreeCheck2.Location = New System.Drawing.Point(8, 439)
        Me.lblFreeCheck2.Name = "lblFreeCheck2"
        Me.lblFreeCheck2.Size = New System.Drawing.Size(200, 20)
        Me.lblFreeCheck2.TabIndex = 32
        Me.lblFreeCheck2.Text = "Free Check 2"
        '
        'chkFreeCheck1
        '
        Me.chkFreeCheck1.BxFieldId = "UFBOOLEAN1"
        Me.chkFreeCheck1.BxImportant = False
        Me.chkFreeCheck1.BxLabelField = Me.lblFreeCheck1
        Me.chkFreeCheck1.BxParallelField = Nothing
        Me.chkFreeCheck1.BxParallelParentField = Nothing
        Me.chkFreeCheck1.BxPreviousField = Me.txtFree5
        Me.chkFreeCheck1.BxTableId = "CALREPEATHISTORY"
        Me.chkFreeCheck1.BxUserHidable = True
        Me.chkFreeCheck1.Enabled = False
        Me.chkFreeCheck1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck1.Location = New System.Drawing.Point(208, 419)
        Me.chkFreeCheck1.Name = "chkFreeCheck1"
        Me.chkFreeCheck1.Size = New System.Drawing.Size(24, 16)
        Me.chkFreeCheck1.TabIndex = 31
        '
        'lblFreeCheck1
        '
        Me.lblFreeCheck1.BxParallelParentField = Me.chkFreeCheck1
        Me.lblFreeCheck1.BxPreviousField = Nothing
        Me.lblFreeCheck1.Location = New System.Drawing.Point(8, 419)
        Me.lblFreeCheck1.Name = "lblFreeCheck1"
        Me.lblFreeCheck1.Size = New System.Drawing.Size(200, 20)
        Me.lblFreeCheck1.TabIndex = 30
        Me.lblFreeCheck1.Text = "Free Check 1"
        '
        'txtFree5
        '
        Me.txtFree5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree5.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree5.BxDblClickNotepad = False
        Me.txtFree5.BxFieldId = "UFTEXT5"
        Me.txtFree5.BxImportant = False
        Me.txtFree5.BxLabelField = Me.lblFree5
        Me.txtFree5.BxParallelField = Nothing
        Me.txtFree5.BxParallelParentField = Nothing
        Me.txtFree5.BxPreviousField = Me.txtFree4
        Me.txtFree5.BxTableId = "CALREPEATHISTORY"
        Me.txtFree5.BxUserHidable = True
        Me.txtFree5.Enabled = False
        Me.txtFree5.Location = New System.Drawing.Point(208, 395)
        Me.txtFree5.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.ReadOnly = True
        Me.txtFree5.Size = New System.Drawing.Size(392, 20)
        Me.txtFree5.TabIndex = 29
        '
        'lblFree5
        '
        Me.lblFree5.BxParallelParentField = Me.txtFree5
        Me.lblFree5.BxPreviousField = Nothing
        Me.lblFree5.Location = New System.Drawing.Point(8, 395)
        Me.lblFree5.Name = "lblFree5"
        Me.lblFree5.Size = New System.Drawing.Size(200, 20)
        Me.lblFree5.TabIndex = 28
        Me.lblFree5.Text = "Free Text 5"
        '
        'txtFree4
        '
        Me.txtFree4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree4.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree4.BxDblClickNotepad = False
        Me.txtFree4.BxFieldId = "UFTEXT4"
        Me.txtFree4.BxImportant = False
        Me.txtFree4.BxLabelField = Me.lblFree4
        Me.txtFree4.BxParallelField = Nothing
        Me.txtFree4.BxParallelParentField = Nothing
        Me.txtFree4.BxPreviousField = Me.txtFree3
        Me.txtFree4.BxTableId = "CALREPEATHISTORY"
        Me.txtFree4.BxUserHidable = True
        Me.txtFree4.Enabled = False
        Me.txtFree4.Location = New System.Drawing.Point(208, 371)
        Me.txtFree4.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.ReadOnly = True
        Me.txtFree4.Size = New System.Drawing.Size(392, 20)
        Me.txtFree4.TabIndex = 27
        '
        'lblFree4
        '
        Me.lblFree4.BxParallelParentField = Me.txtFree4
        Me.lblFree4.BxPreviousField = Nothing
        Me.lblFree4.Location = New System.Drawing.Point(8, 371)
        Me.lblFree4.Name = "lblFree4"
        Me.lblFree4.Size = New System.Drawing.Size(200, 20)
        Me.lblFree4.TabIndex = 26
        Me.lblFree4.Text = "Free Text 4"
        '
        'txtFree3
        '
        Me.txtFree3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree3.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree3.BxDblClickNotepad = False
        Me.txtFree3.BxFieldId = "UFTEXT3"
        Me.txtFree3.BxImportant = False
        Me.txtFree3.BxLabelField = Me.lblFree3
        Me.txtFree3.BxParallelField = Nothing
        Me.txtFree3.BxParallelParentField = Nothing
        Me.txtFree3.BxPreviousField = Me.txtFree2
        Me.txtFree3.BxTableId = "CALREPEATHISTORY"
        Me.txtFree3.BxUserHidable = True
        Me.txtFree3.Enabled = False
        Me.txtFree3.Location = New System.Drawing.Point(208, 347)
        Me.txtFree3.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.ReadOnly = True
        Me.txtFree3.Size = New System.Drawing.Size(392, 20)
        Me.txtFree3.TabIndex = 25
        '
        'lblFree3
        '
        Me.lblFree3.BxParallelParentField = Me.txtFree3
        Me.lblFree3.BxPreviousField = Nothing
        Me.lblFree3.Location = New System.Drawing.Point(8, 347)
        Me.lblFree3.Name = "lblFree3"
        Me.lblFree3.Size = New System.Drawing.Size(200, 20)
        Me.lblFree3.TabIndex = 24
        Me.lblFree3.Text = "Free Text 3"
        '
        'txtFree2
        '
        Me.txtFree2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree2.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree2.BxDblClickNotepad = False
        Me.txtFree2.BxFieldId = "UFTEXT2"
        Me.txtFree2.BxImportant = False
        Me.txtFree2.BxLabelField = Me.lblFree2
        Me.txtFree2.BxParallelField = Nothing
        Me.txtFree2.BxParallelParentField = Nothing
        Me.txtFree2.BxPreviousField = Me.txtFree1
        Me.txtFree2.BxTableId = "CALREPEATHISTORY"
        Me.txtFree2.BxUserHidable = True
        Me.txtFree2.Enabled = False
        Me.txtFree2.Location = New System.Drawing.Point(208, 323)
        Me.txtFree2.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.ReadOnly = True
        Me.txtFree2.Size = New System.Drawing.Size(392, 20)
        Me.txtFree2.TabIndex = 23
        '
        'lblFree2
        '
        Me.lblFree2.BxParallelParentField = Me.txtFree2
        Me.lblFree2.BxPreviousField = Nothing
        Me.lblFree2.Location = New System.Drawing.Point(8, 323)
        Me.lblFree2.Name = "lblFree2"
        Me.lblFree2.Size = New System.Drawing.Size(200, 20)
        Me.lblFree2.TabIndex = 22
        Me.lblFree2.Text = "Free Text 2"
        '
        'txtFree1
        '
        Me.txtFree1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree1.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree1.BxDblClickNotepad = False
        Me.txtFree1.BxFieldId = "UFTEXT1"
        Me.txtFree1.BxImportant = False
        Me.txtFree1.BxLabelField = Me.lblFree1
        Me.txtFree1.BxParallelField = Nothing
        Me.txtFree1.BxParallelParentField = Nothing
        Me.txtFree1.BxPreviousField = Me.chkCompleteCalibration
        Me.txtFree1.BxTableId = "CALREPEATHISTORY"
        Me.txtFree1.BxUserHidable = True
        Me.txtFree1.Enabled = False
        Me.txtFree1.Location = New System.Drawing.Point(208, 299)
        Me.txtFree1.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(392, 20)
        Me.txtFree1.TabIndex = 21
        '
        'lblFree1
        '
        Me.lblFree1.BxParallelParentField = Me.txtFree1
        Me.lblFree1.BxPreviousField = Nothing
        Me.lblFree1.Location = New System.Drawing.Point(8, 299)
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Size = New System.Drawing.Size(200, 20)
        Me.lblFree1.TabIndex = 22
        Me.lblFree1.Text = "Free Text 1"
        '
        'chkCompleteCalibration
        '
        Me.chkCompleteCalibration.BxFieldId = "INCOMPLETECALIBRATION"
        Me.chkCompleteCalibration.BxImportant = False
        Me.chkCompleteCalibration.BxLabelField = Me.lblIncompleteCalibration
        Me.chkCompleteCalibration.BxParallelField = Nothing
        Me.chkCompleteCalibration.BxParallelParentField = Nothing
        Me.chkCompleteCalibration.BxPreviousField = Me.chkValidEvent
        Me.chkCompleteCalibration.BxTableId = "CALREPEATHISTORY"
        Me.chkCompleteCalibration.BxUserHidable = True
        Me.chkCompleteCalibration.Enabled = False
        Me.chkCompleteCalibration.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCompleteCalibration.Location = New System.Drawing.Point(208, 279)
        Me.chkCompleteCalibration.Name = "chkCompleteCalibration"
        Me.chkCompleteCalibration.Size = New System.Drawing.Size(16, 16)
        Me.chkCompleteCalibration.TabIndex = 21
        '
        'lblIncompleteCalibration
        '
        Me.lblIncompleteCalibration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIncompleteCalibration.BxParallelParentField = Me.chkCompleteCalibration
        Me.lblIncompleteCalibration.BxPreviousField = Nothing
        Me.lblIncompleteCalibration.Location = New System.Drawing.Point(8, 279)
        Me.lblIncompleteCalibration.Name = "lblIncompleteCalibration"
        Me.lblIncompleteCalibration.Size = New System.Drawing.Size(200, 20)
        Me.lblIncompleteCalibration.TabIndex = 20
        Me.lblIncompleteCalibration.Text = "Incomplete Calibration"
        '
        'chkApproved
        '
        Me.chkApproved.BxFieldId = ""
        Me.chkApproved.BxImportant = False
        Me.chkApproved.BxLabelField = Me.lblApproved
        Me.chkApproved.BxParallelField = Nothing
        Me.chkApproved.BxParallelParentField = Nothing
        Me.chkApproved.BxPreviousField = Me.cboSignStatus
        Me.chkApproved.BxTableId = ""
        Me.chkApproved.BxUserHidable = False
        Me.chkApproved.Checked = True
        Me.chkApproved.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkApproved.Enabled = False
        Me.chkApproved.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkApproved.Location = New System.Drawing.Point(208, 544)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Size = New System.Drawing.Size(16, 16)
        Me.chkApproved.TabIndex = 43
        '
        'lblApproved
        '
        Me.lblApproved.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblApproved.AutoEllipsis = True
        Me.lblApproved.BxParallelParentField = Me.chkApproved
        Me.lblApproved.BxPreviousField = Nothing
        Me.lblApproved.Location = New System.Drawing.Point(8, 544)
        Me.lblApproved.Name = "lblApproved"
        Me.lblApproved.Size = New System.Drawing.Size(200, 20)
        Me.lblApproved.TabIndex = 42
        Me.lblApproved.Text = "Approved"
        '
        'cboSignStatus
        '
        Me.cboSignStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSignStatus.BackColor = System.Drawing.SystemColors.Window
        Me.cboSignStatus.BxEditable = False
        Me.cboSignStatus.BxFieldId = ""
        Me.cboSignStatus.BxImportant = False
        Me.cboSignStatus.BxItemAddNew = False
        Me.cboSignStatus.BxItemInFilterMode = False
        Me.cboSignStatus.BxItemNothing = True
        Me.cboSignStatus.BxLabelField = Me.lblSignStatus
        Me.cboSignStatus.BxListSource = Me.SignStatusList
        Me.cboSignStatus.BxParallelField = Nothing
        Me.cboSignStatus.BxParallelParentField = Nothing
        Me.cboSignStatus.BxPreviousField = Me.chkFreeCheck5
        Me.cboSignStatus.BxTableId = ""
        Me.cboSignStatus.BxUserHidable = False
        Me.cboSignStatus.DiscardUpdate = False
        Me.cboSignStatus.Enabled = False
        Me.cboSignStatus.ItemHeight = 13
        Me.cboSignStatus.Location = New System.Drawing.Point(208, 519)
        Me.cboSignStatus.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboSignStatus.Name = "cboSignStatus"
        Me.cboSignStatus.Size = New System.Drawing.Size(392, 21)
        Me.cboSignStatus.TabIndex = 41
        '
        'lblSignStatus
        '
        Me.lblSignStatus.AutoEllipsis = True
        Me.lblSignStatus.BxParallelParentField = Me.cboSignStatus
        Me.lblSignStatus.BxPreviousField = Nothing
        Me.lblSignStatus.Location = New System.Drawing.Point(8, 519)
        Me.lblSignStatus.Name = "lblSignStatus"
        Me.lblSignStatus.Size = New System.Drawing.Size(200, 20)
        Me.lblSignStatus.TabIndex = 40
        Me.lblSignStatus.Text = "Status"
        '
        'SignStatusList
        '
        Me.SignStatusList.EllaLinCodeField = "CODE"
        Me.SignStatusList.BxTable = "SIGNSTATUS"
        Me.SignStatusList.BxTextField = "VALUE"
        Me.SignStatusList.ExcludeRemoved = True
        Me.SignStatusList.Filter = ""
        Me.SignStatusList.IncludeOnlyIsNewest = False
        Me.SignStatusList.Session = Nothing
        Me.SignStatusList.SourceDataChangedTimeStamp = New Date(2005, 1, 21, 14, 50, 43, 351)
        '
        'chkSearchCalHistory
        '
        Me.chkSearchCalHistory.BxFieldId = ""
        Me.chkSearchCalHistory.BxImportant = False
        Me.chkSearchCalHistory.BxLabelField = Me.lblSearchCalHistory
        Me.chkSearchCalHistory.BxParallelField = Nothing
        Me.chkSearchCalHistory.BxParallelParentField = Nothing
        Me.chkSearchCalHistory.BxPreviousField = Me.chkAsLeft
        Me.chkSearchCalHistory.BxTableId = ""
        Me.chkSearchCalHistory.BxUserHidable = False
        Me.chkSearchCalHistory.Enabled = False
        Me.chkSearchCalHistory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSearchCalHistory.Location = New System.Drawing.Point(208, 604)
        Me.chkSearchCalHistory.Name = "chkSearchCalHistory"
        Me.chkSearchCalHistory.Size = New System.Drawing.Size(16, 16)
        Me.chkSearchCalHistory.TabIndex = 49
        '
        'lblSearchCalHistory
        '
        Me.lblSearchCalHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchCalHistory.AutoEllipsis = True
        Me.lblSearchCalHistory.BxParallelParentField = Me.chkSearchCalHistory
        Me.lblSearchCalHistory.BxPreviousField = Nothing
        Me.lblSearchCalHistory.Location = New System.Drawing.Point(8, 604)
        Me.lblSearchCalHistory.Name = "lblSearchCalHistory"
        Me.lblSearchCalHistory.Size = New System.Drawing.Size(200, 20)
        Me.lblSearchCalHistory.TabIndex = 48
        Me.lblSearchCalHistory.Text = "Search Calibration History"
        '
        'chkAsLeft
        '
        Me.chkAsLeft.BxFieldId = ""
        Me.chkAsLeft.BxImportant = False
        Me.chkAsLeft.BxLabelField = Me.lblAsLeft
        Me.chkAsLeft.BxParallelField = Nothing
        Me.chkAsLeft.BxParallelParentField = Nothing
        Me.chkAsLeft.BxPreviousField = Me.chkAsFound
        Me.chkAsLeft.BxTableId = ""
        Me.chkAsLeft.BxUserHidable = False
        Me.chkAsLeft.Checked = True
        Me.chkAsLeft.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkAsLeft.Enabled = False
        Me.chkAsLeft.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAsLeft.Location = New System.Drawing.Point(208, 584)
        Me.chkAsLeft.Name = "chkAsLeft"
        Me.chkAsLeft.Size = New System.Drawing.Size(16, 16)
        Me.chkAsLeft.TabIndex = 47
        '
        'lblAsLeft
        '
        Me.lblAsLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAsLeft.AutoEllipsis = True
        Me.lblAsLeft.BxParallelParentField = Me.chkAsLeft
        Me.lblAsLeft.BxPreviousField = Nothing
        Me.lblAsLeft.Location = New System.Drawing.Point(8, 584)
        Me.lblAsLeft.Name = "lblAsLeft"
        Me.lblAsLeft.Size = New System.Drawing.Size(200, 20)
        Me.lblAsLeft.TabIndex = 46
        Me.lblAsLeft.Text = "As Left Repeat Exists"
        '
        'chkAsFound
        '
        Me.chkAsFound.BxFieldId = ""
        Me.chkAsFound.BxImportant = False
        Me.chkAsFound.BxLabelField = Me.lblAsFound
        Me.chkAsFound.BxParallelField = Nothing
        Me.chkAsFound.BxParallelParentField = Nothing
        Me.chkAsFound.BxPreviousField = Me.chkApproved
        Me.chkAsFound.BxTableId = ""
        Me.chkAsFound.BxUserHidable = False
        Me.chkAsFound.Checked = True
        Me.chkAsFound.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkAsFound.Enabled = False
        Me.chkAsFound.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAsFound.Location = New System.Drawing.Point(208, 564)
        Me.chkAsFound.Name = "chkAsFound"
        Me.chkAsFound.Size = New System.Drawing.Size(16, 16)
        Me.chkAsFound.TabIndex = 45
        '
        'lblAsFound
        '
        Me.lblAsFound.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAsFound.AutoEllipsis = True
        Me.lblAsFound.BxParallelParentField = Me.chkAsFound
        Me.lblAsFound.BxPreviousField = Nothing
        Me.lblAsFound.Location = New System.Drawing.Point(8, 564)
        Me.lblAsFound.Name = "lblAsFound"
        Me.lblAsFound.Size = New System.Drawing.Size(200, 20)
        Me.lblAsFound.TabIndex = 44
        Me.lblAsFound.Text = "As Found Repeat Exists"
        '
        'ResultFilterView
        '
        Me.AutoScroll = True
        Me.BxCaption = "Calibration"
        Me.BxShowCaption = True
        Me.Controls.Add(Me.chkCompleteCalibration)
        Me.Controls.Add(Me.lblIncompleteCalibration)
        Me.Controls.Add(Me.chkAsLeft)
        Me.Controls.Add(Me.lblAsLeft)
        Me.Controls.Add(Me.chkAsFound)
        Me.Controls.Add(Me.lblAsFound)
        Me.Controls.Add(Me.chkSearchCalHistory)
        Me.Controls.Add(Me.lblSearchCalHistory)
        Me.Controls.Add(Me.lblSignStatus)
        Me.Controls.Add(Me.cboSignStatus)
        Me.Controls.Add(Me.chkApproved)
        Me.Controls.Add(Me.lblApproved)
        Me.Controls.Add(Me.lblViiva)
        Me.Controls.Add(Me.DtToCalTime)
        Me.Controls.Add(Me.DtFromCalTime)
        Me.Controls.Add(Me.lblPerson)
        Me.Controls.Add(Me.cboPerson)
        Me.Controls.Add(Me.lblModule)
        Me.Controls.Add(Me.cboModule)
        Me.Controls.Add(Me.chkPassed)
        Me.Controls.Add(Me.lblPassed)
        Me.Controls.Add(Me.chkValidEvent)
        Me.Controls.Add(Me.lblValidResult)
        Me.Controls.Add(Me.chkFreeCheck5)
        Me.Controls.Add(Me.lblFreeCheck5)
        Me.Controls.Add(Me.chkFreeCheck4)
        Me.Controls.Add(Me.lblFreeCheck4)
        Me.Controls.Add(Me.chkFreeCheck3)
        Me.Controls.Add(Me.lblFreeCheck3)
        Me.Controls.Add(Me.chkFreeCheck2)
        Me.Controls.Add(Me.lblFreeCheck2)
        Me.Controls.Add(Me.chkFreeCheck1)
        Me.Controls.Add(Me.txtFree5)
        Me.Controls.Add(Me.lblFreeCheck1)
        Me.Controls.Add(Me.lblFree5)
        Me.Controls.Add(Me.txtFree4)
        Me.Controls.Add(Me.lblFree3)
        Me.Controls.Add(Me.lblFree2)
        Me.Controls.Add(Me.lblFree1)
        Me.Controls.Add(Me.lblFree4)
        Me.Controls.Add(Me.txtFree3)
        Me.Controls.Add(Me.txtFree2)
        Me.Controls.Add(Me.txtFree1)
        Me.Controls.Add(Me.lblCertificate)
        Me.Controls.Add(Me.lblWorkTime)
        Me.Controls.Add(Me.lblCalibrator)
        Me.Controls.Add(Me.cboCalibrator)
        Me.Controls.Add(Me.txtCertificate)
        Me.Controls.Add(Me.txtCalNote)
        Me.Controls.Add(Me.txtWorkTime)
        Me.Controls.Add(Me.lblCalNote)
        Me.Controls.Add(Me.lblCalibrationTime)
        Me.Name = "ResultFilterView"
        Me.Size = New System.Drawing.Size(608, 632)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents lblApproved As JalriZo.Label
    Protected WithEvents lblSignStatus As JalriZo.Label
    Protected WithEvents cboSignStatus As RenmeNia.DtComboBox
    Friend WithEvents SignStatusList As BrideLia.DataAware.GeneralListBuilder
    Protected WithEvents chkValidEvent As RenmeNia.DtCheckBox
    Protected WithEvents lblValidResult As AlmeTor.Label
    Protected WithEvents chkApproved As RenmeNia.DtCheckBox
    Protected WithEvents chkSearchCalHistory As RenmeNia.DtCheckBox
    Protected WithEvents chkAsFound As RenmeNia.DtCheckBox
    Protected WithEvents lblAsFound As JalriZo.Label
    Protected WithEvents chkAsLeft As RenmeNia.DtCheckBox
    Protected WithEvents lblAsLeft As JalriZo.Label
    Protected WithEvents chkCompleteCalibration As RenmeNia.DtCheckBox
    Protected WithEvents lblIncompleteCalibration As AlmeTor.Label
    Protected WithEvents lblSearchCalHistory As JalriZo.Label

End Class
End Namespace
