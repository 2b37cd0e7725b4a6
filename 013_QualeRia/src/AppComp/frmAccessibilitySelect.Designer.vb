Option Strict Off
Option Explicit On 

Imports NorleRen.List
Imports BrideLia.DataAware

Namespace AppComp
Partial Class frmAccessibilitySelect
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
			UserGroupList1.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents UserGroupList1 As UserGroupList
	Friend WithEvents UserGroupListView As NorleRen.List.EllaLinListView
#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.butCancel = New JalriZo.Button
        Me.butOk = New JalriZo.Button
        Me.UserGroupList1 = New UserGroupList
        Me.UserGroupListView = New NorleRen.List.EllaLinListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butCancel.Location = New System.Drawing.Point(192, 128)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(78, 20)
        Me.butCancel.TabIndex = 2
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
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.OK
        Me.butOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butOk.Location = New System.Drawing.Point(112, 128)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(74, 20)
        Me.butOk.TabIndex = 1
        Me.butOk.Text = "Ok"
        '
        'UserGroupList1
        '
        Me.UserGroupList1.AllGroups = True
        Me.UserGroupList1.OnlySiteGroups = True
        Me.UserGroupList1.InGroup = False
        Me.UserGroupList1.Session = Nothing
        Me.UserGroupList1.SourceDataChangedTimeStamp = New Date(2005, 2, 23, 10, 54, 44, 814)
        Me.UserGroupList1.User = Nothing
        '
        'UserGroupListView
        '
        Me.UserGroupListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserGroupListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.UserGroupListView.BxListSource = Me.UserGroupList1
        Me.UserGroupListView.CheckBoxes = True
        Me.UserGroupListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.UserGroupListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.UserGroupListView.Location = New System.Drawing.Point(0, 0)
        Me.UserGroupListView.Name = "UserGroupListView"
        Me.UserGroupListView.Size = New System.Drawing.Size(276, 120)
        Me.UserGroupListView.TabIndex = 0
        Me.UserGroupListView.UseCompatibleStateImageBehavior = False
        Me.UserGroupListView.View = System.Windows.Forms.View.Details
        '
        'frmAccessibilitySelect
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(274, 150)
        Me.ControlBox = False
        Me.Controls.Add(Me.UserGroupListView)
        Me.Controls.Add(Me.butOk)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAccessibilitySelect"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub


#End Region

End Class

End Namespace
