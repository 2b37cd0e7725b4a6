Namespace DataForm
Partial Class UserGroupView
    Inherits RenmeNia.DtViewBase

#Region " Windows Form Designer generated code "

    'UserGroupView overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            UserGroupViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtName = New RenmeNia.DtTextBox
        Me.lblName = New JalriZo.Label
        Me.UserGroupViewData1 = New BrideLia.DataAware.UserGroupViewData
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView
        Me.lblIsSiteGroup = New JalriZo.Label
        Me.chkIsSiteGroup = New RenmeNia.DtCheckBox
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.BxDblClickNotepad = False
        Me.txtName.BxFieldId = "NAME"
        Me.txtName.BxImportant = False
        Me.txtName.BxLabelField = Me.lblName
        Me.txtName.BxParallelField = Nothing
        Me.txtName.BxParallelParentField = Nothing
        Me.txtName.BxPreviousField = Nothing
        Me.txtName.BxTableId = "PERSONGROUP"
        Me.txtName.BxUserHidable = False
        Me.txtName.Location = New System.Drawing.Point(208, 24)
        Me.txtName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtName.MaxLength = 64
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(375, 20)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.BxParallelParentField = Me.txtName
        Me.lblName.BxPreviousField = Nothing
        Me.lblName.Location = New System.Drawing.Point(8, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(200, 16)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "User Group Name"
        '
        'UserGroupViewData1
        '
        Me.UserGroupViewData1.RenleRo = Nothing
        Me.UserGroupViewData1.Session = Nothing
        Me.UserGroupViewData1.SourceDataChangedTimeStamp = New Date(2009, 9, 10, 8, 57, 51, 749)
        Me.UserGroupViewData1.UIUserActions = Nothing
        Me.UserGroupViewData1.UIUserGroup = Nothing
        Me.UserGroupViewData1.UserActions = Nothing
        Me.UserGroupViewData1.UserGroup = Nothing
        Me.UserGroupViewData1.UserGroupObj = Nothing
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Normal
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.NONE
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Me.chkIsSiteGroup
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 76)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.UNDEFINED
        Me.DocumentLinkView.Size = New System.Drawing.Size(587, 134)
        Me.DocumentLinkView.TabIndex = 4
        '
        'lblIsSiteGroup
        '
        Me.lblIsSiteGroup.AutoEllipsis = True
        Me.lblIsSiteGroup.BxParallelParentField = Me.chkIsSiteGroup
        Me.lblIsSiteGroup.BxPreviousField = Nothing
        Me.lblIsSiteGroup.Location = New System.Drawing.Point(8, 52)
        Me.lblIsSiteGroup.Name = "lblIsSiteGroup"
        Me.lblIsSiteGroup.Size = New System.Drawing.Size(200, 16)
        Me.lblIsSiteGroup.TabIndex = 2
        Me.lblIsSiteGroup.Text = "Site Group"
        '
        'chkIsSiteGroup
        '
        Me.chkIsSiteGroup.BxFieldId = "ISSITEGROUP"
        Me.chkIsSiteGroup.BxImportant = False
        Me.chkIsSiteGroup.BxLabelField = Me.lblIsSiteGroup
        Me.chkIsSiteGroup.BxParallelField = Nothing
        Me.chkIsSiteGroup.BxParallelParentField = Nothing
        Me.chkIsSiteGroup.BxPreviousField = Nothing
        Me.chkIsSiteGroup.BxTableId = "PERSONGROUP"
        Me.chkIsSiteGroup.BxUserHidable = False
        Me.chkIsSiteGroup.Enabled = False
        Me.chkIsSiteGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkIsSiteGroup.Location = New System.Drawing.Point(208, 52)
        Me.chkIsSiteGroup.Name = "chkIsSiteGroup"
        Me.chkIsSiteGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIsSiteGroup.Size = New System.Drawing.Size(16, 20)
        Me.chkIsSiteGroup.TabIndex = 3
        '
        'UserGroupView
        '
        Me.AutoScroll = True
        Me.BxCaption = "User Group"
        Me.BxDataSource = Me.UserGroupViewData1
        Me.BxShowCaption = True
        Me.Controls.Add(Me.lblIsSiteGroup)
        Me.Controls.Add(Me.chkIsSiteGroup)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Name = "UserGroupView"
        Me.Size = New System.Drawing.Size(591, 218)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UserGroupViewData1 As BrideLia.DataAware.UserGroupViewData
    Friend WithEvents txtName As RenmeNia.DtTextBox
    Friend WithEvents lblName As JalriZo.Label

    Private components As System.ComponentModel.Container
    Friend WithEvents lblIsSiteGroup As JalriZo.Label
    Friend WithEvents chkIsSiteGroup As RenmeNia.DtCheckBox
    Friend WithEvents DocumentLinkView As QualeRia.DataForm.DocumentLinkView

#End Region

End Class
End Namespace
