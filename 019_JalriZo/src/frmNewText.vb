Imports TalbedexLang

''' <summary>
''' Dialog in which the user enters a new text for a translatable control. It shows the original
''' text, starts from the current one and hands the entered text to the control on OK.
''' </summary>
Friend Class frmNewText
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control whose text the dialog edits; the OK handler writes the entered text back to it, and
    ''' Cancel leaves it untouched.
    ''' </summary>
    Private ReadOnly _ctrl As ITranslatableControl
    Friend WithEvents lblOriginal As System.Windows.Forms.Label
    Friend WithEvents txtOriginal As System.Windows.Forms.TextBox
    Friend WithEvents lblNewText As System.Windows.Forms.Label
    Friend WithEvents txtNewText As System.Windows.Forms.TextBox
    Friend WithEvents butOk As Button
    Friend WithEvents butCancel As Button

    Friend Sub New(ByVal ctrl As ITranslatableControl)
        MyBase.New()
        InitializeComponent()
        _ctrl = ctrl
        ' The text boxes are created in InitializeComponent, so they can only be filled after that
        ' call; the original text is shown read-only for comparison.
        txtOriginal.Text = ctrl.BxGetOriginalText()
        txtNewText.Text = ctrl.BxText
    End Sub

    Private Sub InitializeComponent()
        lblOriginal = New System.Windows.Forms.Label With {.Name = "lblOriginal", .Location = New Point(8, 11), .Size = New Size(100, 20),
            .Text = LangMan.GetFormText("frmNewText", "lblOriginal", "Original text:")}
        txtOriginal = New System.Windows.Forms.TextBox With {.Name = "txtOriginal", .Location = New Point(112, 8), .Size = New Size(272, 20), .ReadOnly = True, .TabStop = False}
        lblNewText = New System.Windows.Forms.Label With {.Name = "lblNewText", .Location = New Point(8, 39), .Size = New Size(100, 20),
            .Text = LangMan.GetFormText("frmNewText", "lblNewText", "New text:")}
        txtNewText = New System.Windows.Forms.TextBox With {.Name = "txtNewText", .Location = New Point(112, 36), .Size = New Size(272, 20), .TabIndex = 0}
        butOk = New Button With {.Name = "butOk", .Location = New Point(216, 68), .Size = New Size(80, 24), .TabIndex = 1, .BxTextSel = GeneralTexts.Ok}
        butCancel = New Button With {.Name = "butCancel", .Location = New Point(304, 68), .Size = New Size(80, 24), .TabIndex = 2, .BxTextSel = GeneralTexts.Cancel,
            .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Controls.AddRange(New Control() {lblOriginal, txtOriginal, lblNewText, txtNewText, butOk, butCancel})
        AcceptButton = butOk
        CancelButton = butCancel
        ClientSize = New Size(392, 100)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Name = "frmNewText"
        Text = LangMan.GetFormText("frmNewText", "Edit Text")
    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butOk.Click
        ' The new text reaches the control before DialogResult is set, and setting DialogResult
        ' closes the modal form. Cancel closes through its own DialogResult and never calls
        ' BxChangeText.
        _ctrl.BxChangeText(txtNewText.Text)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
