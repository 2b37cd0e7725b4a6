Imports ValleRo
Namespace DataForm
Partial Class frmElectronicSignature
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            SignStatusList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents lblStatus As JalriZo.Label
    Friend WithEvents SignStatusList As BrideLia.DataAware.GeneralListBuilder
    Friend WithEvents cboSignStatus As NorleRen.Combo.EllaLinCombo
    Friend WithEvents lblApproved As JalriZo.Label
    Friend WithEvents chkApproved As JalriZo.CheckBox
    Friend WithEvents lblUserID As JalriZo.Label
    Friend WithEvents lblPassword As JalriZo.Label
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblSignTarget As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmElectronicSignature))
        Me.butOk = New JalriZo.Button
        Me.butCancel = New JalriZo.Button
        Me.lblStatus = New JalriZo.Label
        Me.SignStatusList = New BrideLia.DataAware.GeneralListBuilder
        Me.cboSignStatus = New NorleRen.Combo.EllaLinCombo
        Me.lblApproved = New JalriZo.Label
        Me.chkApproved = New JalriZo.CheckBox
        Me.lblUserID = New JalriZo.Label
        Me.lblPassword = New JalriZo.Label
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblSignTarget = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.AutoEllipsis = True
        Me.butOk.BxLabelField = Nothing
        Me.butOk.BxParallelField = Nothing
        Me.butOk.BxParallelParentField = Nothing
        Me.butOk.BxPreviousField = Nothing
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.Define
        Me.butOk.Enabled = False
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(276, 160)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(88, 24)
        Me.butOk.TabIndex = 9
        Me.butOk.Text = "Ok"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Delete
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(372, 160)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 10
        Me.butCancel.Text = "Cancel"
        '
        'lblStatus
        '
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.BxParallelParentField = Nothing
        Me.lblStatus.BxPreviousField = Nothing
        Me.lblStatus.Location = New System.Drawing.Point(8, 40)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(200, 20)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Status"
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
        Me.SignStatusList.SourceDataChangedTimeStamp = New Date(2009, 9, 14, 10, 9, 31, 655)
        '
        'cboSignStatus
        '
        Me.cboSignStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSignStatus.BxItemAddNew = False
        Me.cboSignStatus.BxItemNothing = False
        Me.cboSignStatus.BxListSource = Me.SignStatusList
        Me.cboSignStatus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSignStatus.ImageList = Nothing
        Me.cboSignStatus.ItemHeight = 16
        Me.cboSignStatus.Location = New System.Drawing.Point(208, 40)
        Me.cboSignStatus.Name = "cboSignStatus"
        Me.cboSignStatus.Size = New System.Drawing.Size(252, 22)
        Me.cboSignStatus.TabIndex = 2
        '
        'lblApproved
        '
        Me.lblApproved.AutoEllipsis = True
        Me.lblApproved.BxParallelParentField = Nothing
        Me.lblApproved.BxPreviousField = Nothing
        Me.lblApproved.Location = New System.Drawing.Point(8, 70)
        Me.lblApproved.Name = "lblApproved"
        Me.lblApproved.Size = New System.Drawing.Size(200, 20)
        Me.lblApproved.TabIndex = 3
        Me.lblApproved.Text = "Approved"
        '
        'chkApproved
        '
        Me.chkApproved.Location = New System.Drawing.Point(208, 70)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Size = New System.Drawing.Size(24, 20)
        Me.chkApproved.TabIndex = 4
        '
        'lblUserID
        '
        Me.lblUserID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUserID.AutoEllipsis = True
        Me.lblUserID.BxParallelParentField = Nothing
        Me.lblUserID.BxPreviousField = Nothing
        Me.lblUserID.Location = New System.Drawing.Point(8, 100)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(200, 20)
        Me.lblUserID.TabIndex = 5
        Me.lblUserID.Text = "User ID"
        '
        'lblPassword
        '
        Me.lblPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPassword.AutoEllipsis = True
        Me.lblPassword.BxParallelParentField = Nothing
        Me.lblPassword.BxPreviousField = Nothing
        Me.lblPassword.Location = New System.Drawing.Point(8, 130)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(200, 20)
        Me.lblPassword.TabIndex = 7
        Me.lblPassword.Text = "Password"
        '
        'txtUserID
        '
        Me.txtUserID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserID.Location = New System.Drawing.Point(208, 100)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(252, 20)
        Me.txtUserID.TabIndex = 6
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(208, 130)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(252, 20)
        Me.txtPassword.TabIndex = 8
        '
        'lblSignTarget
        '
        Me.lblSignTarget.AutoEllipsis = True
        Me.lblSignTarget.Location = New System.Drawing.Point(8, 8)
        Me.lblSignTarget.Name = "lblSignTarget"
        Me.lblSignTarget.Size = New System.Drawing.Size(448, 24)
        Me.lblSignTarget.TabIndex = 0
        '
        'frmElectronicSignature
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(468, 198)
        Me.Controls.Add(Me.lblSignTarget)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.cboSignStatus)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.chkApproved)
        Me.Controls.Add(Me.lblApproved)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmElectronicSignature"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Electronic Signature"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
