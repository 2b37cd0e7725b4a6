' Dialog that asks for a change-reason description for an audit trail and reports through the
' shared AuditTrailHandler's OkForAll flag how it was confirmed. Captions come from the language
' manager, and the save checkbox shows only with rights. Both OK buttons stay disabled until the
' combo text is nonblank, and Enter in the combo or checkbox closes with an OK result. OnClosing
' clears the text and the flag whenever the result isn't OK.
Imports TalbedexLang.LangMan

Public Delegate Function IsDescriptionNeededDelegate() As Boolean
Public Class frmChangeReason
    Private at As AuditTrailHandler
    ''' <summary>
    ''' Chains to the rights-only constructor for UI setup, then keeps the handler whose OkForAll
    ''' flag the buttons and OnClosing write.
    ''' </summary>
    Public Sub New(ByVal at As AuditTrailHandler, ByVal bATRights As Boolean)
        Me.New(bATRights)
        Me.at = at
    End Sub
    Public Sub New(ByVal bATRights As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = GetFormText("frmAuditTrail", "frmAuditTrailCaption", "Audit Trail", ReturnTextTypes.Normal)
        Me.lblDescription.Text = GetFormText("frmAuditTrail", "lblReasonDescription", "Description", ReturnTextTypes.Normal)
        Me.chkSaveAsTemplate.Text = GetFormText("frmAuditTrail", "chkSaveAsTemplate", "Save Description", ReturnTextTypes.Normal)
        If bATRights Then
            Me.chkSaveAsTemplate.Visible = True
        Else
            Me.chkSaveAsTemplate.Visible = False
        End If
        Me.butOK.Text = GetButtonText("Ok", "Ok", ReturnTextTypes.Normal)
        Me.butOkForAll.Text = GetButtonText("OkForAll", "Ok For All", ReturnTextTypes.Normal)
        ' Both start disabled; TextOrIndexChanged enables them once the combo holds non-whitespace
        ' text.
        Me.butOK.Enabled = False
        Me.butOkForAll.Enabled = False

    End Sub

    Private Sub butOkForAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOkForAll.Click
        at.OkForAll = True
        Close()
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' The flag is written after Close returns, so it replaces whatever OnClosing set during
        ' the close.
        Close()
        at.OkForAll = False
    End Sub

    Private Sub cboDescription_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDescription.KeyDown
        ' Enter confirms only when the trimmed text is nonempty; for a text of three spaces
        ' nothing happens, matching the disabled buttons.
        If e.KeyCode = Keys.Enter And _
            Len(Trim(Me.cboDescription.Text)) > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
            at.OkForAll = False
        End If
    End Sub

    Private Sub cboDescription_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDescription.SelectedIndexChanged
        TextOrIndexChanged()
    End Sub

    Private Sub cboDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDescription.TextChanged
        TextOrIndexChanged()
    End Sub

    Private Sub TextOrIndexChanged()
        If Len(Trim(Me.cboDescription.Text)) > 0 Then
            Me.butOK.Enabled = True
            Me.butOkForAll.Enabled = True
        Else
            Me.butOK.Enabled = False
            Me.butOkForAll.Enabled = False
        End If
        ' Saving is offered only for text not already among the listed items; picking an existing
        ' entry disables and unchecks the box.
        Me.chkSaveAsTemplate.Enabled = Not (cboDescription.Items.Contains(cboDescription.Text))
        If Me.chkSaveAsTemplate.Enabled = False Then Me.chkSaveAsTemplate.Checked = False
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            Me.cboDescription.Text = ""
            at.OkForAll = False
        End If
        MyBase.OnClosing(e)
    End Sub

    Private Sub chkSaveAsTemplate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkSaveAsTemplate.KeyUp
        If e.KeyCode = Keys.Enter And _
            Len(Trim(Me.cboDescription.Text)) > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
            at.OkForAll = False
        End If
    End Sub
End Class
