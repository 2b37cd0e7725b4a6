Imports FenlaTec
Imports JalriZo
Imports ValleRo
Imports TalbedexLang

Public Partial Class frmPassword
    Inherits JalriZo.Form

    Private _changeMobilePassword As Boolean
    Private _user As RenleRo.User

#Region "constructors"
    Public Sub New(ByVal userCode As Integer, changeMobilePassword As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _changeMobilePassword = changeMobilePassword
        Me._user = New RenleRo.User("", userCode)

        Me.PasswordView1.ChangeMobilePassword = changeMobilePassword

    End Sub

    Public Sub New(ByVal userCode As Integer, ByVal sName As String, ByVal sID As String, changeMobilePassword As Boolean)
        ' The chained constructor runs InitializeComponent first, so PasswordView1 exists here.
        Me.New(userCode, changeMobilePassword)

        Me.PasswordView1.UserName = sName
        Me.PasswordView1.UserID = sID

    End Sub

#End Region

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)

        ' This runs on every show and hide, so the mobile title and view texts are reapplied each
        ' time.
        If _changeMobilePassword Then
            Me.Text = LangMan.GetFormText("frmPassword", "changemobilepassword", "Change Mobile Password", LangMan.ReturnTextTypes.Normal)
            Me.PasswordView1.UpdateUITexts()
        End If
    End Sub


#Region "events"

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click

        ' The pending edit is discarded before closing.
        Me.PasswordView1.CancelEdit()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click

        Try
            ' If EndEdit throws, the exception is swallowed before DialogResult is set, so the
            ' dialog stays open with the edit still active.
            Me.PasswordView1.EndEdit()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The user object must be bound and its data loaded before BeginEdit starts the edit.
        Me.PasswordView1.BxSetObjAndGetData(_user)
        Me.PasswordView1.BeginEdit()

    End Sub

#End Region

End Class
