Partial Public Class frmBase
    Inherits JalriZo.Form

    Friend WithEvents chkAVGOnly As JalriZo.CheckBox
    Friend WithEvents LL As combit.ListLabel20.ListLabel

#Region " Windows Form Designer generated code "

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents butPrint As JalriZo.Button
    Friend WithEvents butNew As JalriZo.Button
    Friend WithEvents butDesign As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents butDelete As JalriZo.Button
    Friend WithEvents butRename As JalriZo.Button
    Friend WithEvents butPreview As JalriZo.Button
    Friend WithEvents chkPrintHistory As JalriZo.CheckBox
    Protected WithEvents BxObjectListView1 As FenlaTec.List.BxObjectListView
    Private WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LblLayoutName As JalriZo.Label
    Friend WithEvents LblLayoutDesc As JalriZo.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents CboLayout As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents butRemove As JalriZo.Button
    Friend WithEvents lblPrintList As JalriZo.Label
    Friend WithEvents chkRepeats As JalriZo.CheckBox
    Friend WithEvents butHelp As JalriZo.Button
    Friend WithEvents chkResults As JalriZo.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBase))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkAVGOnly = New JalriZo.CheckBox()
        Me.chkResults = New JalriZo.CheckBox()
        Me.butHelp = New JalriZo.Button()
        Me.chkRepeats = New JalriZo.CheckBox()
        Me.butRemove = New JalriZo.Button()
        Me.chkPrintHistory = New JalriZo.CheckBox()
        Me.butPreview = New JalriZo.Button()
        Me.butRename = New JalriZo.Button()
        Me.butDelete = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
        Me.butDesign = New JalriZo.Button()
        Me.butNew = New JalriZo.Button()
        Me.butPrint = New JalriZo.Button()
        Me.BxObjectListView1 = New FenlaTec.List.BxObjectListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.LblLayoutName = New JalriZo.Label()
        Me.LblLayoutDesc = New JalriZo.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.CboLayout = New System.Windows.Forms.ComboBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblPrintList = New JalriZo.Label()
        Me.LL = New combit.ListLabel20.ListLabel()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkAVGOnly)
        Me.Panel2.Controls.Add(Me.chkResults)
        Me.Panel2.Controls.Add(Me.butHelp)
        Me.Panel2.Controls.Add(Me.chkRepeats)
        Me.Panel2.Controls.Add(Me.butRemove)
        Me.Panel2.Controls.Add(Me.chkPrintHistory)
        Me.Panel2.Controls.Add(Me.butPreview)
        Me.Panel2.Controls.Add(Me.butRename)
        Me.Panel2.Controls.Add(Me.butDelete)
        Me.Panel2.Controls.Add(Me.butCancel)
        Me.Panel2.Controls.Add(Me.butDesign)
        Me.Panel2.Controls.Add(Me.butNew)
        Me.Panel2.Controls.Add(Me.butPrint)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(367, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(108, 337)
        Me.Panel2.TabIndex = 7
        '
        'chkAVGOnly
        '
        Me.chkAVGOnly.AutoEllipsis = True
        Me.chkAVGOnly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAVGOnly.Location = New System.Drawing.Point(3, 184)
        Me.chkAVGOnly.Name = "chkAVGOnly"
        Me.chkAVGOnly.Size = New System.Drawing.Size(100, 20)
        Me.chkAVGOnly.TabIndex = 7
        Me.chkAVGOnly.Text = "AVG Only"
        '
        'chkResults
        '
        Me.chkResults.AutoEllipsis = True
        Me.chkResults.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkResults.Location = New System.Drawing.Point(3, 164)
        Me.chkResults.Name = "chkResults"
        Me.chkResults.Size = New System.Drawing.Size(100, 20)
        Me.chkResults.TabIndex = 6
        Me.chkResults.Text = "Results"
        '
        'butHelp
        '
        Me.butHelp.AutoEllipsis = True
        Me.butHelp.BxLabelField = Nothing
        Me.butHelp.BxParallelField = Nothing
        Me.butHelp.BxParallelParentField = Nothing
        Me.butHelp.BxPreviousField = Nothing
        Me.butHelp.BxTextSel = JalriZo.GeneralTexts.Help
        Me.butHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butHelp.Location = New System.Drawing.Point(4, 206)
        Me.butHelp.Name = "butHelp"
        Me.butHelp.Size = New System.Drawing.Size(100, 24)
        Me.butHelp.TabIndex = 8
        Me.butHelp.Text = "Help"
        '
        'chkRepeats
        '
        Me.chkRepeats.AutoEllipsis = True
        Me.chkRepeats.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRepeats.Location = New System.Drawing.Point(4, 144)
        Me.chkRepeats.Name = "chkRepeats"
        Me.chkRepeats.Size = New System.Drawing.Size(100, 20)
        Me.chkRepeats.TabIndex = 5
        Me.chkRepeats.Text = "All Repeats"
        '
        'butRemove
        '
        Me.butRemove.AutoEllipsis = True
        Me.butRemove.BxLabelField = Nothing
        Me.butRemove.BxParallelField = Nothing
        Me.butRemove.BxParallelParentField = Nothing
        Me.butRemove.BxPreviousField = Nothing
        Me.butRemove.BxTextSel = JalriZo.GeneralTexts.Help
        Me.butRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butRemove.Location = New System.Drawing.Point(4, 70)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(100, 24)
        Me.butRemove.TabIndex = 2
        Me.butRemove.Text = "Remove"
        '
        'chkPrintHistory
        '
        Me.chkPrintHistory.AutoEllipsis = True
        Me.chkPrintHistory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPrintHistory.Location = New System.Drawing.Point(4, 124)
        Me.chkPrintHistory.Name = "chkPrintHistory"
        Me.chkPrintHistory.Size = New System.Drawing.Size(100, 20)
        Me.chkPrintHistory.TabIndex = 4
        Me.chkPrintHistory.Text = "History"
        '
        'butPreview
        '
        Me.butPreview.AutoEllipsis = True
        Me.butPreview.BxLabelField = Nothing
        Me.butPreview.BxParallelField = Nothing
        Me.butPreview.BxParallelParentField = Nothing
        Me.butPreview.BxPreviousField = Nothing
        Me.butPreview.BxTextSel = JalriZo.GeneralTexts.Help
        Me.butPreview.Enabled = False
        Me.butPreview.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butPreview.Location = New System.Drawing.Point(4, 44)
        Me.butPreview.Name = "butPreview"
        Me.butPreview.Size = New System.Drawing.Size(100, 24)
        Me.butPreview.TabIndex = 1
        Me.butPreview.Text = "Preview"
        '
        'butRename
        '
        Me.butRename.AutoEllipsis = True
        Me.butRename.BxLabelField = Nothing
        Me.butRename.BxParallelField = Nothing
        Me.butRename.BxParallelParentField = Nothing
        Me.butRename.BxPreviousField = Nothing
        Me.butRename.BxTextSel = JalriZo.GeneralTexts.Help
        Me.butRename.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butRename.Location = New System.Drawing.Point(4, 284)
        Me.butRename.Name = "butRename"
        Me.butRename.Size = New System.Drawing.Size(100, 24)
        Me.butRename.TabIndex = 11
        Me.butRename.Text = "Rename"
        '
        'butDelete
        '
        Me.butDelete.AutoEllipsis = True
        Me.butDelete.BxLabelField = Nothing
        Me.butDelete.BxParallelField = Nothing
        Me.butDelete.BxParallelParentField = Nothing
        Me.butDelete.BxPreviousField = Nothing
        Me.butDelete.BxTextSel = JalriZo.GeneralTexts.DeleteButton
        Me.butDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDelete.Location = New System.Drawing.Point(4, 310)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(100, 24)
        Me.butDelete.TabIndex = 12
        Me.butDelete.Text = "Delete"
        '
        'butCancel
        '
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.CancelButton
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(4, 96)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(100, 24)
        Me.butCancel.TabIndex = 3
        Me.butCancel.Text = "Cancel"
        '
        'butDesign
        '
        Me.butDesign.AutoEllipsis = True
        Me.butDesign.BxLabelField = Nothing
        Me.butDesign.BxParallelField = Nothing
        Me.butDesign.BxParallelParentField = Nothing
        Me.butDesign.BxPreviousField = Nothing
        Me.butDesign.BxTextSel = JalriZo.GeneralTexts.Help
        Me.butDesign.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDesign.Location = New System.Drawing.Point(4, 232)
        Me.butDesign.Name = "butDesign"
        Me.butDesign.Size = New System.Drawing.Size(100, 24)
        Me.butDesign.TabIndex = 9
        Me.butDesign.Text = "Design"
        '
        'butNew
        '
        Me.butNew.AutoEllipsis = True
        Me.butNew.BxLabelField = Nothing
        Me.butNew.BxParallelField = Nothing
        Me.butNew.BxParallelParentField = Nothing
        Me.butNew.BxPreviousField = Nothing
        Me.butNew.BxTextSel = JalriZo.GeneralTexts.Help
        Me.butNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butNew.Location = New System.Drawing.Point(4, 258)
        Me.butNew.Name = "butNew"
        Me.butNew.Size = New System.Drawing.Size(100, 24)
        Me.butNew.TabIndex = 10
        Me.butNew.Text = "New"
        '
        'butPrint
        '
        Me.butPrint.AutoEllipsis = True
        Me.butPrint.BxLabelField = Nothing
        Me.butPrint.BxParallelField = Nothing
        Me.butPrint.BxParallelParentField = Nothing
        Me.butPrint.BxPreviousField = Nothing
        Me.butPrint.BxTextSel = JalriZo.GeneralTexts.Print
        Me.butPrint.Enabled = False
        Me.butPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butPrint.Location = New System.Drawing.Point(4, 18)
        Me.butPrint.Name = "butPrint"
        Me.butPrint.Size = New System.Drawing.Size(100, 24)
        Me.butPrint.TabIndex = 0
        Me.butPrint.Text = "Print"
        '
        'BxObjectListView1
        '
        Me.BxObjectListView1.AllowDrop = True
        Me.BxObjectListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BxObjectListView1.AutoArrange = False
        Me.BxObjectListView1.BxShowPopUpMenu = True
        Me.BxObjectListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.BxObjectListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.BxObjectListView1.Location = New System.Drawing.Point(10, 20)
        Me.BxObjectListView1.Name = "BxObjectListView1"
        Me.BxObjectListView1.Size = New System.Drawing.Size(350, 163)
        Me.BxObjectListView1.TabIndex = 1
        Me.BxObjectListView1.UseCompatibleStateImageBehavior = False
        Me.BxObjectListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        '
        'LblLayoutName
        '
        Me.LblLayoutName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblLayoutName.AutoEllipsis = True
        Me.LblLayoutName.BxParallelParentField = Nothing
        Me.LblLayoutName.BxPreviousField = Nothing
        Me.LblLayoutName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblLayoutName.Location = New System.Drawing.Point(10, 187)
        Me.LblLayoutName.Name = "LblLayoutName"
        Me.LblLayoutName.Size = New System.Drawing.Size(350, 16)
        Me.LblLayoutName.TabIndex = 2
        Me.LblLayoutName.Text = "Layout Name:"
        '
        'LblLayoutDesc
        '
        Me.LblLayoutDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblLayoutDesc.AutoEllipsis = True
        Me.LblLayoutDesc.BxParallelParentField = Nothing
        Me.LblLayoutDesc.BxPreviousField = Nothing
        Me.LblLayoutDesc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblLayoutDesc.Location = New System.Drawing.Point(10, 235)
        Me.LblLayoutDesc.Name = "LblLayoutDesc"
        Me.LblLayoutDesc.Size = New System.Drawing.Size(350, 16)
        Me.LblLayoutDesc.TabIndex = 4
        Me.LblLayoutDesc.Text = "Layout Description:"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtDescription.Enabled = False
        Me.txtDescription.Location = New System.Drawing.Point(10, 251)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(350, 56)
        Me.txtDescription.TabIndex = 5
        '
        'CboLayout
        '
        Me.CboLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboLayout.ItemHeight = 13
        Me.CboLayout.Location = New System.Drawing.Point(10, 203)
        Me.CboLayout.Name = "CboLayout"
        Me.CboLayout.Size = New System.Drawing.Size(350, 21)
        Me.CboLayout.Sorted = True
        Me.CboLayout.TabIndex = 3
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 316)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(350, 18)
        Me.ProgressBar1.Step = 25
        Me.ProgressBar1.TabIndex = 6
        Me.ProgressBar1.Visible = False
        '
        'lblPrintList
        '
        Me.lblPrintList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrintList.AutoEllipsis = True
        Me.lblPrintList.BxParallelParentField = Nothing
        Me.lblPrintList.BxPreviousField = Nothing
        Me.lblPrintList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPrintList.Location = New System.Drawing.Point(10, 4)
        Me.lblPrintList.Name = "lblPrintList"
        Me.lblPrintList.Size = New System.Drawing.Size(350, 16)
        Me.lblPrintList.TabIndex = 0
        Me.lblPrintList.Text = "Print List:"
        '
        'LL
        '
        Me.LL.CompressStorage = True
        Me.LL.DebugLogFilePath = "C:\WINDOWS\COMBIT.LOG"
        Me.LL.LicensingInfo = "YOUR_LICENSING_INFO"
        Me.LL.PreviewControl = CType(Nothing, Object)
        '
        'frmBase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(477, 341)
        Me.Controls.Add(Me.lblPrintList)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.LblLayoutName)
        Me.Controls.Add(Me.LblLayoutDesc)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.CboLayout)
        Me.Controls.Add(Me.BxObjectListView1)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(250, 200)
        Me.Name = "frmBase"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBase"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
