' Dialog that collects a user's credentials and, in electronic-signature mode, a sign status and
' an approval flag. The constructor picks signature mode or plain approval mode, and plain
' approval mode hides the status controls. The OK handler builds the login data from the entered
' user ID and password. It may add a typed-in status to the combo's list source, then checks
' approval rights and, under certain settings, blocks approving one's own signature before closing
' with OK. The Signature and SignData properties expose the outcome.
#Region "  Imports  "

Imports TalbedexLang
Imports ValleRo
Imports ValleRo.RenleRo
Imports BrideLia
Imports FenlaTec
Imports FenlaTec.Combo

#End Region

Namespace DataForm

Public Class frmElectronicSignature

    ' The session of the client (Talbedex.Session); BrideLia.Session, the class, is not meant here.
    Private Shared ReadOnly Property Session() As BrideLia.DataAware.DataAwareSession
        Get
            Return Talbedex.Session
        End Get
    End Property

#Region "  Windows Form Designer generated code  "

  Public Sub New(ByVal dbCode As Integer, ByVal ApproveType As ValleRo.BxConst.ApproveTypes, ByVal ApproveTarget As BrideLia.ActionCodes)

    MyBase.New()
    ' Set before txtUserID.Text is assigned below, because that assignment raises
    ' txtUserID_TextChanged, which calls SetOKButtonState and reads _ApproveType.
    _ApproveTarget = ApproveTarget
    _ApproveType = ApproveType

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    txtUserID.Text = Session.User.UserID
    _dbCode = dbCode

    SignStatusList.Session = Session

    If _ApproveType = BxConst.ApproveTypes.ElectronicSignature Then
      cboSignStatus.BxUpdateFromSource()
      If Not Session.ActionAllowed(ActionCodes.SIGNATURE_STATUS_EDIT) Then
        ' Without the edit right the combo accepts no typed text, so a new status can only come
        ' from users who hold that right.
        cboSignStatus.DropDownStyle = ComboBoxStyle.DropDownList
      End If
      Me.Text = LangMan.GetFormText("frmElectronicSignature", "el_sign_title", "Electronic Signature", LangMan.ReturnTextTypes.titles)
    Else
      ' Approval mode forces Approved to true, so Signature reports an approval. The form shrinks
      ' by 60 to close the gap left by the hidden status rows.
      chkApproved.Checked = True
      cboSignStatus.Visible = False
      chkApproved.Visible = False
      lblStatus.Visible = False
      lblApproved.Visible = False
      butOk.Enabled = True
      Me.Text = LangMan.GetFormText("frmElectronicSignature", "approve_title", "Approval", LangMan.ReturnTextTypes.titles)
      Me.Height = Me.Height - 60
    End If
  End Sub

#End Region

  Private _SignData As BxData.LoginData
  Private _dbCode As Integer
  Private _ApproveTarget As BrideLia.ActionCodes
  Private _ApproveType As BxConst.ApproveTypes

