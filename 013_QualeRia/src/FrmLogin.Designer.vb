Partial Class frmLogin
    Inherits JalriZo.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents lblPassword As JalriZo.Label
    Protected WithEvents butCancel As JalriZo.Button
    Protected WithEvents butOk As JalriZo.Button
    Public WithEvents txtPassWord As System.Windows.Forms.TextBox
    Protected WithEvents lblUserID As JalriZo.Label
    Public WithEvents txtUserID As System.Windows.Forms.TextBox
    Protected WithEvents lblDatbase As JalriZo.Label
    Friend WithEvents lblDatabaseName As System.Windows.Forms.Label
    Protected WithEvents butDatabase As RenmeNia.DtButton
    Friend WithEvents cboDatabase As System.Windows.Forms.ComboBox
    Friend WithEvents panLogin As System.Windows.Forms.Panel
    Friend WithEvents panStandAlone As System.Windows.Forms.Panel
    Friend WithEvents panServerDb As System.Windows.Forms.Panel
    Friend WithEvents panServer As System.Windows.Forms.Panel
    Friend WithEvents lblHost As JalriZo.Label
    Protected WithEvents butHost As RenmeNia.DtButton
    Friend WithEvents cboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblLanguage As JalriZo.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lblHostName As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.lblUserID = New JalriZo.Label
        Me.lblPassword = New JalriZo.Label
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.txtPassWord = New System.Windows.Forms.TextBox
        Me.butCancel = New JalriZo.Button
        Me.butOk = New JalriZo.Button
        Me.butDatabase = New RenmeNia.DtButton
        Me.lblDatbase = New JalriZo.Label
        Me.lblDatabaseName = New System.Windows.Forms.Label
        Me.panServerDb = New System.Windows.Forms.Panel
        Me.cboDatabase = New System.Windows.Forms.ComboBox
        Me.panLogin = New System.Windows.Forms.Panel
        Me.panStandAlone = New System.Windows.Forms.Panel
        Me.lblLanguage = New JalriZo.Label
        Me.cboLanguage = New System.Windows.Forms.ComboBox
        Me.panServer = New System.Windows.Forms.Panel
        Me.butHost = New RenmeNia.DtButton
        Me.lblHost = New JalriZo.Label
        Me.lblHostName = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.panServerDb.SuspendLayout()
        Me.panLogin.SuspendLayout()
        Me.panStandAlone.SuspendLayout()
        Me.panServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUserID
        '
        Me.lblUserID.AutoEllipsis = True
        Me.lblUserID.BxParallelParentField = Nothing
        Me.lblUserID.BxPreviousField = Nothing
        Me.lblUserID.Location = New System.Drawing.Point(8, 4)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(200, 21)
        Me.lblUserID.TabIndex = 0
        Me.lblUserID.Text = "User ID:"
        '
        'lblPassword
        '
        Me.lblPassword.AutoEllipsis = True
        Me.lblPassword.BxParallelParentField = Nothing
        Me.lblPassword.BxPreviousField = Nothing
        Me.lblPassword.Location = New System.Drawing.Point(8, 36)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(200, 21)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password:"
        '
        'txtUserID
        '
        Me.txtUserID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserID.Location = New System.Drawing.Point(208, 4)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(244, 20)
        Me.txtUserID.TabIndex = 0
        '
        'txtPassWord
        '
        Me.txtPassWord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassWord.Location = New System.Drawing.Point(208, 36)
        Me.txtPassWord.Name = "txtPassWord"
        Me.txtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassWord.Size = New System.Drawing.Size(244, 20)
        Me.txtPassWord.TabIndex = 1
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.btn_cancel_text
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(362, 171)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 4
        Me.butCancel.Text = "Cancel"
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.AutoEllipsis = True
        Me.butOk.BxLabelField = Nothing
        Me.butOk.BxParallelField = Nothing
        Me.butOk.BxParallelParentField = Nothing
        Me.butOk.BxPreviousField = Nothing
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.btn_ok_text
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(266, 171)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(88, 24)
        Me.butOk.TabIndex = 3
        Me.butOk.Text = "Ok"
        '
        'butDatabase
        '
        Me.butDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDatabase.AutoEllipsis = True
        Me.butDatabase.BxImportant = True
        Me.butDatabase.BxLabelField = Nothing
        Me.butDatabase.BxParallelField = Nothing
        Me.butDatabase.BxParallelParentField = Nothing
        Me.butDatabase.BxPreviousField = Nothing
        Me.butDatabase.BxUserHidable = False
        Me.butDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butDatabase.Location = New System.Drawing.Point(427, 12)
        Me.butDatabase.Name = "butDatabase"
        Me.butDatabase.Size = New System.Drawing.Size(26, 21)
        Me.butDatabase.TabIndex = 0
        Me.butDatabase.Text = "..."
        Me.butDatabase.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblDatbase
        '
        Me.lblDatbase.AutoEllipsis = True
        Me.lblDatbase.BxParallelParentField = Nothing
        Me.lblDatbase.BxPreviousField = Nothing
        Me.lblDatbase.Location = New System.Drawing.Point(8, 12)
        Me.lblDatbase.Name = "lblDatbase"
        Me.lblDatbase.Size = New System.Drawing.Size(200, 21)
        Me.lblDatbase.TabIndex = 10
        Me.lblDatbase.Text = "Database:"
        '
        'lblDatabaseName
        '
        Me.lblDatabaseName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatabaseName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabaseName.Location = New System.Drawing.Point(208, 10)
        Me.lblDatabaseName.Name = "lblDatabaseName"
        Me.lblDatabaseName.Size = New System.Drawing.Size(244, 24)
        Me.lblDatabaseName.TabIndex = 11
        '
        'panServerDb
        '
        Me.panServerDb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panServerDb.Controls.Add(Me.cboDatabase)
        Me.panServerDb.Location = New System.Drawing.Point(208, 8)
        Me.panServerDb.Name = "panServerDb"
        Me.panServerDb.Size = New System.Drawing.Size(244, 28)
        Me.panServerDb.TabIndex = 12
        '
        'cboDatabase
        '
        Me.cboDatabase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabase.Location = New System.Drawing.Point(0, 0)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(244, 21)
        Me.cboDatabase.TabIndex = 0
        '
        'panLogin
        '
        Me.panLogin.Controls.Add(Me.lblUserID)
        Me.panLogin.Controls.Add(Me.lblPassword)
        Me.panLogin.Controls.Add(Me.txtUserID)
        Me.panLogin.Controls.Add(Me.txtPassWord)
        Me.panLogin.Dock = System.Windows.Forms.DockStyle.Top
        Me.panLogin.Location = New System.Drawing.Point(0, 102)
        Me.panLogin.Name = "panLogin"
        Me.panLogin.Size = New System.Drawing.Size(458, 60)
        Me.panLogin.TabIndex = 2
        '
        'panStandAlone
        '
        Me.panStandAlone.Controls.Add(Me.lblLanguage)
        Me.panStandAlone.Controls.Add(Me.cboLanguage)
        Me.panStandAlone.Controls.Add(Me.panServerDb)
        Me.panStandAlone.Controls.Add(Me.butDatabase)
        Me.panStandAlone.Controls.Add(Me.lblDatbase)
        Me.panStandAlone.Controls.Add(Me.lblDatabaseName)
        Me.panStandAlone.Dock = System.Windows.Forms.DockStyle.Top
        Me.panStandAlone.Location = New System.Drawing.Point(0, 32)
        Me.panStandAlone.Name = "panStandAlone"
        Me.panStandAlone.Size = New System.Drawing.Size(458, 70)
        Me.panStandAlone.TabIndex = 1
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoEllipsis = True
        Me.lblLanguage.BxParallelParentField = Nothing
        Me.lblLanguage.BxPreviousField = Nothing
        Me.lblLanguage.Location = New System.Drawing.Point(8, 46)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(200, 21)
        Me.lblLanguage.TabIndex = 14
        Me.lblLanguage.Text = "Language:"
        '
        'cboLanguage
        '
        Me.cboLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguage.FormattingEnabled = True
        Me.cboLanguage.Location = New System.Drawing.Point(208, 43)
        Me.cboLanguage.MaxDropDownItems = 15
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.Size = New System.Drawing.Size(244, 21)
        Me.cboLanguage.Sorted = True
        Me.cboLanguage.TabIndex = 13
        '
        'panServer
        '
        Me.panServer.Controls.Add(Me.butHost)
        Me.panServer.Controls.Add(Me.lblHost)
        Me.panServer.Controls.Add(Me.lblHostName)
        Me.panServer.Dock = System.Windows.Forms.DockStyle.Top
        Me.panServer.Location = New System.Drawing.Point(0, 0)
        Me.panServer.Name = "panServer"
        Me.panServer.Size = New System.Drawing.Size(458, 32)
        Me.panServer.TabIndex = 0
        '
        'butHost
        '
        Me.butHost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butHost.AutoEllipsis = True
        Me.butHost.BxImportant = True
        Me.butHost.BxLabelField = Nothing
        Me.butHost.BxParallelField = Nothing
        Me.butHost.BxParallelParentField = Nothing
        Me.butHost.BxPreviousField = Nothing
        Me.butHost.BxUserHidable = False
        Me.butHost.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butHost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butHost.Location = New System.Drawing.Point(427, 4)
        Me.butHost.Name = "butHost"
        Me.butHost.Size = New System.Drawing.Size(26, 21)
        Me.butHost.TabIndex = 1
        Me.butHost.Text = "..."
        Me.butHost.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblHost
        '
        Me.lblHost.AutoEllipsis = True
        Me.lblHost.BxParallelParentField = Nothing
        Me.lblHost.BxPreviousField = Nothing
        Me.lblHost.Location = New System.Drawing.Point(8, 12)
        Me.lblHost.Name = "lblHost"
        Me.lblHost.Size = New System.Drawing.Size(200, 21)
        Me.lblHost.TabIndex = 0
        Me.lblHost.Text = "Host"
        '
        'lblHostName
        '
        Me.lblHostName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHostName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHostName.Location = New System.Drawing.Point(208, 8)
        Me.lblHostName.Name = "lblHostName"
        Me.lblHostName.Size = New System.Drawing.Size(216, 24)
        Me.lblHostName.TabIndex = 0
        '
        'frmLogin
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(458, 202)
        Me.Controls.Add(Me.panLogin)
        Me.Controls.Add(Me.panStandAlone)
        Me.Controls.Add(Me.butOk)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.panServer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "WordDocuments\howtostartcmx.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.sTextId = "frmLogin"
        Me.Text = "ELVILIX - Login Information"
        Me.panServerDb.ResumeLayout(False)
        Me.panLogin.ResumeLayout(False)
        Me.panLogin.PerformLayout()
        Me.panStandAlone.ResumeLayout(False)
        Me.panServer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
