Imports JalriZo
Imports RenmeNia, AlmeTor.AutoPosHelper

Namespace DataForm
Partial Public Class ManufacturView
Inherits RenmeNia.DtViewBase

#Region "Windows Form Designer generated code "

    Private components As System.ComponentModel.Container

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        lblFax = New JalriZo.Label
        txtManufFax = New DtTextBox
        txtManufTel = New DtTextBox
        lblPhone = New JalriZo.Label
        txtManufAddr = New DtTextBox
        lblAddress = New JalriZo.Label
        txtManufName = New DtTextBox
        lblName = New JalriZo.Label
        txtContPerson = New DtTextBox
        lblContactPerson = New JalriZo.Label
        txtInternet = New DtTextBox
        lblInternet = New JalriZo.Label
        Me.ManufacturViewData1 = New BrideLia.DataAware.ManufacturViewData
        Me.lblEmail = New JalriZo.Label()
        Me.txtEmail = New DtTextBox()
        Me.txtNote = New DtTextBox()
        Me.lblManufNote = New JalriZo.Label()
        Me.DocumentLinkView = New DocumentLinkView()
        Me.SuspendLayout()
        '
        'lblFax
        '
        Me.lblFax.AutoEllipsis = True
        Me.lblFax.BxParallelParentField = Me.txtManufFax
        Me.lblFax.BxPreviousField = Nothing
        Me.lblFax.Location = New System.Drawing.Point(8, 92)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(200, 21)
        Me.lblFax.TabIndex = 6
        Me.lblFax.Text = "Fax"
        '
        'txtManufFax
        '
        Me.txtManufFax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtManufFax.BackColor = System.Drawing.SystemColors.Window
        Me.txtManufFax.BxDblClickNotepad = False
        Me.txtManufFax.BxFieldId = "FAX"
        Me.txtManufFax.BxImportant = False
        Me.txtManufFax.BxLabelField = Me.lblFax
        Me.txtManufFax.BxParallelField = Nothing
        Me.txtManufFax.BxParallelParentField = Nothing
        Me.txtManufFax.BxPreviousField = Me.txtManufTel
        Me.txtManufFax.BxTableId = "MANUFACTUR"
        Me.txtManufFax.BxUserHidable = True
        Me.txtManufFax.Location = New System.Drawing.Point(208, 92)
        Me.txtManufFax.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtManufFax.MaxLength = 30
        Me.txtManufFax.Name = "txtManufFax"
        Me.txtManufFax.ReadOnly = True
        Me.txtManufFax.Size = New System.Drawing.Size(392, 20)
        Me.txtManufFax.TabIndex = 7
        '
        'txtManufTel
        '
        Me.txtManufTel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtManufTel.BackColor = System.Drawing.SystemColors.Window
        Me.txtManufTel.BxDblClickNotepad = False
        Me.txtManufTel.BxFieldId = "TELEFON"
        Me.txtManufTel.BxImportant = False
        Me.txtManufTel.BxLabelField = Me.lblPhone
        Me.txtManufTel.BxParallelField = Nothing
        Me.txtManufTel.BxParallelParentField = Nothing
        Me.txtManufTel.BxPreviousField = Me.txtManufAddr
        Me.txtManufTel.BxTableId = "MANUFACTUR"
        Me.txtManufTel.BxUserHidable = True
        Me.txtManufTel.Location = New System.Drawing.Point(208, 68)
        Me.txtManufTel.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtManufTel.MaxLength = 30
        Me.txtManufTel.Name = "txtManufTel"
        Me.txtManufTel.ReadOnly = True
        Me.txtManufTel.Size = New System.Drawing.Size(392, 20)
        Me.txtManufTel.TabIndex = 5
        '
        'lblPhone
        '
        Me.lblPhone.AutoEllipsis = True
        Me.lblPhone.BxParallelParentField = Me.txtManufTel
        Me.lblPhone.BxPreviousField = Nothing
        Me.lblPhone.Location = New System.Drawing.Point(8, 68)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(200, 21)
        Me.lblPhone.TabIndex = 4
        Me.lblPhone.Text = "Phone"
        '
        'txtManufAddr
        '
        Me.txtManufAddr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtManufAddr.BackColor = System.Drawing.SystemColors.Window
        Me.txtManufAddr.BxDblClickNotepad = False
        Me.txtManufAddr.BxFieldId = "ADDRESS"
        Me.txtManufAddr.BxImportant = False
        Me.txtManufAddr.BxLabelField = Me.lblAddress
        Me.txtManufAddr.BxParallelField = Nothing
        Me.txtManufAddr.BxParallelParentField = Nothing
        Me.txtManufAddr.BxPreviousField = Me.txtManufName
        Me.txtManufAddr.BxTableId = "MANUFACTUR"
        Me.txtManufAddr.BxUserHidable = True
        Me.txtManufAddr.Location = New System.Drawing.Point(208, 44)
        Me.txtManufAddr.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtManufAddr.MaxLength = 100
        Me.txtManufAddr.Name = "txtManufAddr"
        Me.txtManufAddr.ReadOnly = True
        Me.txtManufAddr.Size = New System.Drawing.Size(392, 20)
        Me.txtManufAddr.TabIndex = 3
        '
        'lblAddress
        '
        Me.lblAddress.AutoEllipsis = True
        Me.lblAddress.BxParallelParentField = Me.txtManufAddr
        Me.lblAddress.BxPreviousField = Nothing
        Me.lblAddress.Location = New System.Drawing.Point(8, 44)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(200, 21)
        Me.lblAddress.TabIndex = 2
        Me.lblAddress.Text = "Manufacturer Address"
        '
        'txtManufName
        '
        Me.txtManufName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtManufName.BackColor = System.Drawing.SystemColors.Window
        Me.txtManufName.BxDblClickNotepad = False
        Me.txtManufName.BxFieldId = "NAME"
        Me.txtManufName.BxImportant = False
        Me.txtManufName.BxLabelField = Me.lblName
        Me.txtManufName.BxParallelField = Nothing
        Me.txtManufName.BxParallelParentField = Nothing
        Me.txtManufName.BxPreviousField = Nothing
        Me.txtManufName.BxTableId = "MANUFACTUR"
        Me.txtManufName.BxUserHidable = False
        Me.txtManufName.Location = New System.Drawing.Point(208, 20)
        Me.txtManufName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtManufName.MaxLength = 80
        Me.txtManufName.Name = "txtManufName"
        Me.txtManufName.ReadOnly = True
        Me.txtManufName.Size = New System.Drawing.Size(392, 20)
        Me.txtManufName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.BxParallelParentField = Me.txtManufName
        Me.lblName.BxPreviousField = Nothing
        Me.lblName.Location = New System.Drawing.Point(8, 20)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(200, 21)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Manufacturer Name"
        '
        'txtContPerson
        '
        Me.txtContPerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContPerson.BackColor = System.Drawing.SystemColors.Window
        Me.txtContPerson.BxDblClickNotepad = False
        Me.txtContPerson.BxFieldId = "CONTPERSON"
        Me.txtContPerson.BxImportant = False
        Me.txtContPerson.BxLabelField = Me.lblContactPerson
        Me.txtContPerson.BxParallelField = Nothing
        Me.txtContPerson.BxParallelParentField = Nothing
        Me.txtContPerson.BxPreviousField = Me.txtInternet
        Me.txtContPerson.BxTableId = "MANUFACTUR"
        Me.txtContPerson.BxUserHidable = True
        Me.txtContPerson.Location = New System.Drawing.Point(208, 140)
        Me.txtContPerson.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtContPerson.MaxLength = 50
        Me.txtContPerson.Name = "txtContPerson"
        Me.txtContPerson.ReadOnly = True
        Me.txtContPerson.Size = New System.Drawing.Size(392, 20)
        Me.txtContPerson.TabIndex = 11
        '
        'lblContactPerson
        '
        Me.lblContactPerson.AutoEllipsis = True
        Me.lblContactPerson.BxParallelParentField = Me.txtContPerson
        Me.lblContactPerson.BxPreviousField = Nothing
        Me.lblContactPerson.Location = New System.Drawing.Point(8, 140)
        Me.lblContactPerson.Name = "lblContactPerson"
        Me.lblContactPerson.Size = New System.Drawing.Size(200, 21)
        Me.lblContactPerson.TabIndex = 10
        Me.lblContactPerson.Text = "Contact Person"
        '
        'txtInternet
        '
        Me.txtInternet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInternet.BackColor = System.Drawing.SystemColors.Window
        Me.txtInternet.BxDblClickNotepad = False
        Me.txtInternet.BxFieldId = "INTERNET"
        Me.txtInternet.BxImportant = False
        Me.txtInternet.BxLabelField = Me.lblInternet
        Me.txtInternet.BxParallelField = Nothing
        Me.txtInternet.BxParallelParentField = Nothing
        Me.txtInternet.BxPreviousField = Me.txtManufFax
        Me.txtInternet.BxTableId = "MANUFACTUR"
        Me.txtInternet.BxUserHidable = True
        Me.txtInternet.Location = New System.Drawing.Point(208, 116)
        Me.txtInternet.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtInternet.MaxLength = 64
        Me.txtInternet.Name = "txtInternet"
        Me.txtInternet.ReadOnly = True
        Me.txtInternet.Size = New System.Drawing.Size(392, 20)
        Me.txtInternet.TabIndex = 9
        '
        'lblInternet
        '
        Me.lblInternet.AutoEllipsis = True
        Me.lblInternet.BxParallelParentField = Me.txtInternet
        Me.lblInternet.BxPreviousField = Nothing
        Me.lblInternet.Location = New System.Drawing.Point(8, 116)
        Me.lblInternet.Name = "lblInternet"
        Me.lblInternet.Size = New System.Drawing.Size(200, 21)
        Me.lblInternet.TabIndex = 8
        Me.lblInternet.Text = "Internet"
        '
        'ManufacturViewData1
        '
        CType(Me.ManufacturViewData1, BrideLia.DataAware.DataFormBase).RenleRo = Nothing
        Me.ManufacturViewData1.ManufacturObj = Nothing
        CType(Me.ManufacturViewData1, BrideLia.DataAware.DataAwareBase).Session = Nothing
        CType(Me.ManufacturViewData1, BrideLia.DataAware.DataAwareBase).SourceDataChangedTimeStamp = New Date(2009, 9, 4, 13, 39, 0, 128)
        '
        'lblEmail
        '
        Me.lblEmail.AutoEllipsis = True
        Me.lblEmail.BxParallelParentField = Me.txtEmail
        Me.lblEmail.BxPreviousField = Nothing
        Me.lblEmail.Location = New System.Drawing.Point(8, 164)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(200, 21)
        Me.lblEmail.TabIndex = 12
        Me.lblEmail.Text = "E-mail address"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.BxDblClickNotepad = False
        Me.txtEmail.BxFieldId = "EMAIL"
        Me.txtEmail.BxImportant = False
        Me.txtEmail.BxLabelField = Me.lblEmail
        Me.txtEmail.BxParallelField = Nothing
        Me.txtEmail.BxParallelParentField = Nothing
        Me.txtEmail.BxPreviousField = Me.txtContPerson
        Me.txtEmail.BxTableId = "MANUFACTUR"
        Me.txtEmail.BxUserHidable = True
        Me.txtEmail.Location = New System.Drawing.Point(208, 164)
        Me.txtEmail.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtEmail.MaxLength = 64
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(392, 20)
        Me.txtEmail.TabIndex = 13
        '
        'txtNote
        '
        Me.txtNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtNote.BxDblClickNotepad = True
        Me.txtNote.BxFieldId = "NOTE"
        Me.txtNote.BxImportant = False
        Me.txtNote.BxLabelField = Me.lblManufNote
        Me.txtNote.BxParallelField = Nothing
        Me.txtNote.BxParallelParentField = Nothing
        Me.txtNote.BxPreviousField = Me.txtEmail
        Me.txtNote.BxTableId = "MANUFACTUR"
        Me.txtNote.BxUserHidable = True
        Me.txtNote.Location = New System.Drawing.Point(208, 190)
        Me.txtNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(392, 60)
        Me.txtNote.TabIndex = 15
        '
        'lblManufNote
        '
        Me.lblManufNote.AutoEllipsis = True
        Me.lblManufNote.BxParallelParentField = Me.txtNote
        Me.lblManufNote.BxPreviousField = Nothing
        Me.lblManufNote.Location = New System.Drawing.Point(8, 190)
        Me.lblManufNote.Name = "lblManufNote"
        Me.lblManufNote.Size = New System.Drawing.Size(200, 21)
        Me.lblManufNote.TabIndex = 14
        Me.lblManufNote.Text = "Manufacturer Note"
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.GroupLine
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.NONE
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Me.txtNote
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 258)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.UNDEFINED
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 16
        '
        'ManufacturView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 348)
        Me.BxCaption = "Manufacturer"
        Me.BxDataSource = Me.ManufacturViewData1
        Me.BxShowCaption = True
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblManufNote)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblInternet)
        Me.Controls.Add(Me.txtInternet)
        Me.Controls.Add(Me.lblContactPerson)
        Me.Controls.Add(Me.lblFax)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtContPerson)
        Me.Controls.Add(Me.txtManufFax)
        Me.Controls.Add(Me.txtManufTel)
        Me.Controls.Add(Me.txtManufAddr)
        Me.Controls.Add(Me.txtManufName)
        Me.Name = "ManufacturView"
        Me.Size = New System.Drawing.Size(608, 400)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents txtManufName As RenmeNia.DtTextBox
    Protected WithEvents txtManufAddr As RenmeNia.DtTextBox
    Protected WithEvents txtManufTel As RenmeNia.DtTextBox
    Protected WithEvents txtManufFax As RenmeNia.DtTextBox
    Protected WithEvents txtContPerson As RenmeNia.DtTextBox
    Protected WithEvents lblName As JalriZo.Label
    Protected WithEvents lblAddress As JalriZo.Label
    Protected WithEvents lblPhone As JalriZo.Label
    Protected WithEvents lblFax As JalriZo.Label
    Protected WithEvents lblContactPerson As JalriZo.Label
    Protected WithEvents lblInternet As JalriZo.Label
    Protected WithEvents txtInternet As RenmeNia.DtTextBox
    Protected WithEvents lblEmail As JalriZo.Label
    Protected WithEvents txtEmail As RenmeNia.DtTextBox
    Friend WithEvents ManufacturViewData1 As BrideLia.DataAware.ManufacturViewData
    Protected WithEvents txtNote As RenmeNia.DtTextBox
    Protected WithEvents lblManufNote As JalriZo.Label
    Friend WithEvents DocumentLinkView As DocumentLinkView

#End Region

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ManufacturViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
