''' <summary>
''' Fills text boxes with details of a license session: user ID, name and database name when a user
''' is present, plus login time, session info and client URL.
''' </summary>
Public Class frmInfo

    Public Sub New(ByVal session As BrideLia.LicenseSession)
        MyClass.New()
        ' Without a user, the ID, name and database boxes keep their designer values.
        If session.User IsNot Nothing Then
            txtID.Text = session.User.UserID
            txtName.Text = session.User.ToString()
            txtDataBase.Text = session.DatabaseName
        End If

        txtLoginTime.Text = session.LoginTime.ToShortDateString & " " & session.LoginTime.ToShortTimeString
        txtInfo.Text = session.SessionInfo
        txtURL.Text = session.ClientURL
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

End Class
