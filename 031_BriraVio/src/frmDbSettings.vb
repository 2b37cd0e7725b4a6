Imports System.Configuration

Namespace Global.BrideLia

    ''' <summary>
    ''' Dialog that edits the database the program opens: the DbConnection section of its
    ''' configuration file. The caller restarts the program after OK, so the new settings are read
    ''' at the next start.
    ''' </summary>
    Public Class frmDbSettings
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The constructor reads this section and butOK_Click writes it, so both use the same name.
        ''' </summary>
        Private Const sectionName As String = "DbConnection"

        Public Sub New(ByVal uiText As ValleRo.IUIText, ByVal options As VeltaRia.TOptions)
            MyBase.New()
            InitializeComponent()

            Me.Text = uiText.GetExistingFormText("frmDbSettings", "frmDbSettings", "Database Settings")
            lblHost.Text = uiText.GetExistingFormText("frmDbSettings", "lblHost", "Host")
            lblProvider.Text = uiText.GetExistingFormText("frmDbSettings", "lblProvider", "Provider")
            lblDbName.Text = uiText.GetExistingFormText("frmDbSettings", "lblDbName", "Database")
            lblUser.Text = uiText.GetExistingFormText("frmDbSettings", "lblUser", "User")
            lblPassword.Text = uiText.GetExistingFormText("frmDbSettings", "lblPassword", "Password")
            chkWinAuth.Text = uiText.GetExistingFormText("frmDbSettings", "chkWinAuth", "Windows authentication")
            butOK.Text = uiText.GetUniversalText("OK", "OK")
            butCancel.Text = uiText.GetUniversalText("Cancel", "Cancel")

            ' Oracle databases are offered only with the Oracle option.
            cboProvider.Items.Add(ValleRo.Connection.SqlServerProvider)
            ' Only the SQL Server provider is offered without this option.
            If options.OptionOracle Then
                cboProvider.Items.Add("OraOLEDB.Oracle.1")
            End If

            ' If the configuration file has no DbConnection section, GetSection returns Nothing
            ' and every field stays empty.
            Dim settings As IDictionary = CType(ConfigurationManager.GetSection(sectionName), IDictionary)
            If settings IsNot Nothing Then
                txtHost.Text = CStr(settings("Host"))
                cboProvider.Text = CStr(settings("Provider"))
                txtDbName.Text = CStr(settings("DbName"))
                txtUser.Text = CStr(settings("User"))
                txtPassword.Text = CStr(settings("Password"))
                ' butOK_Click stores the flag as "true" or "false". Any other value counts as
                ' unchecked, including a missing key, because CStr(Nothing) gives Nothing and
                ' Equals(Nothing, "true") is False.
                chkWinAuth.Checked = String.Equals(CStr(settings("WinAuth")), "true", StringComparison.OrdinalIgnoreCase)
            End If
            ' Setting Checked to False on a box that is already False raises no CheckedChanged, so
            ' this call sets the enabled state for that case as well.
            ChangeControlStates()
        End Sub

        Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
            ' These keys must match the ones the constructor reads.
            Dim settings As New Hashtable
            settings("Host") = txtHost.Text
            settings("Provider") = cboProvider.Text
            settings("DbName") = txtDbName.Text
            settings("User") = txtUser.Text
            ' User and password are saved even when Windows authentication disables them, so they
            ' return if the box is unchecked later.
            settings("Password") = txtPassword.Text
            ' Boolean.ToString gives "True" or "False", and lowercasing gives the "true" the
            ' constructor compares against.
            settings("WinAuth") = chkWinAuth.Checked.ToString.ToLower
            Dim configFile As New BxLibCS.ConfigFile
            configFile.SetValues(sectionName, settings)
            configFile.Save()
            configFile.Dispose()
            ' OK is the caller's signal to restart the program with the new settings.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
            ' Closing a modal dialog this way leaves DialogResult at Cancel, so the caller does
            ' not restart.
            Me.Close()
        End Sub

        Private Sub chkWinAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWinAuth.CheckedChanged
            ChangeControlStates()
        End Sub

        ''' <summary>
        ''' Windows authentication logs in with the Windows account, so user and password are not
        ''' used.
        ''' </summary>
        Private Sub ChangeControlStates()
            txtUser.Enabled = Not chkWinAuth.Checked
            txtPassword.Enabled = Not chkWinAuth.Checked
        End Sub

    End Class

End Namespace
