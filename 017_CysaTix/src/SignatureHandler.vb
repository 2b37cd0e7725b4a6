' Collects an approval or electronic signature through a modal dialog and then stores it against
' the record it belongs to. A caller, usually the registered signature services, enters through
' RequestVerifySignature, which runs VerifySignature on a separate thread when the owner form
' reports InvokeRequired. VerifySignature validates the entered credentials through the shared
' session and retries up to a limit. It hands back a Signature, Nothing, or a
' BxSignatureException. RequestSaveSignature then passes the signature to SaveSignatureData, which
' turns the target object into a numeric code and saves it. The shared Session must be assigned
' before any of these calls.
Imports BrideLia.DataAware.BaseFunctions
Imports ValleRo.RenleRo
Imports BrideLia.DataAware
Imports System.Threading

Public Class SignatureHandler
    Inherits MarshalByRefObject
    Implements ValleRo.ElectronicSignature.IElectronicSignatureClient
    Implements ValleRo.ElectronicSignature.IElectronicSignatureClientEmbedder


#Region "Declarations"
    ''' <summary>
    ''' Used only to test InvokeRequired, which decides whether verification runs on a separate
    ''' thread.
    ''' </summary>
    Dim m_frmOwner As System.Windows.Forms.Form
    'ElectronicSignature
    Dim electronicSignatureServices As ValleRo.ElectronicSignature.IElectronicSignatureServices
    ''' <summary>
    ''' Called after a credential check fails; it receives the result code ByRef and can change it.
    ''' </summary>
    Private _verifyUserSecurityMessage As verifyUserSecurityMessageDelegate
    ''' <summary>
    ''' Shared by every instance, so one session serves all handlers in the process.
    ''' </summary>
    Private Shared m_Session As BrideLia.DataAware.DataAwareSession
    ''' <summary>
    ''' Fields from here down carry arguments and results across the worker thread, because
    ''' ThreadStart takes no parameters.
    ''' </summary>
    Private returnedSignature As Signature
    Private signException As ValleRo.BxSignatureException = Nothing
    Private m_ApproveType As ValleRo.BxConst.ApproveTypes
    Private m_signatureParent As ValleRo.BxConst.QSignatureTargets
    Private m_sTargetObj As String

#End Region


    ''' <summary>
    ''' Registers itself with the services first, so those services can call back through
    ''' RequestVerifySignature and RequestSaveSignature.
    ''' </summary>
    Public Sub New(ByVal electronicSignatureServices As ValleRo.ElectronicSignature.IElectronicSignatureServices, ByVal verifyUserSecurityMessage As verifyUserSecurityMessageDelegate, ByVal frmOwner As System.Windows.Forms.Form)
        Me.electronicSignatureServices = electronicSignatureServices
        electronicSignatureServices.RegisterClient(Me)
        _verifyUserSecurityMessage = verifyUserSecurityMessage
        m_frmOwner = frmOwner
    End Sub

    ''' <summary>
    ''' VerifySignature and SaveSignatureData dereference m_Session without a null check, so this
    ''' must be set before either runs.
    ''' </summary>
    Public Shared Property Session As BrideLia.DataAware.DataAwareSession
        Get
            Return m_Session
        End Get
        Set(ByVal value As BrideLia.DataAware.DataAwareSession)
            m_Session = value
        End Set
    End Property

