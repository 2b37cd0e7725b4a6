Option Explicit On 

Imports BrideLia

	''' <exclude/>
Partial Public Class frmAboutBase : Inherits JalriZo.Form

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'If Session is set to nothing then just return. This way we are able to show the window on the designer.
		'This is done just to ease up form design, and/or find out design-time-failures.
		If Talbedex.Session Is Nothing Then Return

		' Any failure shows only its message, and the dialog still opens with its designer texts.
		Try

#If DEBUG Then
			Me.TopMost = False
#End If

			lblVersion.Text = TalbedexLang.LangMan.GetDialogText("version", "Version") + " " + System.Windows.Forms.Application.ProductVersion.Substring(0, 1) + " (" + System.Windows.Forms.Application.ProductVersion + ")"
			lblCopyRight.Text = My.Application.Info.Copyright

			lblProductName.Text = My.Application.Info.ProductName

			'Checks Limited Demo Version
			If CType(Talbedex.Session, Session).GetSAMModuleOptions.NoLicenseKey = True Then
				lblLimitedDemoVersion.Visible = True
			Else
				lblLimitedDemoVersion.Visible = False
			End If


			'Checks the current version and sets the correct product logo
			'Demo Version
			If CType(Talbedex.Session, Session).GetSAMModuleOptions.NoLicenseKey = True Then
				' The four logos overlap at the same spot and size, so exactly one must stay
				' visible. The no-license check comes first, so the demo logo wins over any
				' edition flag. Light is checked before Enterprise, and no flag set means
				' Professional.
				Me.PictureBoxDemo.Visible = True
				Me.PictureBoxLight.Visible = False
				Me.PictureBoxProfessional.Visible = False
				Me.PictureBoxEnterprise.Visible = False

				'Light Version
			ElseIf CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion = True Then
				Me.PictureBoxDemo.Visible = False
				Me.PictureBoxLight.Visible = True
				Me.PictureBoxProfessional.Visible = False
				Me.PictureBoxEnterprise.Visible = False

				'Enterprise Version
			ElseIf CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionEnterpriseVersion = True Then
				Me.PictureBoxDemo.Visible = False
				Me.PictureBoxLight.Visible = False
				Me.PictureBoxProfessional.Visible = False
				Me.PictureBoxEnterprise.Visible = True

				'Professional Version
			Else
				Me.PictureBoxDemo.Visible = False
				Me.PictureBoxLight.Visible = False
				Me.PictureBoxProfessional.Visible = True
				Me.PictureBoxEnterprise.Visible = False
			End If

		Catch ex As Exception
			System.Windows.Forms.MessageBox.Show(ex.Message)
		End Try
	End Sub

	Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK.Click
		Me.Close()
	End Sub

	Private Sub linklblWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklblWeb.LinkClicked
		Try
            ' The label text is started through the shell, so the URL opens in the default
            ' browser.
            System.Diagnostics.Process.Start(linklblWeb.Text)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, TalbedexLang.LangMan.GetuniversalText("unexpected_error", "Unexpected Error"))
        End Try
    End Sub

End Class
