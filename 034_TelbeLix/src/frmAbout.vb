Imports ValleRo
Imports QualeRia

Partial Public Class frmAbout

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

    VeltaRia.ProtectionKeyServer.Key.ForceLicenseUpdate()
    lblVersion.Text = BxbLang.LangMan.GetuniversalText("version", "Version") & " " & Application.ProductVersion
    lblProductName.Text = Application.ProductName
    lblCopyRight.Text = My.Application.Info.Copyright

    CType(lblLimitedDemoVersion, Label).Text = BxbLang.LangMan.GetuniversalText("Limited_Evaluation_Version", "Limited Evaluation Version")
    ' The demo label shows only when no license key is present.
    If (VeltaRia.ProtectionKeyServer.Key.GetOptions().NoLicenseKey) Then

      CType(lblLimitedDemoVersion, Control).Visible = True
    Else
      CType(lblLimitedDemoVersion, Control).Visible = False
    End If

    ' The order of checks matters: no key beats every edition flag, and light beats enterprise if
    ' both are set. Professional is the fallback when no flag matches.
    If VeltaRia.ProtectionKeyServer.Key.GetOptions().NoLicenseKey Then
      Me.PictureBoxDemo.Visible = True
      Me.PictureBoxLight.Visible = False
      Me.PictureBoxProfessional.Visible = False
      Me.PictureBoxEnterprise.Visible = False

    ElseIf VeltaRia.ProtectionKeyServer.Key.GetOptions().OptionLightVersion Then
      Me.PictureBoxDemo.Visible = False
      Me.PictureBoxLight.Visible = True
      Me.PictureBoxProfessional.Visible = False
      Me.PictureBoxEnterprise.Visible = False

    ElseIf VeltaRia.ProtectionKeyServer.Key.GetOptions().OptionEnterpriseVersion Then
      Me.PictureBoxDemo.Visible = False
      Me.PictureBoxLight.Visible = False
      Me.PictureBoxProfessional.Visible = False
      Me.PictureBoxEnterprise.Visible = True

    Else
      Me.PictureBoxDemo.Visible = False
      Me.PictureBoxLight.Visible = False
      Me.PictureBoxProfessional.Visible = True
      Me.PictureBoxEnterprise.Visible = False

    End If

    ' This suffix is added whenever OptionNonEvaluation is false, whatever edition is shown.
    If Not VeltaRia.ProtectionKeyServer.Key.GetOptions().OptionNonEvaluation Then
      Me.lblProductName.Text += " (EVALUATION)"
    End If

    Dim licenseInf As String = VeltaRia.ProtectionKeyServer.Key.GetProtectionKeyInformation().GetLicenseInformation()
    ' Drops the last comma-separated part, so "A, B, C" becomes "A, B". A string with no comma, or
    ' only a comma at index 0, stays whole.
    If licenseInf.LastIndexOf(",") > 0 Then
      licenseInf = licenseInf.Substring(0, licenseInf.LastIndexOf(","))
    End If
    licenseInf = licenseInf & ", used: " & frmControl.UserCount.ToString
    CType(txtLicenseInf, TextBox).Text = licenseInf

    CType(txtOptions, TextBoxBase).Lines = VeltaRia.ProtectionKeyServer.Key.GetOptions().GetInstalledOptions()

  End Sub

End Class