#Region "Verify signature"
    Public Function VerifySignature(ByVal ApproveType As ValleRo.BxConst.ApproveTypes, ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal sTargetObj As String) As Signature Implements ValleRo.ElectronicSignature.IElectronicSignatureClientEmbedder.VerifySignature
        Return VerifySignature(ApproveType, signatureParent, sTargetObj, "")
    End Function

    ''' <summary>
    ''' Prompts only for RegularApprove, or for ElectronicSignature when the audit-trail setting
    ''' enables it. Any other case returns Nothing without showing a dialog. sTargetObj2 is not read
    ''' in the body.
    ''' </summary>
    Public Function VerifySignature(ByVal ApproveType As ValleRo.BxConst.ApproveTypes, ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal sTargetObj As String, ByVal sTargetObj2 As String) As Signature Implements ValleRo.ElectronicSignature.IElectronicSignatureClientEmbedder.VerifySignature
        Dim data As ValleRo.BxData.LoginData
        Dim Sign As ValleRo.RenleRo.Signature
        Dim nRet As Integer
        Dim nCount As Integer = 0
        Dim sObject As String = Nothing
        Dim User As User = Nothing
        Dim ActionCode As BrideLia.ActionCodes
        Sign = Nothing
        ' The plain Or evaluates both sides, so m_Session.AppSettings is read even for
        ' RegularApprove.
        If ApproveType = ValleRo.BxConst.ApproveTypes.RegularApprove Or _
        (ApproveType = ValleRo.BxConst.ApproveTypes.ElectronicSignature And _
         m_Session.AppSettings.AuditTrail.ElectronicSignature) Then
            ' There is no Case Else. For any other target, ActionCode keeps its default value and
            ' sObject stays Nothing.
            Select Case signatureParent
                Case ValleRo.BxConst.QSignatureTargets.POSCODE
                    ActionCode = BrideLia.ActionCodes.POSITION_APPROVE
                    sObject = TalbedexLang.LangMan.GetuniversalText("signature_position", "Position")
                Case ValleRo.BxConst.QSignatureTargets.DEVCODE
                    ActionCode = BrideLia.ActionCodes.DEVICE_APPROVE
                    sObject = TalbedexLang.LangMan.GetuniversalText("signature_device", "Device")
                Case ValleRo.BxConst.QSignatureTargets.EVENTCODE
                    ActionCode = BrideLia.ActionCodes.CALIBRATION_APPROVE
                    sObject = TalbedexLang.LangMan.GetuniversalText("signature_calibration", "Calibration")
                Case ValleRo.BxConst.QSignatureTargets.POSDEVCODE
                    ActionCode = BrideLia.ActionCodes.POSITION_APPROVE
                    sObject = TalbedexLang.LangMan.GetuniversalText("signature_position_device", "Position + Device")
            End Select


            Do
                ' A fresh dialog is built on every attempt and disposed at the end of the pass.
                Dim Form As New CysaTix.DataForm.frmElectronicSignature(ApproveType, ActionCode)

                If ApproveType = ValleRo.BxConst.ApproveTypes.ElectronicSignature Then
                    Form.lblSignTarget.Text = TalbedexLang.LangMan.GetDialogText("signature_target", "Electronic signature for %1 : %2", sObject, sTargetObj)
                Else
                    Form.lblSignTarget.Text = TalbedexLang.LangMan.GetDialogText("approve_target", "Approve %1 : %2", sObject, sTargetObj)
                End If
                ' The password box is usable only when LDAP authentication or password security is
                ' switched on.
                Form.txtPassword.Enabled = (m_Session.AppSettings.LDAP.UseLDAPAuthentication Or m_Session.AppSettings.UserSecurity.Password)
                Form.lblPassword.Enabled = (m_Session.AppSettings.LDAP.UseLDAPAuthentication Or m_Session.AppSettings.UserSecurity.Password)
                If Form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    data = Form.SignData
                    nRet = m_Session.nValidUserData(data, User)
                    'If error is wrong username/password then command isn't logged to audit trail
                    'So log the error immediately
                    nCount = nCount + 1
                    ' A valid login alone is not enough. A rejection is always recorded, but an
                    ' approval is recorded only if the user holds approve rights for ActionCode.
                    ' Otherwise Sign stays Nothing while nRet is OK, so the loop ends and Nothing
                    ' is returned.
                    If nRet = ValleRo.BxcExit.OK Then
                        If Form.Signature.Approved = False Or (Form.Signature.Approved = True AndAlso m_Session.IsApproveRights(ActionCode, data.UserID) = True) Then
                            Sign = New Signature("", 0)
                            Sign.SignatureParent = signatureParent
                            Sign.ApproveType = ApproveType
                            Sign.Approved = Form.Signature.Approved
                            Sign.SignStatusCode = Form.Signature.SignStatusCode
                            Sign.SignStatus = Form.Signature.SignStatus
                            Sign.SignedByID = Form.Signature.SignedByID
                        End If
                    Else
                        ' A failed validation is written to the audit log with the entered user ID
                        ' and the "object: target" text before the user is told.
                        If Session.AppSettings.AuditTrail.Enabled Then
                            Session.AddNewRecordToLog(TalbedexLang.LangMan.GetuniversalText("IllegalElectronicSignature", "Illegal Electronic Signature"), data.UserID, sObject & ": " & sTargetObj, TalbedexLang.LangMan.GetuniversalText("CREATED", "Created"))
                        End If
                        ' Only the two approve types admitted above reach this point, so sCaption
                        ' is always set.
                        Dim sCaption As String = Nothing
                        If ApproveType = ValleRo.BxConst.ApproveTypes.ElectronicSignature Then
                            sCaption = TalbedexLang.LangMan.GetuniversalText("Signmsg_header", "Electronic Signature")
                        ElseIf ApproveType = ValleRo.BxConst.ApproveTypes.RegularApprove Then
                            sCaption = TalbedexLang.LangMan.GetuniversalText("Approvemsg_header", "Approval")
                        End If
                        ' If the delegate returns True, no signature is built in this pass. The
                        ' loop condition then decides whether to prompt again.
                        If Not _verifyUserSecurityMessage.Invoke(nRet, User, sCaption) Then
                            If nRet = ValleRo.BxcExit.OK Then
                                If Form.Signature.Approved = False Or (Form.Signature.Approved = True AndAlso m_Session.IsApproveRights(ActionCode, data.UserID) = True) Then
                                    Sign = New Signature("", 0)
                                    Sign.SignatureParent = signatureParent
                                    Sign.ApproveType = ApproveType
                                    Sign.Approved = Form.Signature.Approved
                                    Sign.SignStatusCode = Form.Signature.SignStatusCode
                                    Sign.SignStatus = Form.Signature.SignStatus
                                    Sign.SignedByID = Form.Signature.SignedByID
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Cancelling the dialog ends the loop at once and leads to the exception
                    ' below. It does not count as an attempt.
                    nRet = ValleRo.BxcExit.USER_EXIT
                End If
                ' The delegate takes the code ByRef, so it may turn a failed result into OK. That
                ' is why nRet is tested again before building a signature.
                Form.Dispose()
            Loop Until nRet = ValleRo.BxcExit.USER_EXIT Or nRet = ValleRo.BxcExit.OK Or nRet = ValleRo.BxcExit.ERR_NOTHING_TO_PRINT _
                Or (m_Session.AppSettings.UserSecurity.UserLock And nCount >= m_Session.AppSettings.UserSecurity.IllegalLoginAttemps) _
                Or (Not m_Session.AppSettings.UserSecurity.UserLock And nCount >= 3)
            ' Any exit other than OK throws, carrying the last code. For example, with UserLock
            ' off, three failed logins make nCount 3, and the loop stops and throws the last
            ' failure code.
            If nRet <> ValleRo.BxcExit.OK Then
                Throw New ValleRo.BxSignatureException(TalbedexLang.LangMan.GetuniversalText("signature_notcompleted", "Electronic Signature not completed!"), nRet)
            End If
        End If
        ' Nothing is returned when no prompt was needed or when the approver lacked rights.
        Return Sign
    End Function

    ''' <summary>
    ''' Does nothing when sign is Nothing. Any target type not tested below, including a Nothing
    ''' target, reaches NotImplementedException.
    ''' </summary>
    Public Sub SaveSignatureData(ByVal sign As Signature, ByVal targetObject As ValleRo.RenleRo.Base, ByVal targetObject2 As ValleRo.RenleRo.Base) Implements ValleRo.ElectronicSignature.IElectronicSignatureClientEmbedder.SaveSignatureData
        If sign IsNot Nothing Then
            Dim nID As Integer
            If TypeOf targetObject Is Pos Then
                nID = CType(targetObject, Pos).PosCode
            ElseIf TypeOf targetObject Is Dev Then
                nID = CType(targetObject, Dev).DevCode
            ElseIf TypeOf targetObject Is FuncBase Then
                ' For functions and calibration procedures, the stored code comes from a session
                ' lookup keyed by the signature's parent, not from the object itself.
                nID = m_Session.FunctionOwnerTypeAndCode(CType(targetObject, FuncBase).FuncCode, sign.SignatureParent)
            ElseIf TypeOf targetObject Is CalProcedure Then
                nID = m_Session.CalProcedureOwnerTypeAndCode(CType(targetObject, CalProcedure).DbCode, sign.SignatureParent)
            ElseIf TypeOf targetObject Is Result Then
                nID = CType(targetObject, Result).EventCode
            Else
                Throw New NotImplementedException
            End If

            ' A position-plus-device signature is saved twice through the same instance: first as
            ' POSCODE with the position code, then as DEVCODE after SignTargetCode is overwritten
            ' with the device code. The device save happens only if targetObject2 is a Dev.
            If sign.SignatureParent = ValleRo.BxConst.QSignatureTargets.POSDEVCODE Then
                sign.SignTargetCode = nID
                m_Session.SaveSignature(sign.ApproveType, ValleRo.BxConst.QSignatureTargets.POSCODE, sign)
                If TypeOf targetObject2 Is Dev Then
                    nID = CType(targetObject2, Dev).DevCode
                    sign.SignTargetCode = nID
                    m_Session.SaveSignature(sign.ApproveType, ValleRo.BxConst.QSignatureTargets.DEVCODE, sign)
                End If
            Else
                'we have already set the parent in this function so no need to give a value
                'We shouldn't set the parent befor, it might not be known then, it can for
                'instance be functionbase/result as well
                sign.SignTargetCode = nID
                ' The parent passed here is the one VerifySignature stamped on the signature.
                m_Session.SaveSignature(sign.ApproveType, sign.SignatureParent, sign)
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the call arrives off the form's UI thread, verification runs on a new thread and Join
    ''' blocks this caller until it finishes. The result or the captured exception is then read from
    ''' the fields.
    ''' </summary>
    Public Function RequestVerifySignature(ByVal ApproveType As ValleRo.BxConst.ApproveTypes, ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal sTargetObj As String) As ValleRo.RenleRo.Signature Implements ValleRo.ElectronicSignature.IElectronicSignatureClient.RequestVerifySignature

        If m_frmOwner.InvokeRequired Then
            ' This is cleared before starting so that an exception left from an earlier call is
            ' not rethrown.
            signException = Nothing

            m_ApproveType = ApproveType
            m_signatureParent = signatureParent
            m_sTargetObj = sTargetObj

            'thread
            Dim signatureThread As Thread
            signatureThread = New Thread(New ThreadStart(AddressOf DoThreadRequestVerifySignature))
            signatureThread.Start()
            signatureThread.Join()

            If signException Is Nothing Then
                Return returnedSignature
            Else
                ' This rethrows the exception object that the worker thread captured.
                Throw signException
            End If

        Else
            Return DoRequestVerifySignature(ApproveType, signatureParent, sTargetObj)
        End If

    End Function

    ''' <summary>
    ''' Only BxSignatureException is captured here. Any other exception is not caught in this
    ''' method.
    ''' </summary>
    Private Sub DoThreadRequestVerifySignature()

        Try
            returnedSignature = DoRequestVerifySignature(m_ApproveType, m_signatureParent, m_sTargetObj)

        Catch exp As ValleRo.BxSignatureException
            signException = exp
        End Try

    End Sub

    ''' <summary>
    ''' Goes through the three-argument overload, which passes an empty second target.
    ''' </summary>
    Public Function DoRequestVerifySignature(ByVal ApproveType As ValleRo.BxConst.ApproveTypes, ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal sTargetObj As String) As ValleRo.RenleRo.Signature
        Return VerifySignature(ApproveType, signatureParent, sTargetObj)
    End Function

#End Region

    ''' <summary>
    ''' Returns True after saving, or False when there is no signature. Exceptions from
    ''' SaveSignatureData, such as an unsupported target type, propagate to the caller.
    ''' </summary>
    Public Function RequestSaveSignature(ByVal sign As Signature, ByVal targetObject As ValleRo.RenleRo.Base, ByVal targetObject2 As ValleRo.RenleRo.Base) As Boolean Implements ValleRo.ElectronicSignature.IElectronicSignatureClient.RequestSaveSignature
        If Not sign Is Nothing Then
            SaveSignatureData(sign, targetObject, targetObject2)
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Gives the remoting lease long limits so the object stays reachable by remote callers: 7 days
    ''' initially, 240 seconds renewed on each call, and 30 seconds allowed for sponsors. Settings
    ''' can only change while the lease is still Initial.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Dim lease As System.Runtime.Remoting.Lifetime.ILease = CType(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)
        If (lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial) Then
            lease.InitialLeaseTime = System.TimeSpan.FromDays(7)
            lease.SponsorshipTimeout = System.TimeSpan.FromSeconds(30)
            lease.RenewOnCallTime = System.TimeSpan.FromSeconds(240)
        End If
        Return lease
    End Function

End Class

''' <summary>
''' VerifySignature passes the failed validation code ByRef, with the user and a caption. A
''' signature is then built only if the delegate returns False and leaves the code as OK.
''' </summary>
Public Delegate Function verifyUserSecurityMessageDelegate(ByRef nLogin As Integer, ByVal User As ValleRo.RenleRo.User, ByVal sCaption As String) As Boolean
