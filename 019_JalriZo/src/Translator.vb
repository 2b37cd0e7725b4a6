' Gives an ITranslatableControl a context menu whose Edit Text item opens a modal frmNewText
' dialog for that control. LangMenu keeps the control it was built for and passes it to
' Translator.UserEnterNewText when the item is clicked. Each menu caption comes from
' LangMan.GetMenuText, which is given a key and an English text.
Imports System.Windows.Forms
Imports TalbedexLang

Friend Class LangMenu
    Inherits System.Windows.Forms.ContextMenu

    ''' <summary>
    ''' The control this menu was built for; every Edit Text click acts on it.
    ''' </summary>
    Dim _translatableControl As ITranslatableControl
    Friend Sub New(ByVal translatableControl As ITranslatableControl)
        MyBase.New()
        _translatableControl = translatableControl
        Me.mnuEditText = New MenuItem(LangMan.GetMenuText("EditText", "Edit Text", LangMan.ReturnTextTypes.DB), New System.EventHandler(AddressOf Me.mnuEditText_Click))
        Me.MenuItems.Add(mnuEditText)
        Me.mnuOriginalText = New MenuItem(LangMan.GetMenuText("GetOriginalText", "Get Original Text", LangMan.ReturnTextTypes.DB), New System.EventHandler(AddressOf Me.mnuOriginalText_Click))
        ' Created hidden, so Edit Text is the only visible item until some code sets Visible.
        mnuOriginalText.Visible = False
        Me.MenuItems.Add(mnuOriginalText)
        Me.mnuHide = New MenuItem(LangMan.GetMenuText("HideField", "Hide field", LangMan.ReturnTextTypes.DB))
        mnuHide.Visible = False
        Me.MenuItems.Add(mnuHide)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If mnuEditText IsNot Nothing Then mnuEditText.Dispose()
            If mnuOriginalText IsNot Nothing Then mnuOriginalText.Dispose()
            If mnuHide IsNot Nothing Then mnuHide.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents mnuEditText As MenuItem
    Private WithEvents mnuOriginalText As MenuItem
    Private WithEvents mnuHide As MenuItem

    Public Sub mnuEditText_Click(ByVal sender As Object, ByVal e As EventArgs)
        Translator.UserEnterNewText(_translatableControl)
    End Sub
    Public Sub mnuOriginalText_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
End Class
Friend Class Translator

    Public Shared Sub UserEnterNewText(ByVal ctrl As ITranslatableControl)
        Dim frmNewTextIns = New frmNewText(ctrl)
        ' ShowDialog blocks until the dialog closes, so Dispose runs only after the user has
        ' finished with it.
        frmNewTextIns.ShowDialog()
        frmNewTextIns.Dispose()
    End Sub

End Class
