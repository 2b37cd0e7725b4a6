Imports QualeRia

Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        If Not Talbedex.Session Is Nothing Then
            ' With no session, all three lines are skipped: no evaluation marker is added, and the
            ' licence and option boxes keep their designer contents.
            If Not DirectCast(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions.OptionNonEvaluation Then lblProductName.Text += " (EVALUATION)"
            Me.txtLicenseInf.Text = DirectCast(Talbedex.Session, BrideLia.Session).GetSAMModuleInformation.GetLicenseInformation
            Me.txtOptions.Lines = DirectCast(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions.GetInstalledOptions
        End If
    End Sub

End Class
