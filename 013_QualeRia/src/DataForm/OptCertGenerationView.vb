' Shows and saves the certificate-generation flag from the session's application settings, and
' enables the nested label options view only while that flag's checkbox is ticked.
' BxUpdateFromSource loads the stored flag into the checkbox. BeginEdit, CancelEdit and EndEdit
' run the base class first, then forward to the nested view. EndEdit finally writes the checkbox
' back to the settings, logging an audit entry when auditing is on and the value changed.
Option Strict On
Option Explicit On

#Region " Imports "
Imports RenmeNia

#End Region

Namespace DataForm
Public Class OptCertGenerationView
    Inherits RenmeNia.DtViewBase

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' The nested view's enabled state is set from the checkbox before any settings are loaded.
        OptLabelView1.Enabled = chkCertGen.Checked
        ' Prefix and suffix in the nested view are each limited to 35 characters.
        OptLabelView1.txtPrefix.MaxLength = 35
        OptLabelView1.txtSuffix.MaxLength = 35

    End Sub

#End Region

#Region " Public Functions "

    Public Overrides Sub BxUpdateFromSource()
        PutDataInFields()
    End Sub

    Public Sub PutDataInFields()

        chkCertGen.Checked = Talbedex.Session.AppSettings.CertGeneration.GenCert

    End Sub

    Public Sub GetDataFromFields()

        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then

            ' An audit entry is written only when the value changes. For example, a stored False
            ' with the box ticked gives one "Modified" entry with old value False and new value
            ' "True".
            If Talbedex.Session.AppSettings.CertGeneration.GenCert <> chkCertGen.Checked Then
                Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), _
                                          TalbedexLang.LangMan.GetuniversalText("Certificate", "Certificate"), _
                                          CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, _
                                          "", _
                                          TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                          "", _
                                          "", _
                                          lblCertGen.Text, _
                                          Talbedex.Session.AppSettings.CertGeneration.GenCert, _
                                          chkCertGen.Checked.ToString, _
                                          False)
            End If

        End If

        ' This assignment must stay after the comparison above. Moved earlier, the two values
        ' would always match and no audit entry would be logged.
        Talbedex.Session.AppSettings.CertGeneration.GenCert = chkCertGen.Checked
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        OptLabelView1.BeginEdit()
        ' The enabled state is reapplied after the nested view's BeginEdit so it follows the
        ' checkbox for the new edit session.
        OptLabelView1.Enabled = chkCertGen.Checked

        Me.Select()
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        OptLabelView1.CancelEdit()
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        OptLabelView1.EndEdit()
        ' Settings are written only after both the base and the nested EndEdit have run.
        GetDataFromFields()
    End Sub

#End Region

#Region " CheckedChanged Cert DeviceID "

    ''' <summary>
    ''' Keeps the nested view's enabled state in step with the checkbox each time it is toggled.
    ''' </summary>
    Private Sub chkDevIDGen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCertGen.CheckedChanged
        OptLabelView1.Enabled = chkCertGen.Checked
    End Sub

#End Region

End Class
End Namespace
