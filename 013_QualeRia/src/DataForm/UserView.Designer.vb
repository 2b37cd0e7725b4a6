Option Strict On
Option Explicit On

Namespace DataForm
Partial Class UserView
    Inherits RenmeNia.DtViewBase

    Friend WithEvents chkMobileSupervisor As RenmeNia.DtCheckBox
    Friend WithEvents lblMobileSupervisor As JalriZo.Label
    Friend WithEvents chkMobileUser As RenmeNia.DtCheckBox
    Friend WithEvents lblMobileUser As JalriZo.Label

    ' Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            UserViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents UserViewData1 As BrideLia.DataAware.UserViewData
    Friend WithEvents lblUserName As JalriZo.Label
    Friend WithEvents lblUserID As JalriZo.Label
    Friend WithEvents txtUserID As RenmeNia.DtTextBox
    Friend WithEvents lblUserTitle As JalriZo.Label
    Friend WithEvents txtUserTitle As RenmeNia.DtTextBox
    Friend WithEvents lblEmail As JalriZo.Label
    Friend WithEvents txtEmail As RenmeNia.DtTextBox
    Friend WithEvents txtUserName As RenmeNia.DtTextBox
    Friend WithEvents lblGSM As JalriZo.Label
    Friend WithEvents txtGSM As RenmeNia.DtTextBox
    Friend WithEvents lblExpirationDate As JalriZo.Label
    Friend WithEvents txtNote As RenmeNia.DtTextBox
    Friend WithEvents lblNote As JalriZo.Label
    Friend WithEvents chkSupervisor As RenmeNia.DtCheckBox
    Friend WithEvents butPassword As JalriZo.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblIsSupervisor As JalriZo.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.UserViewData1 = New BrideLia.DataAware.UserViewData()
        Me.lblUserName = New JalriZo.Label()
        Me.txtUserName = New RenmeNia.DtTextBox()
        Me.lblUserID = New JalriZo.Label()
        Me.txtUserID = New RenmeNia.DtTextBox()
        Me.lblUserTitle = New JalriZo.Label()
        Me.txtUserTitle = New RenmeNia.DtTextBox()
        Me.chkSupervisor = New RenmeNia.DtCheckBox()
        Me.lblIsSupervisor = New JalriZo.Label()
        Me.lblEmail = New JalriZo.Label()
        Me.txtEmail = New RenmeNia.DtTextBox()
        Me.lblGSM = New JalriZo.Label()
        Me.txtGSM = New RenmeNia.DtTextBox()
        Me.lblExpirationDate = New JalriZo.Label()
        Me.DtExpirationDate = New RenmeNia.DtDateControl()
        Me.lblNote = New JalriZo.Label()
        Me.txtNote = New RenmeNia.DtTextBox()
        Me.chkMobileSupervisor = New RenmeNia.DtCheckBox()
        Me.lblMobileSupervisor = New JalriZo.Label()
        Me.chkMobileUser = New RenmeNia.DtCheckBox()
        Me.lblMobileUser = New JalriZo.Label()
        Me.butPassword = New JalriZo.Button()
        Me.butReleaseUser = New JalriZo.Button()
        Me.lblUserLocked = New JalriZo.Label()
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView()
        Me.SuspendLayout()
        '
        'UserViewData1
        '
        Me.UserViewData1.AfterEditUserList = Nothing
        Me.UserViewData1.BeforeEditUserList = Nothing
        Me.UserViewData1.RenleRo = Nothing
        Me.UserViewData1.Session = Nothing
        Me.UserViewData1.SourceDataChangedTimeStamp = New Date(2009, 9, 10, 8, 21, 7, 716)
        Me.UserViewData1.UserObj = Nothing
        '
        'lblUserName
        '
        Me.lblUserName.AutoEllipsis = True
        Me.lblUserName.BxParallelParentField = Me.txtUserName
        Me.lblUserName.BxPreviousField = Nothing
        Me.lblUserName.Location = New System.Drawing.Point(8, 20)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(200, 16)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "User Name"
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserName.BxDblClickNotepad = False
        Me.txtUserName.BxFieldId = "NAME"
        Me.txtUserName.BxImportant = False
        Me.txtUserName.BxLabelField = Me.lblUserName
        Me.txtUserName.BxParallelField = Nothing
        Me.txtUserName.BxParallelParentField = Nothing
        Me.txtUserName.BxPreviousField = Nothing
        Me.txtUserName.BxTableId = "PERSON"
        Me.txtUserName.BxUserHidable = False
        Me.txtUserName.Enabled = False
        Me.txtUserName.Location = New System.Drawing.Point(208, 20)
        Me.txtUserName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtUserName.MaxLength = 64
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(392, 20)
        Me.txtUserName.TabIndex = 1
        '
        'lblUserID
        '
        Me.lblUserID.AutoEllipsis = True
        Me.lblUserID.BxParallelParentField = Me.txtUserID
        Me.lblUserID.BxPreviousField = Nothing
        Me.lblUserID.Location = New System.Drawing.Point(8, 44)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(200, 16)
        Me.lblUserID.TabIndex = 2
        Me.lblUserID.Text = "User ID"
        '
        'txtUserID
        '
        Me.txtUserID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserID.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserID.BxDblClickNotepad = False
        Me.txtUserID.BxFieldId = "ID"
        Me.txtUserID.BxImportant = False
        Me.txtUserID.BxLabelField = Me.lblUserID
        Me.txtUserID.BxParallelField = Nothing
        Me.txtUserID.BxParallelParentField = Nothing
        Me.txtUserID.BxPreviousField = Me.txtUserName
        Me.txtUserID.BxTableId = "PERSON"
        Me.txtUserID.BxUserHidable = False
        Me.txtUserID.Enabled = False
        Me.txtUserID.Location = New System.Drawing.Point(208, 44)
        Me.txtUserID.MaximumSize = New System.Drawing.Size(260, 0)
        Me.txtUserID.MaxLength = 20
        Me.txtUserID.MinimumSize = New System.Drawing.Size(100, 0)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.ReadOnly = True
        Me.txtUserID.Size = New System.Drawing.Size(180, 20)
        Me.txtUserID.TabIndex = 3
        '
        'lblUserTitle
        '
        Me.lblUserTitle.AutoEllipsis = True
        Me.lblUserTitle.BxParallelParentField = Me.txtUserTitle
        Me.lblUserTitle.BxPreviousField = Nothing
        Me.lblUserTitle.Location = New System.Drawing.Point(8, 96)
        Me.lblUserTitle.Name = "lblUserTitle"
        Me.lblUserTitle.Size = New System.Drawing.Size(200, 16)
        Me.lblUserTitle.TabIndex = 6
        Me.lblUserTitle.Text = "Job Title"
        '
        'txtUserTitle
        '
        Me.txtUserTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserTitle.BxDblClickNotepad = False
        Me.txtUserTitle.BxFieldId = "TITLE"
        Me.txtUserTitle.BxImportant = False
        Me.txtUserTitle.BxLabelField = Me.lblUserTitle
        Me.txtUserTitle.BxParallelField = Nothing
        Me.txtUserTitle.BxParallelParentField = Nothing
        Me.txtUserTitle.BxPreviousField = Me.chkSupervisor
        Me.txtUserTitle.BxTableId = "PERSON"
        Me.txtUserTitle.BxUserHidable = True
        Me.txtUserTitle.Enabled = False
        Me.txtUserTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtUserTitle.Location = New System.Drawing.Point(208, 96)
        Me.txtUserTitle.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtUserTitle.MaxLength = 100
        Me.txtUserTitle.Name = "txtUserTitle"
        Me.txtUserTitle.ReadOnly = True
        Me.txtUserTitle.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtUserTitle.Size = New System.Drawing.Size(392, 20)
        Me.txtUserTitle.TabIndex = 7
        '
        'chkSupervisor
        '
        Me.chkSupervisor.BxFieldId = "ISSUPERVISOR"
        Me.chkSupervisor.BxImportant = False
        Me.chkSupervisor.BxLabelField = Me.lblIsSupervisor
        Me.chkSupervisor.BxParallelField = Nothing
        Me.chkSupervisor.BxParallelParentField = Nothing
        Me.chkSupervisor.BxPreviousField = Me.txtUserID
        Me.chkSupervisor.BxTableId = "PERSON"
        Me.chkSupervisor.BxUserHidable = False
        Me.chkSupervisor.Enabled = False
        Me.chkSupervisor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSupervisor.Location = New System.Drawing.Point(208, 68)
        Me.chkSupervisor.Name = "chkSupervisor"
        Me.chkSupervisor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSupervisor.Size = New System.Drawing.Size(16, 24)
        Me.chkSupervisor.TabIndex = 5
        '
        'lblIsSupervisor
        '
        Me.lblIsSupervisor.AutoEllipsis = True
        Me.lblIsSupervisor.BxParallelParentField = Me.chkSupervisor
        Me.lblIsSupervisor.BxPreviousField = Nothing
        Me.lblIsSupervisor.Location = New System.Drawing.Point(8, 68)
        Me.lblIsSupervisor.Name = "lblIsSupervisor"
        Me.lblIsSupervisor.Size = New System.Drawing.Size(200, 16)
        Me.lblIsSupervisor.TabIndex = 4
        Me.lblIsSupervisor.Text = "Supervisor"
        '
        'lblEmail
        '
        Me.lblEmail.AutoEllipsis = True
        Me.lblEmail.BxParallelParentField = Me.txtEmail
        Me.lblEmail.BxPreviousField = Nothing
        Me.lblEmail.Location = New System.Drawing.Point(8, 120)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(200, 16)
        Me.lblEmail.TabIndex = 8
        Me.lblEmail.Text = "E-mail address"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.BxDblClickNotepad = False
        Me.txtEmail.BxFieldId = "EMAIL"
        Me.txtEmail.BxImportant = False
        Me.txtEmail.BxLabelField = Me.lblEmail
        Me.txtEmail.BxParallelField = Nothing
        Me.txtEmail.BxParallelParentField = Nothing
        Me.txtEmail.BxPreviousField = Me.txtUserTitle
        Me.txtEmail.BxTableId = "PERSON"
        Me.txtEmail.BxUserHidable = True
        Me.txtEmail.Enabled = False
        Me.txtEmail.Location = New System.Drawing.Point(208, 120)
        Me.txtEmail.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtEmail.MaxLength = 64
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtEmail.Size = New System.Drawing.Size(392, 20)
        Me.txtEmail.TabIndex = 9
        '
        'lblGSM
        '
        Me.lblGSM.AutoEllipsis = True
        Me.lblGSM.BxParallelParentField = Me.txtGSM
        Me.lblGSM.BxPreviousField = Nothing
        Me.lblGSM.Location = New System.Drawing.Point(8, 144)
        Me.lblGSM.Name = "lblGSM"
        Me.lblGSM.Size = New System.Drawing.Size(200, 16)
        Me.lblGSM.TabIndex = 10
        Me.lblGSM.Text = "Mobile Phone"
        '
        'txtGSM
        '
        Me.txtGSM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGSM.BackColor = System.Drawing.SystemColors.Window
        Me.txtGSM.BxDblClickNotepad = False
        Me.txtGSM.BxFieldId = "GSMNUMBER"
        Me.txtGSM.BxImportant = False
        Me.txtGSM.BxLabelField = Me.lblGSM
        Me.txtGSM.BxParallelField = Nothing
        Me.txtGSM.BxParallelParentField = Nothing
        Me.txtGSM.BxPreviousField = Me.txtEmail
        Me.txtGSM.BxTableId = "PERSON"
        Me.txtGSM.BxUserHidable = True
        Me.txtGSM.Enabled = False
        Me.txtGSM.Location = New System.Drawing.Point(208, 144)
        Me.txtGSM.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtGSM.MaxLength = 50
        Me.txtGSM.Name = "txtGSM"
        Me.txtGSM.ReadOnly = True
        Me.txtGSM.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtGSM.Size = New System.Drawing.Size(392, 20)
        Me.txtGSM.TabIndex = 11
        '
        'lblExpirationDate
        '
        Me.lblExpirationDate.AutoEllipsis = True
        Me.lblExpirationDate.BxParallelParentField = Me.DtExpirationDate
        Me.lblExpirationDate.BxPreviousField = Nothing
        Me.lblExpirationDate.Location = New System.Drawing.Point(8, 168)
        Me.lblExpirationDate.Name = "lblExpirationDate"
        Me.lblExpirationDate.Size = New System.Drawing.Size(200, 16)
        Me.lblExpirationDate.TabIndex = 12
        Me.lblExpirationDate.Text = "Expiration date"
        '
        'DtExpirationDate
        '
        Me.DtExpirationDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtExpirationDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtExpirationDate.BxFieldId = "EXPIRATIONDATE"
        Me.DtExpirationDate.BxImportant = False
        Me.DtExpirationDate.BxLabelField = Me.lblExpirationDate
        Me.DtExpirationDate.BxParallelField = Nothing
        Me.DtExpirationDate.BxParallelParentField = Nothing
        Me.DtExpirationDate.BxPreviousField = Me.txtGSM
        Me.DtExpirationDate.BxTableId = "PERSON"
        Me.DtExpirationDate.BxUserHidable = False
        Me.DtExpirationDate.EditEnabled = False
        Me.DtExpirationDate.Location = New System.Drawing.Point(208, 168)
        Me.DtExpirationDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtExpirationDate.MaximumSize = New System.Drawing.Size(460, 0)
        Me.DtExpirationDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtExpirationDate.Name = "DtExpirationDate"
        Me.DtExpirationDate.Size = New System.Drawing.Size(392, 20)
        Me.DtExpirationDate.TabIndex = 13
        '
        'lblNote
        '
        Me.lblNote.AutoEllipsis = True
        Me.lblNote.BxParallelParentField = Me.txtNote
        Me.lblNote.BxPreviousField = Nothing
        Me.lblNote.Location = New System.Drawing.Point(8, 248)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(200, 16)
        Me.lblNote.TabIndex = 18
        Me.lblNote.Text = "User Note"
        '
        'txtNote
        '
        Me.txtNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtNote.BxDblClickNotepad = True
        Me.txtNote.BxFieldId = "NOTE"
        Me.txtNote.BxImportant = False
        Me.txtNote.BxLabelField = Me.lblNote
        Me.txtNote.BxParallelField = Nothing
        Me.txtNote.BxParallelParentField = Nothing
        Me.txtNote.BxPreviousField = Me.chkMobileSupervisor
        Me.txtNote.BxTableId = "PERSON"
        Me.txtNote.BxUserHidable = True
        Me.txtNote.Enabled = False
        Me.txtNote.Location = New System.Drawing.Point(208, 248)
        Me.txtNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(392, 96)
        Me.txtNote.TabIndex = 19
        '
        'chkMobileSupervisor
        '
        Me.chkMobileSupervisor.BxFieldId = "ISMOBILESUPERVISOR"
        Me.chkMobileSupervisor.BxImportant = False
        Me.chkMobileSupervisor.BxLabelField = Me.lblMobileSupervisor
        Me.chkMobileSupervisor.BxParallelField = Nothing
        Me.chkMobileSupervisor.BxParallelParentField = Nothing
        Me.chkMobileSupervisor.BxPreviousField = Me.chkMobileUser
        Me.chkMobileSupervisor.BxTableId = "PERSON"
        Me.chkMobileSupervisor.BxUserHidable = False
        Me.chkMobileSupervisor.Enabled = False
        Me.chkMobileSupervisor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMobileSupervisor.Location = New System.Drawing.Point(208, 220)
        Me.chkMobileSupervisor.Name = "chkMobileSupervisor"
        Me.chkMobileSupervisor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMobileSupervisor.Size = New System.Drawing.Size(16, 24)
        Me.chkMobileSupervisor.TabIndex = 17
        '
        'lblMobileSupervisor
        '
        Me.lblMobileSupervisor.AutoEllipsis = True
        Me.lblMobileSupervisor.BxParallelParentField = Me.chkMobileSupervisor
        Me.lblMobileSupervisor.BxPreviousField = Nothing
        Me.lblMobileSupervisor.Location = New System.Drawing.Point(8, 220)
        Me.lblMobileSupervisor.Name = "lblMobileSupervisor"
        Me.lblMobileSupervisor.Size = New System.Drawing.Size(200, 16)
        Me.lblMobileSupervisor.TabIndex = 16
        Me.lblMobileSupervisor.Text = "Mobile Supervisor"
        '
        'chkMobileUser
        '
        Me.chkMobileUser.BxFieldId = "ISMOBILEUSER"
        Me.chkMobileUser.BxImportant = False
        Me.chkMobileUser.BxLabelField = Me.lblMobileUser
        Me.chkMobileUser.BxParallelField = Nothing
        Me.chkMobileUser.BxParallelParentField = Nothing
        Me.chkMobileUser.BxPreviousField = Me.DtExpirationDate
        Me.chkMobileUser.BxTableId = "PERSON"
        Me.chkMobileUser.BxUserHidable = False
        Me.chkMobileUser.Enabled = False
        Me.chkMobileUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMobileUser.Location = New System.Drawing.Point(208, 192)
        Me.chkMobileUser.Name = "chkMobileUser"
        Me.chkMobileUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMobileUser.Size = New System.Drawing.Size(16, 24)
        Me.chkMobileUser.TabIndex = 15
        '
        'lblMobileUser
        '
        Me.lblMobileUser.AutoEllipsis = True
        Me.lblMobileUser.BxParallelParentField = Me.chkMobileUser
        Me.lblMobileUser.BxPreviousField = Nothing
        Me.lblMobileUser.Location = New System.Drawing.Point(8, 192)
        Me.lblMobileUser.Name = "lblMobileUser"
        Me.lblMobileUser.Size = New System.Drawing.Size(200, 16)
        Me.lblMobileUser.TabIndex = 14
        Me.lblMobileUser.Text = "Mobile User"
        '
        'butPassword
        '
        Me.butPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butPassword.AutoEllipsis = True
        Me.butPassword.BxLabelField = Nothing
        Me.butPassword.BxParallelField = Nothing
        Me.butPassword.BxParallelParentField = Nothing
        Me.butPassword.BxPreviousField = Nothing
        Me.butPassword.BxTextSel = JalriZo.GeneralTexts.NONE
        Me.butPassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butPassword.Location = New System.Drawing.Point(458, 354)
        Me.butPassword.Name = "butPassword"
        Me.butPassword.Size = New System.Drawing.Size(142, 24)
        Me.butPassword.TabIndex = 22
        Me.butPassword.Text = "Password..."
        '
        'butReleaseUser
        '
        Me.butReleaseUser.AutoEllipsis = True
        Me.butReleaseUser.BxLabelField = Me.lblUserLocked
        Me.butReleaseUser.BxParallelField = Nothing
        Me.butReleaseUser.BxParallelParentField = Nothing
        Me.butReleaseUser.BxPreviousField = Nothing
        Me.butReleaseUser.BxTextSel = JalriZo.GeneralTexts.NONE
        Me.butReleaseUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butReleaseUser.Location = New System.Drawing.Point(208, 354)
        Me.butReleaseUser.Name = "butReleaseUser"
        Me.butReleaseUser.Size = New System.Drawing.Size(142, 24)
        Me.butReleaseUser.TabIndex = 21
        Me.butReleaseUser.Text = "Release User"
        Me.butReleaseUser.Visible = False
        '
        'lblUserLocked
        '
        Me.lblUserLocked.AutoEllipsis = True
        Me.lblUserLocked.BxParallelParentField = Me.butReleaseUser
        Me.lblUserLocked.BxPreviousField = Nothing
        Me.lblUserLocked.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblUserLocked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLocked.ForeColor = System.Drawing.Color.Red
        Me.lblUserLocked.Location = New System.Drawing.Point(8, 354)
        Me.lblUserLocked.Name = "lblUserLocked"
        Me.lblUserLocked.Size = New System.Drawing.Size(200, 20)
        Me.lblUserLocked.TabIndex = 20
        Me.lblUserLocked.Text = "User Locked"
        Me.lblUserLocked.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUserLocked.Visible = False
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.BAR
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Nothing
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.forceUpdateFromSource = False
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 384)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.UNDEFINED
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 23
        '
        'UserView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(396, 260)
        Me.BxCaption = "User"
        Me.BxDataSource = Me.UserViewData1
        Me.BxShowCaption = True
        Me.Controls.Add(Me.lblMobileSupervisor)
        Me.Controls.Add(Me.chkMobileSupervisor)
        Me.Controls.Add(Me.lblMobileUser)
        Me.Controls.Add(Me.chkMobileUser)
        Me.Controls.Add(Me.butReleaseUser)
        Me.Controls.Add(Me.lblUserLocked)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.lblIsSupervisor)
        Me.Controls.Add(Me.butPassword)
        Me.Controls.Add(Me.chkSupervisor)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblExpirationDate)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.txtGSM)
        Me.Controls.Add(Me.lblGSM)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.txtUserTitle)
        Me.Controls.Add(Me.lblUserTitle)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.DtExpirationDate)
        Me.Name = "UserView"
        Me.Size = New System.Drawing.Size(608, 526)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DocumentLinkView As QualeRia.DataForm.DocumentLinkView
    Friend WithEvents lblUserLocked As JalriZo.Label
    Friend WithEvents butReleaseUser As JalriZo.Button
    Friend WithEvents DtExpirationDate As RenmeNia.DtDateControl

End Class
End Namespace
