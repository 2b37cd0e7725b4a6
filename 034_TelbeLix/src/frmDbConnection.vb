''' <summary> Represents the dialog that adds a database entry to the server's connection list, or
''' edits one. The entry given is changed in place when the dialog closes with OK.
''' </summary>
Public Class frmDbConnection
    Inherits System.Windows.Forms.Form

    Private _connection As ValleRo.Connection
    Private _isEdit As Boolean

    Public Sub New(ByVal connection As ValleRo.Connection, ByVal isEdit As Boolean)
        Me.New()
        _connection = connection
        _isEdit = isEdit

        txtVisibleName.Text = connection.VisibleName
        txtHost.Text = connection.Host
        cboProvider.Text = connection.Provider
        txtUser.Text = connection.User
        ' The password box shows the plain password; it is stored encrypted.
        If connection.PCrypt Then
            txtPassword.Text = ValleRo.Helpers.DecryptRijndael(connection.P)
        Else
            txtPassword.Text = connection.P
        End If
        txtDbName.Text = connection.DbName
        chkWinAuth.Checked = connection.WinAuth
        ChangeControlStates()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The entry given to the constructor, with the dialog's values once it closed with OK.
    ''' </summary>
    Public ReadOnly Property Connection() As ValleRo.Connection
        Get
            Return _connection
        End Get
    End Property

#Region " Event Handlers "

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim visibleName As String = txtVisibleName.Text.Trim()
        ' A new entry, or an edited entry under a new name, must not take the name of another.
        Dim renamed As Boolean = Not _isEdit OrElse Not String.Equals(visibleName, _connection.VisibleName, StringComparison.OrdinalIgnoreCase)
        If renamed AndAlso frmDbList.ConnectionExists(New ValleRo.Connection(visibleName, "", "", "", "", "", False)) Then
            MessageBox.Show("A database connection named '" & visibleName & "' already exists.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        _connection.VisibleName = visibleName
        _connection.Host = txtHost.Text
        _connection.Provider = cboProvider.Text
        _connection.User = txtUser.Text
        _connection.P = ValleRo.Helpers.EncryptRijndael(txtPassword.Text)
        _connection.PCrypt = True
        _connection.DbName = txtDbName.Text
        _connection.WinAuth = chkWinAuth.Checked

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub txtVisibleName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVisibleName.TextChanged
        butOK.Enabled = txtVisibleName.Text.Trim().Length > 0
    End Sub

    Private Sub chkWinAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWinAuth.CheckedChanged
        ChangeControlStates()
    End Sub

    ''' <summary>
    ''' Windows authentication logs in with the Windows account, so user and password are not used.
    ''' </summary>
    Private Sub ChangeControlStates()
        txtUser.Enabled = Not chkWinAuth.Checked
        txtPassword.Enabled = Not chkWinAuth.Checked
    End Sub

#End Region

End Class
