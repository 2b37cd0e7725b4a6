' Shows a modal dialog that collects a user's credentials and, in electronic-signature mode, a
' sign status and an approved flag. The constructor picks the mode from the approve type and sets
' up or hides the controls to match. The TextChanged and SelectedIndexChanged handlers call
' SetOKButtonState to gate the OK button. butOk_Click builds the login data, adds any typed status
' to the list, then checks it before closing with OK. The caller then reads SignData and the
' Signature property.
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports BrideLia
Imports TalbedexLang
Imports NorleRen.Combo
Imports ValleRo

Namespace DataForm
Partial Public Class frmElectronicSignature

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Credentials built in butOk_Click and read through SignData; reset to Nothing on cancel.
    ''' </summary>
    Private _SignData As BxData.LoginData
    ''' <summary>
    ''' Action whose approve rights are checked for the signing user when Approved is ticked.
    ''' </summary>
    Private _ApproveTarget As ActionCodes
    ''' <summary>
    ''' Chooses between electronic-signature mode and plain approval mode throughout the form.
    ''' </summary>
    Private _ApproveType As BxConst.ApproveTypes

#Region "Form functions_________________________________________"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="ApproveType">
    ''' ApproveType
    ''' </param>
    Public Sub New(ByVal ApproveType As BxConst.ApproveTypes, ByVal ApproveTarget As ActionCodes)

        MyBase.New()
        _ApproveTarget = ApproveTarget

        _ApproveType = ApproveType
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        txtUserID.Text = SignatureHandler.Session.User.UserID

        ' The status list must get the session before BxUpdateFromSource fills the combo from it.
        SignStatusList.Session = SignatureHandler.Session

        If _ApproveType = BxConst.ApproveTypes.ElectronicSignature Then
            cboSignStatus.BxUpdateFromSource()
            ' DropDownList stops free typing, so users without the edit right can only pick
            ' existing statuses.
            If Not SignatureHandler.Session.ActionAllowed(ActionCodes.SIGNATURE_STATUS_EDIT) Then cboSignStatus.DropDownStyle = ComboBoxStyle.DropDownList

            Me.Text = LangMan.GetFormText("frmElectronicSignature", "el_sign_title", "Electronic Signature", LangMan.ReturnTextTypes.Normal)

            ' The checkbox is disabled only when all four settings are true; if any one is false,
            ' it stays editable.
            chkApproved.Enabled = Not (SignatureHandler.Session.GetSAMModuleOptions.OptionMobileSecurityPlus And _
                      SignatureHandler.Session.AppSettings.GeneralSettings.MobileSecurityPlus And _
                      SignatureHandler.Session.AppSettings.AuditTrail.ElectronicSignature And _
                      SignatureHandler.Session.AppSettings.AuditTrail.OwnSignApprovalDeny)

        Else
            ' Approval mode forces Approved on and hides the status controls, so only user ID and
            ' password are asked for.
            chkApproved.Checked = True
            cboSignStatus.Visible = False
            chkApproved.Visible = False
            lblStatus.Visible = False
            lblApproved.Visible = False
            butOk.Enabled = True
            Me.Text = LangMan.GetFormText("frmElectronicSignature", "approve_title", "Approval", LangMan.ReturnTextTypes.Normal)
            ' Removes the space left by the hidden status and approved rows.
            Me.Height -= 60

        End If

    End Sub
#End Region

#Region "properties____________________________________________________________"
    Public Property Signature() As RenleRo.Signature
        Get
            ' A new Signature is built on each read, so it shows the controls' values at that
            ' moment.
            Dim Sign As New RenleRo.Signature("", 0)
            Sign.Approved = chkApproved.Checked
            ' With no selected status, the status code and text keep the constructor's defaults.
            If cboSignStatus.SelectedItem IsNot Nothing Then
                Sign.SignStatusCode = CType(cboSignStatus.SelectedItem, RenleRo.ListObj).DbCode
                Sign.SignStatus = cboSignStatus.SelectedItem.ToString
            End If
            Sign.SignedByID = txtUserID.Text
            Sign.ApproveType = _ApproveType
            Return Sign
        End Get
        Set(ByVal Value As RenleRo.Signature)

        End Set
    End Property

    Public ReadOnly Property SignData() As BxData.LoginData
        Get
            Return _SignData
        End Get
    End Property

#End Region

#Region "Event functions________________________________________________________"
    ''' <summary>
    ''' Clicked OK button to validate data
    ''' </summary>
    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        ' Under LDAP the password is passed as typed; otherwise only its hash digest is stored.
        If SignatureHandler.Session.GetSAMModuleOptions.OptionLDAPAuthentication AndAlso SignatureHandler.Session.AppSettings.LDAP.UseLDAPAuthentication Then
            _SignData = New BxData.LoginData(txtUserID.Text, txtPassword.Text)
        Else
            _SignData = New BxData.LoginData(txtUserID.Text, Helpers.GenerateHashDigest(txtPassword.Text))
        End If
        ' Length of the trimmed plain password, taken before any hashing; e.g. " abc " gives 3.
        _SignData.EnteredPasswordLength = txtPassword.Text.Trim.Length
        ' Status text typed but not in the list is added to the list source, then selected by
        ' matching its text.
        If (cboSignStatus.SelectedIndex = -1) And (cboSignStatus.Text <> "") Then
            cboSignStatus.BxListSource.AddNewObject(cboSignStatus.Text)
            For Each ObjData As RenleRo.ListObj In cboSignStatus.Items
                If ObjData.ToString = cboSignStatus.Text Then cboSignStatus.SelectedItem = ObjData : Exit For
            Next
        End If

        ' Each failed check leaves the dialog open: a missing status moves focus to the combo, and
        ' missing approve rights show a warning.
        If (_ApproveType = BxConst.ApproveTypes.ElectronicSignature) AndAlso (cboSignStatus.SelectedItem Is Nothing) Then
            cboSignStatus.Focus()
        ElseIf chkApproved.Checked AndAlso Not SignatureHandler.Session.IsApproveRights(_ApproveTarget, SignData.UserID) Then
            MessageBox.Show(LangMan.GetDialogText("Approve_privileges_missing", "This user does not have approving permissions."), LangMan.GetuniversalText("access_denied", "Access denied"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Clicked cancel to close form
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' Clearing the data means a cancelled dialog never hands back credentials.
        _SignData = Nothing
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Text changed
    ''' </summary>
    Private Sub cboSignStatus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignStatus.TextChanged
        SetOKButtonState()
    End Sub

    ''' <summary>
    ''' Selected index changed
    ''' </summary>
    Private Sub cboSignStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignStatus.SelectedIndexChanged
        SetOKButtonState()
    End Sub

    ''' <summary>
    ''' Text changed
    ''' </summary>
    Private Sub txtUserID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserID.TextChanged
        SetOKButtonState()
    End Sub

    ''' <summary>
    ''' Set state of OK button accoring to data
    ''' </summary>
    Public Sub SetOKButtonState()
        If _ApproveType = BxConst.ApproveTypes.ElectronicSignature Then
            ' Both the status text and the user ID must be non-blank after trimming; e.g. a user
            ' ID of "  " keeps OK disabled.
            Me.butOk.Enabled = Len(Trim(cboSignStatus.Text)) > 0 And Len(Trim(txtUserID.Text)) > 0
        Else
            Me.butOk.Enabled = True
        End If
    End Sub
#End Region
End Class
End Namespace