#Region " Properties "

  ''' <summary>
  ''' Builds a new Signature from the current control values on every read. SignStatusCode and
  ''' SignStatus stay unset when no status is selected. SignedByID comes from the text box, so it
  ''' reflects any edit to the user ID.
  ''' </summary>
  Public Property Signature() As ValleRo.RenleRo.Signature
    Get
      Dim NewSignature As ValleRo.RenleRo.Signature
      NewSignature = New ValleRo.RenleRo.Signature("", _dbCode)
      NewSignature.Approved = chkApproved.Checked
      If Not cboSignStatus.SelectedItem Is Nothing Then
        NewSignature.SignStatusCode = CType(cboSignStatus.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
        NewSignature.SignStatus = cboSignStatus.SelectedItem.ToString
      End If
      NewSignature.SignedByID = txtUserID.Text
      Return NewSignature
    End Get
    Set(ByVal Value As ValleRo.RenleRo.Signature)
    End Set
  End Property

  ''' <summary>
  ''' Nothing until OK is clicked and cleared again by Cancel. It stays set if OK stops at a later
  ''' check.
  ''' </summary>
  Public ReadOnly Property SignData() As BxData.LoginData
    Get
      Return _SignData
    End Get
  End Property

#End Region

#Region " Event Handlers "

  Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
    Session.TestLogin()

    ' The raw password is passed only when both the LDAP module option and the LDAP setting are
    ' on. Otherwise it is passed as a digest.
    If Session.GetSAMModuleOptions.OptionLDAPAuthentication AndAlso Session.AppSettings.LDAP.UseLDAPAuthentication Then
      _SignData = New ValleRo.BxData.LoginData(txtUserID.Text, txtPassword.Text)
    Else
      _SignData = New ValleRo.BxData.LoginData(txtUserID.Text, Helpers.GenerateHashDigest(txtPassword.Text))
    End If
    ' Length is taken after trimming, so "  abc " records 3.
    _SignData.EnteredPasswordLength = txtPassword.Text.Trim.Length

    ' Typed text that matches no item is added to the source, then found again by its ToString and
    ' selected. If nothing matches, SelectedItem stays Nothing and the next check stops in
    ' signature mode.
    If cboSignStatus.SelectedIndex = -1 And cboSignStatus.Text <> "" Then
      'adding new signstatus
      cboSignStatus.BxListSource.AddNewObject(cboSignStatus.Text)

      For Each li As ListObj In cboSignStatus.Items
        If li.ToString() = cboSignStatus.Text Then
          cboSignStatus.SelectedItem = li
          Exit For
        End If
      Next
    End If

    ' Keeps the dialog open and returns focus so a status can be chosen.
    If _ApproveType = BxConst.ApproveTypes.ElectronicSignature AndAlso cboSignStatus.SelectedItem Is Nothing Then
      cboSignStatus.Focus()
      Exit Sub
    End If

    If chkApproved.Checked Then
      ' Rights are checked for the entered user ID, not the session user.
      If Not Session.IsApproveRights(_ApproveTarget, SignData.UserID) Then
        MessageBox.Show(LangMan.GetDialogText("Approve_privileges_missing", "This user does not have approving permissions."), _
                        LangMan.GetuniversalText("access_denied", "Access denied"), _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation)
        Exit Sub
      End If
      ' The own-signature check runs only when all four flags are on.
      If Session.GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso Session.AppSettings.GeneralSettings.MobileSecurityPlus _
      AndAlso Session.AppSettings.AuditTrail.ElectronicSignature AndAlso Session.AppSettings.AuditTrail.OwnSignApprovalDeny Then
        ' Targets other than the three listed keep -1 cast to the enum and are still passed on.
        Dim at As BxConst.QSignatureTargets = CType(-1, BxConst.QSignatureTargets)

        Select Case _ApproveTarget
          Case ActionCodes.annual_hinumber
            at = BxConst.QSignatureTargets.annual_hinumber
          Case ActionCodes.stockings_mana
            at = BxConst.QSignatureTargets.stockings_mana
          Case ActionCodes.warehouses_mana
            at = BxConst.QSignatureTargets.warehouses_mana
        End Select
        If Session.IsApprovingOwnSignature(at, _dbCode, _SignData.UserID) Then
          MessageBox.Show(LangMan.GetDialogText("Approving_own_signature", "Approval by another user is required. You cannot approve a record whose latest signature was given by you."),
                          LangMan.GetuniversalText("access_denied", "Access denied"),
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Exclamation)
          Exit Sub
        End If
      End If
    End If

    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
    ' Clears the login data so a cancelled dialog exposes none.
    _SignData = Nothing
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub cboSignStatus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSignStatus.TextChanged
    SetOKButtonState()
  End Sub

  Private Sub cboSignStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSignStatus.SelectedIndexChanged
    SetOKButtonState()
  End Sub

  Private Sub txtUserID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserID.TextChanged
    SetOKButtonState()
  End Sub

#End Region

#Region " Functions "

  ''' <summary>
  ''' Called from three change handlers. In signature mode OK needs a non-blank status and user ID:
  ''' a status of "  " trims to length 0 and disables it.
  ''' </summary>
  Public Sub SetOKButtonState()
    If _ApproveType = BxConst.ApproveTypes.ElectronicSignature Then
      butOk.Enabled = Len(Trim(cboSignStatus.Text)) > 0 And Len(Trim(txtUserID.Text)) > 0
    Else
      butOk.Enabled = True
    End If
  End Sub

#End Region

End Class

End Namespace
