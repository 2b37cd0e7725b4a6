' Logs a user into a database-backed session, builds the database helper objects that every later
' call depends on, and routes the application's object operations (delete, copy, link, check-in
' and check-out, signatures, database conversion) to those helpers. After each change it notifies
' registered data-aware views so they refresh, matching them by their exact type. Audit records
' are either built here or passed on to the audit helper, and are queued while a transaction is
' pending. Login must run before anything else, because it creates the helpers. License item
' counts and module options decide what may be created and which permissions are offered.
Option Explicit On
Option Strict On
Imports System.Windows.Forms
Imports ValtaRa
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.BxConst
Imports ValleRo.AuditTrail
Imports ValleRo.Licensing
Imports ValleRo.BxAuxiliary
Imports ValleRo.ElectronicSignature

Namespace DataAware

    ''' <summary>
    ''' Sealed session that also serves as the audit-trail embedder, so helpers given Me can write
    ''' audit rows through the AddNewRecordToLog overloads below.
    ''' </summary>
    Public NotInheritable Class DataAwareSession
        Inherits Session
        Implements ValleRo.AuditTrail.IAuditTrailEmbedder

        Public Sub New(ByVal client As IClient)
            MyBase.New(client)
        End Sub
        ''' <summary>
        ''' Runs the base login, stores the connection and builds the helpers, then validates the
        ''' user and returns the security status code. EN_LoginErrors.None means success. The
        ''' session is marked LOGGED_IN before validation and reset only for the four failure codes
        ''' tested below, so any other non-None code leaves the session logged in with its user
        ''' kept.
        ''' </summary>
        Public Overrides Function Login(ByVal loginData As ValleRo.BxData.LoginData) As Integer
            Dim res% = 0
            MyBase.Login(loginData)

            serverDbConnectionObject = loginData.Connection

            CreateDatabaseServiceLayer()

            _SessionState = SessionStates.LOGGED_IN

            _User = DbhUser.GetAndValidateUserAtLogin(loginData, Me, GetConnectionString())
            res = DbhUser.GetUserSecurityStatus(LoginLevel.STARTUP, _User, Me)

            ' Only these four codes clear the user and return the session to its initial state.
            ' Because _User becomes Nothing, the helper user assignments further down are skipped.
            If res = EN_LoginErrors.UnknownUser Or res = EN_LoginErrors.IllegalPassword Or res = EN_LoginErrors.PasswordExpired Or res = EN_LoginErrors.UserLocked Then
                _SessionState = SessionStates.INITIAL_STATE
                _User = Nothing
                Console.WriteLine("User login failed.")
            End If

            If res = EN_LoginErrors.None Then
                ' A password shorter than the configured length still leaves the user logged in
                ' and the connection string cached. Only the returned code changes to
                ' TalbedexTooShortPassword.
                If AppSettings.UserSecurity.Password AndAlso loginData.EnteredPasswordLength < AppSettings.UserSecurity.PasswordLenght Then
                    res = EN_LoginErrors.PasswordTooShort
                Else
                    Console.WriteLine("User " & User.UserID & " (" & _User.ToString & ") successfully logged in.")
                End If

                ' Reached only on the None path, including the short-password case, so the
                ' connection string is cached whenever validation itself passed.
                CacheConnectionString = True
            Else
                ' Logs the numeric code for every other outcome, including the four failures
                ' already reported above.
                Console.WriteLine("User " & loginData.UserID & " login code " & res)
            End If

            Login = res

            ' Each helper keeps its own copy of the user identity. These copies are refreshed only
            ' here and in SetMasterUser, so helpers stay on the previous values when _User is
            ' later replaced by other means.
            If Not User Is Nothing Then
                DbhAuditTrail.UserId = User.UserID
                DbhResult.UserCode = User.DbCode
                DbhCalProcedure.UserCode = User.DbCode
                DbhUser.User = User
            End If


            ' The session-list notification is raised for every outcome that left the session
            ' logged in, including non-None codes other than the four failures.
            If _SessionState <> SessionStates.INITIAL_STATE Then
                OnSessionListChanged(Me, True)
            End If

            Dim sIPAddress$
            Dim sHostName$

            ' The license login receives the first address resolved for the local host name,
            ' followed by the host name in parentheses. It runs even when login failed, and then
            ' receives a Nothing user.
            sHostName = System.Net.Dns.GetHostName()
            sIPAddress = System.Net.Dns.GetHostEntry(sHostName).AddressList(0).ToString()

            sIPAddress$ += " (" & sHostName$ & ")"

            licSession.Login(_User, DatabaseName(), sIPAddress$)

        End Function

        ''' <summary>
        ''' Creation order follows the constructor dependencies. DbhFunction needs DbhCalProcedure,
        ''' DbhDevice needs DbhFunction, and DbhPosition needs both. The device helper only gets its
        ''' position helper afterwards through SetdbhPosition, which closes the mutual reference.
        ''' Settings are passed as delegates, so helpers read the current setting values at each
        ''' call instead of a snapshot taken here.
        ''' </summary>
        Private Sub CreateDatabaseServiceLayer()

            _instrumentServices = New InstrumentServices(Me)

            DbhGeneral = New FensaVik.DbhGeneral(Me)
            DbhDBConversion = New FensaVik.DbhDBConversion(Me, UIText)
            DbhAuditTrail = New FensaVik.DbhAuditTrail(Me, UIText, Application.ProductVersion, AddressOf GetAuditTrailEnabled, AddressOf GetAuditTrailTimeFormat, AddressOf GetShowUtcOffset)
            ' When an audit review is reported, the handler below moves the stored review dates
            ' forward.
            AddHandler DbhAuditTrail.AuditTrailReviewed, AddressOf AuditTrailReviewedEventHandler
            DbhCalProcedure = New FensaVik.DbhCalProcedure(Me, Me, UIText)
            DbhFunction = New FensaVik.DbhFunction(DbhCalProcedure, Me, UIText, AddressOf AppSettings.GetFuncDueLimitDate, AddressOf InstrumentServices.CopyCalPointsListByProcCode,
                                                    AddressOf InstrumentServices.CopyCheckListByProcCode, Me, GetSAMModuleOptions.OptionChangeManagement, AddressOf AppSettings.DenyNotApprovedRequired, AddressOf AppSettings.GetShowUtcOffset)
            DbhDevice = New FensaVik.DbhDevice(DbhFunction, Me, Me, UIText, AddressOf AppSettings.GetFuncDueLimitDate)
            DbhPosition = New FensaVik.DbhPosition(DbhFunction, DbhDevice, Me, Me, UIText, AddressOf AppSettings.GetFuncDueLimitDate)
            ' Only possible after DbhPosition exists, because DbhPosition's constructor takes
            ' DbhDevice.
            DbhDevice.SetdbhPosition(DbhPosition)
            DbhPlant = New FensaVik.DbhPlant(Me)
            DbhModel = New FensaVik.DbhModel(Me)
            DbhUser = New FensaVik.DbhUser(Me, UIText, Me, AddressOf GetDbhUserParameters, AddressOf GetDbLDAPParameters)
            DbhSet = New FensaVik.DbhSet(DbhPosition, DbhDevice, DbhFunction, Me, Me, UIText)

            DbhResult = New FensaVik.DbhResult(AddressOf InstrumentServices.GetFriendlyPlantPathByPlantCode, Me, Me, UIText, AddressOf GetShowUtcOffset)
            DbhCalibrator = New FensaVik.DbhCalibrator(Me, UIText, Me, AddressOf AppSettings.GetCalibratorDueLimitDate)


            DbhSignature = New FensaVik.DbhSignature(Me, AddressOf GetShowUtcOffset)

            ' The work-order helper is the only helper that Dispose releases explicitly.
            DbhWorkOrder = New FensaVik.DbhWorkOrder(DbhPosition, DbhDevice, Me)
        End Sub


        ''' <summary>
        ''' Installs an in-memory supervisor user without any database validation. Its database code
        ''' is 0, so the audit overloads that build their own rows fall back to the session's UserID
        ''' and name instead of the PERSON table lookup.
        ''' </summary>
        Public Sub SetMasterUser(ByVal sID As String, ByVal sName As String)

            _User = New ValleRo.RenleRo.User(sName, 0)
            _User.UserID = sID
            _User.ValidPassword = True
            _User.Supervisor = True

            ' Marks the session logged in directly. No license login and no session-list
            ' notification happen on this path.
            _SessionState = SessionStates.LOGGED_IN

            If Not User Is Nothing Then
                DbhAuditTrail.UserId = User.UserID
                DbhResult.UserCode = User.DbCode
                DbhCalProcedure.UserCode = User.DbCode
                DbhUser.User = User
            End If

        End Sub

        ''' <summary>
        ''' Replaces the session user with a fresh object that copies the name, database code, ID,
        ''' supervisor and mobile flags. ValidPassword is forced to True, and password-change dates
        ''' are not carried over. The helper copies set at login are not updated.
        ''' </summary>
        Public Sub RefreshUserData(ByVal tmpUser As ValleRo.RenleRo.User)

            _User = Nothing
            _User = New ValleRo.RenleRo.User(tmpUser.ToString, tmpUser.DbCode)
            _User.UserID = tmpUser.UserID
            _User.ValidPassword = True
            _User.Supervisor = tmpUser.Supervisor
            _User.MobileUser = tmpUser.MobileUser

        End Sub

        ''' <summary>
        ''' Needs a session user, because the date is written straight onto _User.
        ''' </summary>
        Public Sub RefreshPasswordDate(ByVal tmpDate As Date)
            _User.PasswordChanged = tmpDate
        End Sub

        Public Sub RefreshMobilePasswordDate(ByVal tmpDate As Date)
            _User.MobilePasswordChanged = tmpDate
        End Sub

        ''' <summary>
        ''' Sets the last review date to now, then takes the new due date as the end date of a
        ''' TimeInterval built from the review period, its unit and that new last review date. Both
        ''' writes sit inside BeginEdit and EndEdit.
        ''' </summary>
        Private Sub AuditTrailReviewedEventHandler(ByVal o As Object, ByVal e As System.EventArgs)
            With AppSettings

                .BeginEdit()
                .AuditTrail.LastReviewDate = Date.Now
                Dim ti As New TimeInterval(CDbl(.AuditTrail.ReviewPeriod), .AuditTrail.ReviewPeriodUnit, .AuditTrail.LastReviewDate)
                .AuditTrail.ReviewDueDate = ti.EndDate
                .EndEdit()

            End With
        End Sub

        ''' <summary>
        ''' DbhUser calls this through a delegate, so every call packs the current user-security and
        ''' mobile-security settings into a new Parameters object, in the order its constructor
        ''' expects.
        ''' </summary>
        Private Function GetDbhUserParameters() As FensaVik.DbhUser.Parameters
            With AppSettings
                Dim p As New FensaVik.DbhUser.Parameters(.UserSecurity.Password, .UserSecurity.UserLock, .UserSecurity.UserExpiration,
                                                           .UserSecurity.UserExpirationWarningTime, .UserSecurity.PasswordLifeCycle,
                                                           .UserSecurity.PasswordChangePeriod, .UserSecurity.PasswordChangeWarningTime,
                                                           .UserSecurity.IllegalLoginAttemps, .UserSecurity.SiteGroupEnabled,
                                                           .MobileSecurity.Password, .MobileSecurity.PasswordComplexity, .MobileSecurity.PasswordLenght,
                                                           .MobileSecurity.PasswordChangePeriod, .MobileSecurity.PasswordChangeWarningTime,
                                                           .MobileSecurity.PasswordLifeCycle, .MobileSecurity.IllegalLoginAttemps)
                Return p
            End With
        End Function
        ''' <summary>
        ''' Packs the LDAP settings together with the module's LDAP authentication option, read
        ''' fresh on each delegate call from DbhUser.
        ''' </summary>
        Private Function GetDbLDAPParameters() As FensaVik.DbhUser.LDAPParameters
            Dim p As New FensaVik.DbhUser.LDAPParameters(AppSettings.LDAP.UseLDAPAuthentication, AppSettings.LDAP.LDAPServer, AppSettings.LDAP.LDAPDomainComponent,
                                                          AppSettings.LDAP.LDAPPasswordPort, AppSettings.LDAP.LDAPSearchFilter, AppSettings.LDAP.LDAPConAuthType,
                                                          AppSettings.LDAP.LDAPSSL, AppSettings.LDAP.LDAPServerUserID, AppSettings.LDAP.LDAPServerPassword,
                                                          AppSettings.LDAP.UseLDAPServerSettings, GetSAMModuleOptions.OptionLDAPAuthentication, AppSettings.LDAP.LDAPUserIsAuthenticated)
            Return p
        End Function

        ''' <summary>
        ''' The audit, result and signature helpers receive this as a delegate, so a change to the
        ''' UTC-offset setting takes effect on their next call.
        ''' </summary>
        Private Function GetShowUtcOffset() As Boolean
            Return AppSettings.GeneralSettings.ShowUTCOffset
        End Function

        Private Function GetAuditTrailEnabled() As Boolean
            Return AppSettings.AuditTrail.Enabled
        End Function
        Private Function GetAuditTrailTimeFormat() As Integer
            Return AppSettings.AuditTrail.ATTimeFormat
        End Function

        ''' <summary>
        ''' Returns Nothing until Login has created the helpers.
        ''' </summary>
        Public Overrides Function GetInstrumentservices() As ValleRo.IInstrumentServices
            Return _instrumentServices
        End Function

        ''' <summary>
        ''' Created on first request and reused afterwards. Dispose releases it only when it was
        ''' created.
        ''' </summary>
        Public Overrides Function GetCalibratorServices() As ValleRo.ICalibratorServices
            If _calibratorServices Is Nothing Then
                _calibratorServices = New CalibratorServices(Me)
            End If
            Return _calibratorServices
        End Function

        Public ReadOnly Property InstrumentServices() As InstrumentServices
            Get
                Return _instrumentServices
            End Get
        End Property

        ''' <summary>
        ''' The audit helper itself serves as the audit-trail services, and the signature helper
        ''' below serves the same role for electronic signatures.
        ''' </summary>
        Public Overrides ReadOnly Property AuditTrailServices() As ValleRo.AuditTrail.IAuditTrailServices
            Get
                Return DbhAuditTrail
            End Get
        End Property

        Public Overrides ReadOnly Property ElectronicSignatureServices() As ValleRo.ElectronicSignature.IElectronicSignatureServices
            Get
                Return DbhSignature
            End Get
        End Property

        Public ReadOnly Property SetServices() As ValleRo.ISetServices

            Get
                Return DbhSet


            End Get
        End Property

        ''' <summary>
        ''' Created on first request and cached in DbhHiddenFields. Unlike the instrument and
        ''' calibrator services, it is not disposed here.
        ''' </summary>
        Public Overrides Function GetHiddenFieldServices() As IHiddenFieldServices


            If DbhHiddenFields Is Nothing Then
                DbhHiddenFields = New FensaVik.DbhHiddenFields(Me)
            End If
            Return DbhHiddenFields

        End Function

        ''' <summary>
        ''' Returns 0 when the position has no plant item.
        ''' </summary>
        Public Function GetPlantCodeByPosition(ByVal posCode As Integer) As Integer
            Dim plantItem As ValleRo.RenleRo.PlantItem = DbhPosition.GetPlantByPosition(posCode)

            If plantItem IsNot Nothing Then
                Return plantItem.DbCode
            Else
                Return 0
            End If
        End Function

        Public Function AreTherePositionsUnderPlantNode(ByVal plantItem As ValleRo.RenleRo.PlantItem) As Boolean
            Return DbhPlant.AreTherePositionsUnderPlantNode(plantItem)
        End Function

        Public Function PositionHasProcedures(ByVal posItem As ValleRo.RenleRo.Pos) As Boolean
            Return DbhPosition.PositionHasProcedures(posItem)
        End Function

        Public Function DeviceHasProcedures(ByVal devItem As ValleRo.RenleRo.Dev) As Boolean
            Return DbhDevice.DeviceHasProcedures(devItem)
        End Function

        Public Function GetDevAsSpareforPositions(ByVal dev As ValleRo.RenleRo.Dev) As ArrayList
            Return DbhPosition.GetDevAsSpareforPositions(dev)
        End Function

        ''' <summary>
        ''' The Pos object carries only the code, with an empty name, so that the helper can look up
        ''' the key field value for that code.
        ''' </summary>
        Public Function GetPositionID(ByVal posCode As Integer) As String
            Return DbhPosition.ObjectKeyFieldValue(New ValleRo.RenleRo.Pos(String.Empty, posCode), Me)
        End Function

        Public Function GetPositionName(ByVal posCode As Integer) As String
            Return DbhPosition.GetPositionName(posCode)
        End Function

        ''' <summary>
        ''' Accessibility depends on the session user and on whether site groups are enabled in the
        ''' settings.
        ''' </summary>
        Public Function GetPositionAccessibility(ByVal posCode As Integer) As String
            Return DbhPosition.GetPositionAccessibility(posCode, User, AppSettings.UserSecurity.SiteGroupEnabled)
        End Function

        ''' <summary>
        ''' Takes only the first device code in the returned list and ignores any others.
        ''' </summary>
        Public Function GetDeviceCodeForPosition(ByVal posCode As Integer) As Integer
            Return CInt(DbhPosition.GetDeviceCodesForPosition(posCode)(0))
        End Function

        Public Function GetModelCodeForDevice(ByVal devCode As Integer) As Integer
            Return DbhDevice.GetModelByDevice(devCode)
        End Function

        Public Function GetPositionCodeForDevice(ByVal devCode As Integer) As Integer
            ' Takes only the first position code returned for the device.
            Return CInt(DbhDevice.GetPositionCodesForDevice(devCode)(0))
        End Function

        ''' <summary>
        ''' Makes the same helper call as GetModelCodeForDevice.
        ''' </summary>
        Public Function GetModelCodeByDevice(ByVal devCode As Integer) As Integer
            Return DbhDevice.GetModelByDevice(devCode)
        End Function

        Public Function GetDeviceAccessibility(ByVal devCode As Integer) As String
            Return DbhDevice.GetDeviceAccessibility(devCode, User, AppSettings.UserSecurity.SiteGroupEnabled)
        End Function

        ''' <summary>
        ''' A Nothing target position is passed as code 0. Position table data is copied only when
        ''' fromPosCode is nonzero, and it goes into the target position's code. All calls use the
        ''' session's connection and transaction, so they take part in any open transaction.
        ''' </summary>
        Public Sub CopyDevice(ByVal fromDev As ValleRo.RenleRo.Dev, ByVal toDev As ValleRo.RenleRo.Dev, ByVal fromPosCode As Integer,
                             ByVal pos As ValleRo.RenleRo.Pos, ByVal sLink As String)
            Dim iPosCode As Integer
            If pos Is Nothing Then
                iPosCode = 0
            Else
                iPosCode = pos.PosCode
            End If

            DbhDevice.CopyDevice(fromDev.DevCode, toDev.DevCode, iPosCode, DbConnection, DbTransaction, GetConnectionString, sLink)

            If fromPosCode <> 0 Then
                DbhPosition.CopyPositionTableData(fromPosCode, iPosCode, DbConnection, DbTransaction, GetConnectionString)
            End If
        End Sub

        ''' <summary>
        ''' Mirror of CopyDevice. A Nothing device is passed as code 0, and device table data is
        ''' copied only when fromDevCode is nonzero.
        ''' </summary>
        Public Sub CopyPosition(ByVal fromPos As ValleRo.RenleRo.Pos, ByVal toPos As ValleRo.RenleRo.Pos, ByVal fromDevCode As Integer,
                                ByVal dev As ValleRo.RenleRo.Dev, ByVal sLink As String)
            Dim iDevCode As Integer
            If dev Is Nothing Then
                iDevCode = 0
            Else
                iDevCode = dev.DevCode
            End If

            DbhPosition.CopyPosition(fromPos.PosCode, toPos.PosCode, iDevCode, DbConnection, DbTransaction, GetConnectionString, sLink)

            If fromDevCode <> 0 Then
                DbhDevice.CopyDeviceTableData(fromDevCode, iDevCode, DbConnection, DbTransaction, GetConnectionString)
            End If
        End Sub

        ''' <summary>
        ''' Keeps each nonzero device code whose device is linked to exactly one position. For
        ''' example, device codes [0, 5, 7], where 5 has one position and 7 has two, give [5].
        ''' </summary>
        Public Function GetDeviceCodesToSign(ByVal positionCode As Integer) As ArrayList

            Dim al As ArrayList = DbhPosition.GetDeviceCodesForPosition(positionCode)
            Dim als As New ArrayList
            For Each i As Integer In al
                If i <> 0 Then
                    Dim pl As ArrayList = DbhDevice.GetPositionCodesForDevice(i)
                    If pl.Count = 1 Then
                        als.Add(i)
                    End If
                End If
            Next

            Return als
        End Function

        ''' <summary>
        ''' First deletes every position found under the plant item, telling each position result
        ''' view about every successful deletion, and removes unreferenced events once. It then
        ''' deletes the underlying plant nodes, writing an audit row for each success and collecting
        ''' the references of failures. Views are refreshed before any failure is raised.
        ''' </summary>
        Public Sub DeleteObject(ByVal plantItemToDelete As ValleRo.RenleRo.PlantItem, ByVal bDeleteDevice As Boolean)

            Dim i As Integer
            Dim posObjects As ValleRo.RenleRo.Pos()

            posObjects = DbhPosition.GetUnderlyingPositionsInPlant(User, plantItemToDelete)

            If posObjects.Length > 0 Then
                For i = 0 To posObjects.Length - 1
                    If DbhPosition.DeletePosition(posObjects(i), Me, bDeleteDevice) Then
                        ' GetObjList matches the exact type, so only views that are precisely
                        ' PosQueryResultTreeView are told about the deletion.
                        For Each posList As PosQueryResultTreeView In GetObjList(GetType(PosQueryResultTreeView))
                            posList.OnNewPosDeleted(posObjects(i))
                        Next

                    End If

                Next

                ' Runs once after all positions are processed, and only when at least one position
                ' was found.
                DbhResult.DeleteUnreferencedEvents(Me)
            End If

            Dim sReference As String = String.Empty
            Dim nodesObj As ValleRo.RenleRo.PlantItem() = DbhPlant.GetUnderlyingNodes(User, plantItemToDelete)
            If nodesObj.Length > 0 Then

                For i = 0 To nodesObj.Length - 1
                    ' The key is read before the delete, so the reference is still available for
                    ' the audit row or the failure message.
                    Dim plantRef As String = DbhPlant.ObjectKeyFieldValue(nodesObj(i), Me)

                    If DbhPlant.DeletePlant(nodesObj(i)) Then
                        If AppSettings.AuditTrail.Enabled Then
                            DbhAuditTrail.ProcessAuditTrailLog(DbhAuditTrail.GetFriendlyObjectName(nodesObj(i)), plantRef, User.DbCode, String.Empty, UIText.GetuniversalText("DELETED", "Deleted"),
                                                               String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, False, 0, False)
                        End If
                    Else
                        ' Failed references are joined with ", ". For example, failures on A and
                        ' then B give "A, B".
                        If sReference.Length = 0 Then
                            sReference = plantRef
                        Else
                            sReference = sReference & ", " & plantRef
                        End If
                    End If
                Next


            End If


            ' Forcing the refresh bypasses the suppression in SignalUpdateTo for the heavy tree
            ' views, which then update even when automatic refresh is off.
            SetForceRefresh(True)

            SignalUpdateTo(GetType(PlantTreeSource))
            SignalUpdateTo(GetType(PosQueryResultTreeView))
            SignalUpdateTo(GetType(PlantTreeView))
            SignalUpdateTo(GetType(WorkOrderTreeView))
            SignalUpdateTo(GetType(SetContentsTreeView))

            SetForceRefresh(False)

            ' Raised only after the refresh, so the views already show whatever part of the
            ' deletion succeeded.
            If sReference.Length > 0 Then
                Throw New BxNoErrorMessageException(UIText.GetMessageText("err_node_deletion_failed", "%1 : Node deletion is not possible. Some other user group may have sub-nodes which prevents node deletion.", sReference), "")

            End If

        End Sub

        Public Sub DeleteObject(ByVal devObj As ValleRo.RenleRo.Dev)

            ' The installed position is read before the delete, because it is needed afterwards to
            ' refresh that position's link status.
            Dim previousPos As ValleRo.RenleRo.Pos = New ValleRo.RenleRo.Pos(String.Empty, DbhDevice.InstalledInPosition(devObj))

            DbhDevice.DeleteDevice(devObj, Me)
            DbhResult.DeleteUnreferencedEvents(Me)

            RefreshLinkStatusForNewPositionList(previousPos)

            RefreshTrees()

        End Sub

        Public Sub DeleteObject(ByVal posObj As ValleRo.RenleRo.Pos, ByVal bDeleteDevice As Boolean)

            ' Deleted-position notifications go out only on success, but unreferenced events are
            ' removed and the trees are refreshed either way.
            If DbhPosition.DeletePosition(posObj, Me, bDeleteDevice) Then

                For Each posList As PosQueryResultTreeView In GetObjList(GetType(PosQueryResultTreeView))
                    posList.OnNewPosDeleted(posObj)
                Next

            End If

            DbhResult.DeleteUnreferencedEvents(Me)

            RefreshTrees()

        End Sub

        Public Sub DeleteObject(ByVal funcObj As ValleRo.RenleRo.FuncBase)

            Dim previousPosCode As Integer
            Dim previousPosFuncCode As ValleRo.BxConst.QSignatureTargets
            ' GetOwnerCode returns the owner's code and, through the ByRef argument, the owner
            ' type. Both are read before the delete.
            previousPosCode = DbhFunction.GetOwnerCode(funcObj.FuncCode, previousPosFuncCode)
            DbhFunction.DeleteFunction(funcObj, Me)
            ' Only a function owned by a position needs the position lists' link status refreshed.
            If previousPosFuncCode = BxConst.QSignatureTargets.POSCODE Then
                RefreshLinkStatusForNewPositionList(New ValleRo.RenleRo.Pos(String.Empty, previousPosCode))
            End If
            DbhResult.DeleteUnreferencedEvents(Me)

            RefreshTrees()

        End Sub

        Public Sub DeleteObject(ByVal procObj As ValleRo.RenleRo.CalProcedure)

            ' No unreferenced-event cleanup follows this delete, unlike the position, device and
            ' function deletes.
            DbhCalProcedure.DeleteProcedure(procObj, Me)
            RefreshTrees()
        End Sub

        Public Sub DeleteObject(ByVal resObj As ValleRo.RenleRo.Result)

            DbhResult.DeleteCalibration(resObj, Me)
            RefreshTrees()
        End Sub

        Public Function GetFunctionOwnerCode(ByVal funcCode As Integer, ByRef signatureParent As ValleRo.BxConst.QSignatureTargets) As Integer
            Return DbhFunction.GetOwnerCode(funcCode, signatureParent)
        End Function

        Public Function GetProcedureOwnerCode(ByVal procCode As Integer, ByRef signatureParent As ValleRo.BxConst.QSignatureTargets) As Integer
            Return DbhCalProcedure.GetOwnerCode(procCode, signatureParent)
        End Function

        Public Function GetAutoCreatDevCodeFromPosCode(ByVal posCode As Integer) As Integer
            Return DbhFunction.GetAutoCreatDevCodeFromPosCode(posCode)
        End Function

        Public Function GetLinkedDevCodeFromPosFuncCode(ByVal posFuncCode As Integer) As Integer
            Return DbhFunction.GetLinkedDevCodeFromPosFuncCode(posFuncCode)
        End Function

        Public Function GetLinkedPosCodeFromDevFuncCode(ByVal devFuncCode As Integer) As Integer
            Return DbhFunction.GetLinkedPosCodeFromDevFuncCode(devFuncCode)
        End Function

        ''' <summary>
        ''' Copies the template's procedure onto the position function and saves default setups for
        ''' it. For scale functions it applies error limits to every nonzero procedure code. When a
        ''' device is installed, it then creates a matching device function by copy, applies the
        ''' same limits to it, links the two with sync off and refreshes the trees.
        ''' </summary>
        Public Sub CompletePositionFunctionCreation(ByVal devcode As Integer, ByVal templFuncCode As Integer, ByVal copyFromFunc As ValleRo.RenleRo.PosFunc, ByVal pos As ValleRo.RenleRo.Pos)


            Dim newFuncCode As Integer

            DbhFunction.CopyProcedure(templFuncCode, copyFromFunc.FuncCode, False, DbConnection, DbTransaction)


            ' These flags are read after the template copy, and the switch and checklist flags
            ' steer which defaults get saved.
            Dim isScale As Boolean = DbhFunction.IsFunctionScale(copyFromFunc.FuncCode)
            Dim isSwitch As Boolean = DbhFunction.IsFunctionSwitch(copyFromFunc.FuncCode)
            Dim IsCheckList As Boolean = DbhFunction.IsFunctionCheckList(copyFromFunc.FuncCode)

            'save new default setups...
            DbhFunction.SaveProcedureDefaultsForNewFunction(copyFromFunc.FuncCode, isSwitch, IsCheckList, DbConnection, DbTransaction)


            If isScale Then

                Dim arProcIds As ArrayList = DbhFunction.GetFunctionProcedureCode(copyFromFunc.FuncCode)
                Dim procCode As Integer
                ' A Nothing procedure list is skipped, and procedure code 0 entries inside it are
                ' ignored.
                If Not arProcIds Is Nothing Then

                    For Each procCode In arProcIds
                        If procCode <> 0 Then
                            DbhCalProcedure.SetErrorLimitsToProcedure(procCode, DbhFunction.GetFunctionCore(copyFromFunc.FuncCode), False)
                        End If
                    Next

                End If

            End If

            ' A device code of 0 means no device, so no device function is created or linked.
            If devcode <> 0 Then
                newFuncCode = CreateFunctionForDeviceByCopy(copyFromFunc.FuncCode, devcode)

                If DbhFunction.IsFunctionScale(newFuncCode) Then

                    Dim arProcIds As ArrayList = DbhFunction.GetFunctionProcedureCode(newFuncCode)
                    Dim procCode As Integer
                    If Not arProcIds Is Nothing Then

                        For Each procCode In arProcIds
                            If procCode <> 0 Then
                                DbhCalProcedure.SetErrorLimitsToProcedure(procCode, DbhFunction.GetFunctionCore(newFuncCode), False)
                            End If
                        Next

                    End If

                End If


                ' The position function code comes first and the new device function code second,
                ' on the session's connection and transaction.
                DbhFunction.Link(False, copyFromFunc.FuncCode, newFuncCode, DbConnection, DbTransaction)
                RefreshTrees()

                If AppSettings.AuditTrail.Enabled Then
                End If
            End If

        End Sub

        ''' <summary>
        ''' Creates the device function from the source function and returns the new function code.
        ''' When auditing is on, the row uses a DevFunc carrying only that code to look up its key,
        ''' and the session user's code, so a session user is required in that case.
        ''' </summary>
        Public Function CreateFunctionForDeviceByCopy(ByVal copyFromFuncCode As Integer, ByVal devCode As Integer) As Integer
            Dim newFuncCode As Integer

            Dim fobj As ValleRo.RenleRo.FuncBase

            newFuncCode = DbhFunction.CreateFunctionForDevice(copyFromFuncCode, devCode, DbConnection, DbTransaction)
            fobj = New ValleRo.RenleRo.DevFunc(String.Empty, newFuncCode, False)
            If AppSettings.AuditTrail.Enabled Then
                DbhAuditTrail.ProcessAuditTrailLog(DbhAuditTrail.GetFriendlyObjectName("DEVICE") & "/" & DbhAuditTrail.GetFriendlyObjectName("FUNC"), DbhFunction.ObjectKeyFieldValue(fobj, Me), User.DbCode, String.Empty, UIText.GetuniversalText("CREATED", "Created"),
                                                               String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, False, 0, False)
            End If
            Return newFuncCode
        End Function

        Public Sub CheckOutObject(ByVal pos As ValleRo.RenleRo.Pos, ByVal bRefresh As Boolean)

            ' Records a manual check-out for the session user, passing 0 as the third argument.
            ' The general cache is cleared before the views are notified.
            DbhPosition.CheckOutPosition(True, pos, 0, User, "Manual Check Out")

            ClearCache()

            RefreshLinkStatusForNewPositionList(pos)

            If bRefresh Then RefreshTrees()

        End Sub

        Public Sub CheckOutObject(ByVal dev As ValleRo.RenleRo.Dev, ByVal bRefresh As Boolean)

            DbhDevice.CheckOutDevice(True, dev, 0, User, "Manual Check Out")

            ClearCache()

            ' The link refresh targets the position the device is installed in, wrapped in a Pos
            ' carrying only that code.
            RefreshLinkStatusForNewPositionList(New ValleRo.RenleRo.Pos(String.Empty, DbhDevice.InstalledInPosition(dev)))

            If bRefresh Then RefreshTrees()

        End Sub

        Public Sub CheckInObject(ByVal pos As ValleRo.RenleRo.Pos, ByVal bRefresh As Boolean)

            ' Check-in mirrors check-out, with the same cache clearing and notification order.
            DbhPosition.CheckInPosition(True, pos, 0)

            ClearCache()

            RefreshLinkStatusForNewPositionList(pos)

            If bRefresh Then RefreshTrees()

        End Sub

        Public Sub CheckInObject(ByVal dev As ValleRo.RenleRo.Dev, ByVal bRefresh As Boolean)

            DbhDevice.CheckInDevice(True, dev, 0)

            ClearCache()

            RefreshLinkStatusForNewPositionList(New ValleRo.RenleRo.Pos(String.Empty, DbhDevice.InstalledInPosition(dev)))

            If bRefresh Then RefreshTrees()

        End Sub

        ''' <summary>
        ''' Returns True for a Nothing device, or for a supervisor when bAllowSupervisor is set.
        ''' Otherwise it asks whether the device is checked out to another user. For example, a
        ''' supervisor with bAllowSupervisor False is still checked.
        ''' </summary>
        Public Function ObjectAllowedForCurrentUser(ByVal dev As ValleRo.RenleRo.Dev, ByVal bAllowSupervisor As Boolean) As Boolean

            'no need to verify for supervisor
            If (bAllowSupervisor AndAlso User.Supervisor) Or dev Is Nothing Then
                Return True
            End If

            Return DbhGeneral.IsNotCheckedOutForOtherUser("DEVICE", dev.DevCode, User.UserID, Me)

        End Function

        Public Function ObjectAllowedForCurrentUser(ByVal pos As ValleRo.RenleRo.Pos, ByVal bAllowSupervisor As Boolean) As Boolean

            'no need to verify for supervisor
            If (bAllowSupervisor AndAlso User.Supervisor) Or pos Is Nothing Then
                Return True
            End If

            ' Same rule as the device overload, using the POSITION object name and the position
            ' code.
            Return DbhGeneral.IsNotCheckedOutForOtherUser("POSITION", pos.PosCode, User.UserID, Me)

        End Function

        ''' <summary>
        ''' Passes every field through with action number 0. The last argument is whether the
        ''' session may perform ActionModTransFunc.
        ''' </summary>
        Public Sub ProcessAuditTrailLog(ByVal sObject As String, ByVal sObjectRef As String, ByVal iUserCode As Integer, ByVal sDesc As String, ByVal Iaction As String,
                                        ByVal sTable As String, ByVal sField As String, ByVal sFriendField As String, ByVal valueBefore As Object, ByVal sValueAfter As String,
                                        ByVal bReviewed As Boolean)

            DbhAuditTrail.ProcessAuditTrailLog(sObject, sObjectRef, iUserCode, sDesc, Iaction, sTable, sField, sFriendField, valueBefore, sValueAfter, bReviewed, 0, ActionAllowed(BxConst.ActionCodes.ActionModTransFunc))

        End Sub

        Public Sub AddNewRecordToLog(ByVal sObject As String, ByVal sObjectRef As String, ByVal sDesc As String, ByVal action As ActionNotes, ByVal sTable As String,
                                     ByVal sField As String, ByVal sUserFriendlyFieldName As String, ByVal valueBefore As Object, ByVal sValueAfter As String) Implements ValleRo.AuditTrail.IAuditTrailEmbedder.AddNewRecordToLog

            If AppSettings.AuditTrail.Enabled Then
                ' The enum name is both the text key and its fallback, so untranslated actions are
                ' logged under their enum name. This overload reads User.DbCode without a Nothing
                ' check.
                Dim sAction As String = UIText.GetuniversalText(action.ToString, action.ToString)
                DbhAuditTrail.ProcessAuditTrailLog(sObject, sObjectRef, User.DbCode, sDesc, sAction, sTable, sField, sUserFriendlyFieldName, valueBefore, sValueAfter, False, 0, False)
            End If
        End Sub

        Public Sub AddNewRecordToLog(ByVal renleRo As ValleRo.RenleRo.Base, ByVal sObjectRef As String, ByVal sDesc As String, ByVal action As ActionNotes, ByVal sTable As String,
                                     ByVal sField As String, ByVal sUserFriendlyFieldName As String, ByVal valueBefore As Object, ByVal sValueAfter As String) Implements ValleRo.AuditTrail.IAuditTrailEmbedder.AddNewRecordToLog

            If AppSettings.AuditTrail.Enabled Then
                ' Resolves the friendly object name, then hands off to the overload that takes the
                ' enum action.
                Dim sObject As String = DbhAuditTrail.GetFriendlyObjectName(renleRo)
                AddNewRecordToLog(sObject, sObjectRef, sDesc, action, sTable, sField, sUserFriendlyFieldName, valueBefore, sValueAfter)
            End If

        End Sub

        Public Sub AddNewRecordToLog(ByVal renleRo As ValleRo.RenleRo.Base, ByVal sObjectRef As String, ByVal sDesc As String, ByVal sAction As String, ByVal sTable As String,
                                     ByVal sField As String, ByVal sUserFriendlyFieldName As String, ByVal valueBefore As Object, ByVal sValueAfter As String) Implements ValleRo.AuditTrail.IAuditTrailEmbedder.AddNewRecordToLog

            If AppSettings.AuditTrail.Enabled Then
                ' Resolves the friendly object name, then hands off to the overload that takes the
                ' action as a string.
                Dim sObject As String = DbhAuditTrail.GetFriendlyObjectName(renleRo)
                AddNewRecordToLog(sObject, sObjectRef, sDesc, sAction, sTable, sField, sUserFriendlyFieldName, valueBefore, sValueAfter)
            End If

        End Sub

        Public Sub AddNewRecordToLog(ByVal sObject As String, ByVal sObjectRef As String, ByVal sDesc As String, ByVal action As String, ByVal sTable As String,
                                     ByVal sField As String, ByVal sUserFriendlyFieldName As String, ByVal valueBefore As Object, ByVal sValueAfter As String) Implements ValleRo.AuditTrail.IAuditTrailEmbedder.AddNewRecordToLog

            If AppSettings.AuditTrail.Enabled Then
                Dim userCode As Integer
                ' A missing session user is logged with user code 0 instead of failing.
                If User IsNot Nothing Then
                    userCode = User.DbCode
                Else
                    userCode = 0
                End If

                DbhAuditTrail.ProcessAuditTrailLog(sObject, sObjectRef, userCode, sDesc, action, sTable, sField, sUserFriendlyFieldName, valueBefore, sValueAfter, False, 0, False)
            End If

        End Sub

        Public Sub AddNewRecordToLog(ByVal renleRo As ValleRo.RenleRo.Base, ByVal sObjectRef As String, ByVal sDesc As String, ByVal action As String) Implements ValleRo.AuditTrail.IAuditTrailEmbedder.AddNewRecordToLog
            If AppSettings.AuditTrail.Enabled Then
                ' Resolves the friendly object name, then hands off to the four-string overload
                ' that builds its own row.
                Dim sObject As String = DbhAuditTrail.GetFriendlyObjectName(renleRo)
                AddNewRecordToLog(sObject, sObjectRef, sDesc, action)
            End If

        End Sub

        ''' <summary>
        ''' Builds the audit row here rather than in the helper. The user identity comes from the
        ''' PERSON table when the user has a nonzero database code, or else from the session's own
        ''' ID and name, and is left unset without a user. Table, field and value columns stay
        ''' empty.
        ''' </summary>
        Public Sub AddNewRecordToLog(ByVal sObject As String, ByVal sObjectRef As String, ByVal sDesc As String, ByVal action As String) Implements ValleRo.AuditTrail.IAuditTrailEmbedder.AddNewRecordToLog

            If AppSettings.AuditTrail.Enabled Then

                Dim oRow As New AuditLogRow

                oRow.ObjectName = sObject
                oRow.ObjectRef = sObjectRef

                If Not User Is Nothing AndAlso User.DbCode <> 0 Then
                    oRow.UserId = DbhGeneral.GetValueWhereX(User.DbCode, "ID", "PERSON", "CODE", Me)
                    oRow.UserName = DbhGeneral.GetValueWhereX(User.DbCode, "NAME", "PERSON", "CODE", Me)
                    oRow.UserTitle = DbhGeneral.GetValueWhereX(User.DbCode, "TITLE", "PERSON", "CODE", Me)
                ElseIf Not User Is Nothing AndAlso User.UserID.Length > 0 Then
                    'this is for logged-in administrator
                    oRow.UserId = User.UserID
                    oRow.UserName = User.ToString()
                End If

                oRow.ChangeDescription = sDesc
                oRow.ChangeAction = action
                oRow.Reviewed = False

                ' While a transaction is pending, the row goes into the helper's trail collection;
                ' otherwise it is written at once using the connection string.
                If IsTransactionPending() Then
                    Dim oRowColl As New AuditLogRowCollection
                    oRowColl.Add(oRow)
                    DbhAuditTrail.AddToTrail(oRowColl)

                Else
                    DbhAuditTrail.ProcessAuditTrailLog(oRow, GetConnectionString)
                End If

            End If
        End Sub

        ''' <summary>
        ''' Same row building as above, but it fills table, field and friendly-field names and
        ''' leaves the change description empty.
        ''' </summary>
        Public Sub AddNewRecordToLog(ByVal sObject As String, ByVal sObjectRef As String, ByVal action As String, ByVal sTable As String,
                                     ByVal sField As String, ByVal sUserFriendlyFieldName As String) Implements ValleRo.AuditTrail.IAuditTrailEmbedder.AddNewRecordToLog

            If AppSettings.AuditTrail.Enabled Then

                Dim oRow As New AuditLogRow

                oRow.ObjectName = sObject
                oRow.ObjectRef = sObjectRef

                If Not User Is Nothing AndAlso User.DbCode <> 0 Then
                    oRow.UserId = DbhGeneral.GetValueWhereX(User.DbCode, "ID", "PERSON", "CODE", Me)
                    oRow.UserName = DbhGeneral.GetValueWhereX(User.DbCode, "NAME", "PERSON", "CODE", Me)
                    oRow.UserTitle = DbhGeneral.GetValueWhereX(User.DbCode, "TITLE", "PERSON", "CODE", Me)
                ElseIf Not User Is Nothing AndAlso User.UserID.Length > 0 Then
                    'this is for logged-in administrator
                    oRow.UserId = User.UserID
                    oRow.UserName = User.ToString()
                End If

                oRow.Table = sTable
                oRow.Field = sField
                oRow.FriendField = sUserFriendlyFieldName
                oRow.ChangeAction = action
                oRow.Reviewed = False

                If IsTransactionPending() Then
                    Dim oRowColl As New AuditLogRowCollection
                    oRowColl.Add(oRow)
                    DbhAuditTrail.AddToTrail(oRowColl)

                Else
                    DbhAuditTrail.ProcessAuditTrailLog(oRow, GetConnectionString)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Logs a database version upgrade. The object reference is the application's product
        ''' version, the before value is the old database version, and the after value is the
        ''' session's DatabaseVersion. saveAtNow is True only around this write, and ConvertDatabase
        ''' also resets it if an exception skips the reset here.
        ''' </summary>
        Public Sub AddDBConversionRecordToLog(ByVal sFromVersion As String)

            If AppSettings.AuditTrail.Enabled Then

                Dim oRow As New AuditLogRow

                oRow.ObjectName = UIText.GetuniversalText("ELVILIX_Database_Upgrade", "ELVILIX Database Version Upgrade")
                oRow.ObjectRef = Application.ProductVersion

                If Not User Is Nothing AndAlso User.DbCode <> 0 Then
                    oRow.UserId = DbhGeneral.GetValueWhereX(User.DbCode, "ID", "PERSON", "CODE", Me)
                    oRow.UserName = DbhGeneral.GetValueWhereX(User.DbCode, "NAME", "PERSON", "CODE", Me)
                    oRow.UserTitle = DbhGeneral.GetValueWhereX(User.DbCode, "TITLE", "PERSON", "CODE", Me)
                ElseIf Not User Is Nothing AndAlso User.UserID.Length > 0 Then
                    'this is for logged-in administrator
                    oRow.UserId = User.UserID
                    oRow.UserName = User.ToString()
                End If

                oRow.ChangeDescription = ""
                oRow.ChangeAction = UIText.GetuniversalText("MODIFIED", "Modified")
                oRow.ValueBefore = sFromVersion
                oRow.ValueAfter = DatabaseVersion
                oRow.Reviewed = False
                DbhAuditTrail.saveAtNow = True

                If IsTransactionPending() Then
                    Dim oRowColl As New AuditLogRowCollection
                    oRowColl.Add(oRow)
                    DbhAuditTrail.AddToTrail(oRowColl)

                Else
                    DbhAuditTrail.ProcessAuditTrailLog(oRow, GetConnectionString)
                End If
                DbhAuditTrail.saveAtNow = False
            End If
        End Sub

        ''' <summary>
        ''' For an added report, the action is Created and the before value is empty. For an updated
        ''' report, the action is Modified and both the before and after values are the report name.
        ''' </summary>
        Public Sub AddDBReportLayoutConversionRecordToLog(ByVal sReportName As String, ByVal bAdded As Boolean)

            If AppSettings.AuditTrail.Enabled Then

                Dim oRow As New AuditLogRow

                oRow.ObjectName = UIText.GetuniversalText("ELVILIX_Report_Layout_conversion", "ELVILIX Database Conversion Report Layout import", True)
                oRow.ObjectRef = Application.ProductVersion

                If Not User Is Nothing AndAlso User.DbCode <> 0 Then
                    oRow.UserId = DbhGeneral.GetValueWhereX(User.DbCode, "ID", "PERSON", "CODE", Me)
                    oRow.UserName = DbhGeneral.GetValueWhereX(User.DbCode, "NAME", "PERSON", "CODE", Me)
                    oRow.UserTitle = DbhGeneral.GetValueWhereX(User.DbCode, "TITLE", "PERSON", "CODE", Me)
                ElseIf Not User Is Nothing AndAlso User.UserID.Length > 0 Then
                    'this is for logged-in administrator
                    oRow.UserId = User.UserID
                    oRow.UserName = User.ToString()
                End If

                oRow.ChangeDescription = ""
                If bAdded Then
                    oRow.ChangeAction = UIText.GetuniversalText("CREATED", "Created")
                    oRow.ValueBefore = ""
                Else
                    oRow.ChangeAction = UIText.GetuniversalText("MODIFIED", "Modified")
                    oRow.ValueBefore = sReportName
                End If

                oRow.ValueAfter = sReportName
                oRow.Reviewed = False
                DbhAuditTrail.saveAtNow = True

                If IsTransactionPending() Then
                    Dim oRowColl As New AuditLogRowCollection
                    oRowColl.Add(oRow)
                    DbhAuditTrail.AddToTrail(oRowColl)

                Else
                    DbhAuditTrail.ProcessAuditTrailLog(oRow, GetConnectionString)
                End If
                DbhAuditTrail.saveAtNow = False
            End If

        End Sub

        Public Sub CompleteDeviceFunctionCreation(ByVal templFuncCode As Integer, ByVal toFuncCode As Integer)

            ' Copies the template procedure onto an already created device function, then applies
            ' error limits to each nonzero procedure of a scale function.
            DbhFunction.CopyProcedure(templFuncCode, toFuncCode, False, DbConnection, DbTransaction)

            If DbhFunction.IsFunctionScale(toFuncCode) Then
                Dim arProcIds As ArrayList = DbhFunction.GetFunctionProcedureCode(toFuncCode)
                Dim procCode As Integer
                If Not arProcIds Is Nothing Then

                    For Each procCode In arProcIds
                        If procCode <> 0 Then
                            DbhCalProcedure.SetErrorLimitsToProcedure(procCode, DbhFunction.GetFunctionCore(toFuncCode), False)
                        End If
                    Next

                End If
            End If

            ' These are read checks, which throw only when a count is above its limit. They run
            ' after the function is created, so an exception here comes after the database writes.
            TestItemCountLimits(True, TargetTypes.Device)
            TestItemCountLimits(True, TargetTypes.DeviceFunction)

            SignalUpdateTo(GetType(DevQueryResultTreeView))

        End Sub

        Public Function IsUninstalledDeviceCalibration(ByVal obj As ValleRo.RenleRo.Base) As Boolean
            ' Any nonzero device calibration event code counts as true.
            Return DbhResult.GetDeviceCalibrationEvent(obj) <> 0
        End Function

        Public Sub Link(ByVal pos As ValleRo.RenleRo.Pos, ByVal dev As ValleRo.RenleRo.Dev, Optional ByVal bSpare As Boolean = False)

            ' A spare link leaves the device's accessibility unchanged. A normal link copies the
            ' position's accessibility codes onto the device.
            If bSpare Then
                DbhPosition.LinkAsSpare(pos, dev, Me)
            Else
                DbhPosition.Link(pos, dev, Me)
                DbhDevice.SaveDeviceAccessibility(DbhPosition.GetPositionAccessibilityCodes(pos.PosCode, User, AppSettings.UserSecurity.SiteGroupEnabled), AppSettings.UserSecurity.SiteGroupEnabled, dev.DevCode, User)
            End If

            RefreshLinkStatusForNewPositionList(pos)
            RefreshTrees()
        End Sub

        Public Sub Link(ByVal bSync As Boolean, ByVal posFunc As ValleRo.RenleRo.PosFunc, ByVal devFunc As ValleRo.RenleRo.DevFunc)
            DbhFunction.Link(bSync, posFunc, devFunc, DbConnection, DbTransaction)
            Dim ownerType As ValleRo.BxConst.QSignatureTargets
            ' The position owner's accessibility codes are written to the device that owns
            ' devFunc. Both owner codes come from GetOwnerCode, which reuses ownerType as its
            ' output argument.
            DbhDevice.SaveDeviceAccessibility(DbhPosition.GetPositionAccessibilityCodes(DbhFunction.GetOwnerCode(posFunc.FuncCode, ownerType), User, AppSettings.UserSecurity.SiteGroupEnabled), AppSettings.UserSecurity.SiteGroupEnabled, DbhFunction.GetOwnerCode(devFunc.FuncCode, ownerType), User)
            Dim posOwnerType As ValleRo.BxConst.QSignatureTargets
            RefreshLinkStatusForNewPositionList(New ValleRo.RenleRo.Pos(String.Empty, DbhFunction.GetOwnerCode(posFunc.FuncCode, posOwnerType)))
            RefreshTrees()
        End Sub

        Public Sub UnLink(ByVal pos As ValleRo.RenleRo.Pos, Optional ByVal dev As ValleRo.RenleRo.Dev = Nothing)

            DbhPosition.UnLink(pos, Me, dev)
            RefreshLinkStatusForNewPositionList(pos)
            RefreshTrees()
        End Sub

        Public Sub UnLink(ByVal posFunc As ValleRo.RenleRo.PosFunc)
            DbhFunction.UnLink(posFunc, Me)

            Dim ownerType As ValleRo.BxConst.QSignatureTargets
            ' The owner code is looked up after the unlink and used as the position whose link
            ' status is refreshed.
            Dim posFuncCode As Integer = DbhFunction.GetOwnerCode(posFunc.FuncCode, ownerType)
            RefreshLinkStatusForNewPositionList(New ValleRo.RenleRo.Pos(String.Empty, posFuncCode))
            RefreshTrees()
        End Sub

        ''' <summary>
        ''' Notifies every registered view of exactly PosQueryResultTreeView type. Unlike
        ''' SignalUpdateTo, this call is not suppressed when automatic refresh is off.
        ''' </summary>
        Public Sub RefreshLinkStatusForNewPositionList(ByVal pos As ValleRo.RenleRo.Pos)
            Dim t As Type = GetType(PosQueryResultTreeView)
            For Each posList As PosQueryResultTreeView In GetObjList(t)
                posList.OnNewPosLinkStatusChanged(pos)
            Next
        End Sub

        Public Sub JoinDeviceCalibrationForPosition(ByVal dev As ValleRo.RenleRo.Dev, ByVal pos As ValleRo.RenleRo.Pos)
            DbhResult.JoinDeviceCalibrationForPosition(Me, dev, pos)

        End Sub

        Public Sub JoinDeviceFunctionCalibrationForPosition(ByVal devFunc As ValleRo.RenleRo.DevFunc, ByVal posFunc As ValleRo.RenleRo.PosFunc)

            ' The function must be owned by a position, because a different owner type makes the
            ' DirectCast throw.
            Dim posObj As ValleRo.RenleRo.Pos = DirectCast(GetFuncOwner(posFunc.FuncCode), ValleRo.RenleRo.Pos)

            DbhResult.JoinDeviceFunctionCalibrationForPosition(Me, devFunc, posFunc, posObj)

        End Sub

        Public Function GetFuncOwner(ByVal funcCode As Integer) As ValleRo.RenleRo.Base
            Return DbhFunction.GetFuncOwner(funcCode)
        End Function

        Public Function GetInstalledDevFuncCode(ByVal func As ValleRo.RenleRo.FuncBase) As Integer
            Return DbhFunction.GetDevFuncCodeByPosFuncCode(func.FuncCode)

        End Function

        Public Function IsFunctions(ByVal dev As ValleRo.RenleRo.Dev) As Boolean
            ' True when the device has at least one function, and the position overload below
            ' applies the same rule.
            Return DbhDevice.GetNumberOfFunctionsForDevice(dev) > 0

        End Function

        Public Function IsFunctions(ByVal pos As ValleRo.RenleRo.Pos) As Boolean
            Return DbhPosition.GetNumberOfFunctionsForPosition(pos) > 0
        End Function

        Public Function GetIsSpareForPosition(ByVal pos As ValleRo.RenleRo.Pos, ByVal dev As ValleRo.RenleRo.Dev) As Boolean
            Return DbhPosition.GetIsSpareForPosition(pos, dev)
        End Function


        Public Function GetIsProcedureScale(ByVal calProc As ValleRo.RenleRo.CalProcedure) As Boolean
            ' The stored quantity comes back as an Object and is converted with CInt before the
            ' comparison below.
            Dim rValue As Object = DbhCalProcedure.GetInputEntityQuantity(calProc)

            If rValue IsNot Nothing Then
                ' A procedure counts as a scale when its input quantity is the mass quantity. With no stored quantity it is not a scale.
                Return CInt(rValue) = ValtaRa.Constants.Quantities.MASS
            Else
                Return False
            End If
        End Function

        Public Function GetProcCodesForEvent(ByVal eventCode As Integer) As ValleRo.ProcCodePair
            Return DbhResult.GetProcCodesForEvent(eventCode)
        End Function


        ''' <summary>
        ''' Shared flag read by SignalUpdateTo. It is set around groups of signals and always reset
        ''' to False at the end of each refresh method.
        ''' </summary>
        Private _bForceRefresh As Boolean = False
        ''' <summary>
        ''' Chooses whether position views are signalled before the plant views in RefreshLists and
        ''' RefreshTrees. It is exposed through RefreshPositionFirst.
        ''' </summary>
        Private _bPosFirst As Boolean = False
        ''' <summary>
        ''' Forces the refresh of the list views. DevQueryList and SetContentsTreeView always go
        ''' first, and RefreshPositionFirst decides the order of the remaining four.
        ''' </summary>
        Public Sub RefreshLists()
            _bForceRefresh = True
            'avoid invalidation of selection in devicequeryList
            SignalUpdateTo(GetType(DevQueryList))
            SignalUpdateTo(GetType(SetContentsTreeView))
            If _bPosFirst Then
                SignalUpdateTo(GetType(PlantTreeSource))
                SignalUpdateTo(GetType(PosQueryList))
                SignalUpdateTo(GetType(PlantTreeView))
                SignalUpdateTo(GetType(WorkOrderTreeView))
            Else
                SignalUpdateTo(GetType(PlantTreeView))
                SignalUpdateTo(GetType(WorkOrderTreeView))
                SignalUpdateTo(GetType(PlantTreeSource))
                SignalUpdateTo(GetType(PosQueryList))

            End If
            _bForceRefresh = False
        End Sub

        ''' <summary>
        ''' Lets callers such as the plant DeleteObject keep the force flag on across several
        ''' SignalUpdateTo calls. They must switch it off again.
        ''' </summary>
        Public Sub SetForceRefresh(ByVal bForceRefresh As Boolean)
            _bForceRefresh = bForceRefresh
        End Sub
        Public Sub RefreshTrees()
            RefreshTrees(True)
        End Sub

        ''' <summary>
        ''' Runs the four read checks first, so an exceeded count throws before any view refreshes
        ''' and leaves the force flag untouched. Afterwards the flag always ends False, which also
        ''' clears a flag set earlier by SetForceRefresh.
        ''' </summary>
        Public Sub RefreshTrees(ByVal bForceRefresh As Boolean)

            TestItemCountLimits(True, TargetTypes.Position)
            TestItemCountLimits(True, TargetTypes.Device)
            TestItemCountLimits(True, TargetTypes.PositionFunction)
            TestItemCountLimits(True, TargetTypes.DeviceFunction)

            _bForceRefresh = bForceRefresh
            SignalUpdateTo(GetType(DevQueryResultTreeView))
            SignalUpdateTo(GetType(SetContentsTreeView))

            If _bPosFirst Then
                SignalUpdateTo(GetType(PosQueryResultTreeView))
                SignalUpdateTo(GetType(PlantTreeView))
            Else
                SignalUpdateTo(GetType(PlantTreeView))
                SignalUpdateTo(GetType(PosQueryResultTreeView))
            End If

            SignalUpdateTo(GetType(WorkOrderTreeView))
            _bForceRefresh = False
        End Sub

        Public Property RefreshPositionFirst() As Boolean
            Get
                Return _bPosFirst
            End Get
            Set(ByVal value As Boolean)
                _bPosFirst = value
            End Set
        End Property

        Public Function IsLinkingPossible(ByVal posObj As ValleRo.RenleRo.Pos, ByVal devObj As ValleRo.RenleRo.Dev) As Boolean

            ' CheckLinking throws BxErrorMessageException to refuse a link, and that becomes
            ' False. Any other exception still propagates.
            Try
                DbhPosition.CheckLinking(posObj, devObj)
                Return True
            Catch ex As BxErrorMessageException
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Validates a confirming user, such as a signer, at confirmation level and returns the
        ''' user through userObj. The session user is left unchanged, and the short-password rule
        ''' matches Login.
        ''' </summary>
        Public Function nValidUserData(ByVal signData As ValleRo.BxData.LoginData, ByRef userObj As ValleRo.RenleRo.User) As Integer

            Dim res% = 0

            userObj = DbhUser.GetAndValidateUserLogin(False, signData, Me, GetConnectionString())
            res = DbhUser.GetUserSecurityStatus(LoginLevel.CONFIRMATION, userObj, Me)

            If res = EN_LoginErrors.None Then
                If AppSettings.UserSecurity.Password AndAlso signData.EnteredPasswordLength < AppSettings.UserSecurity.PasswordLenght Then res = EN_LoginErrors.PasswordTooShort
            End If

            Return res
        End Function

        Public Sub SaveSignature(ByVal approveType As ApproveTypes, ByVal signatureParent As QSignatureTargets, ByVal signObj As ValleRo.RenleRo.Signature)
            Dim uname$ = Nothing
            Dim utitle$ = Nothing
            Dim ls$
            Dim actionNumber% = 0
            ' One timestamp is used for both the local and the UTC sign times, so the two always
            ' describe the same moment.
            Dim signdatetime As DateTime = Date.Now
            signObj.SignTime = signdatetime
            signObj.SignUtcTime = signdatetime.ToUniversalTime
            ' The version is the existing signature count plus one. For example, two earlier
            ' signatures give version 3.
            signObj.SignVersion = DbhSignature.GetSignatureCount(signatureParent, signObj.SignTargetCode, Me) + 1
            DbhUser.GetUserData(signObj.SignedByID, uname, utitle)
            ' The previous signature is read before the save, so it can serve as the audit before
            ' value.
            ls = DbhSignature.GetLastSignature(signatureParent, signObj.SignTargetCode, Me)
            If signatureParent = QSignatureTargets.EVENTCODE Then
                signObj.CertificateNo = DbhResult.GetCertificateNumber(signObj.SignTargetCode)
            End If
            signObj.SignedByName = uname
            signObj.SignedByTitle = utitle
            ' The returned action number is passed to each audit call below.
            actionNumber = DbhSignature.SaveSignature(signatureParent, signObj)

            If AppSettings.AuditTrail.Enabled Then

                Dim psObjecttyp$ = Nothing
                Dim psNewstat$ = Nothing
                Dim psActionType As String

                ' For any other target type, psObjecttyp stays Nothing.
                If signatureParent = QSignatureTargets.POSCODE Then psObjecttyp = UIText.GetuniversalText("POSITION", "Position")
                If signatureParent = QSignatureTargets.DEVCODE Then psObjecttyp = UIText.GetuniversalText("DEVICE", "Device")
                If signatureParent = QSignatureTargets.EVENTCODE Then psObjecttyp = UIText.GetuniversalText("Calibration", "Calibration")
                If signObj.Approved Then
                    psNewstat = UIText.GetuniversalText("Approved", "Approved")
                Else
                    psNewstat = signObj.SignStatus
                End If

                ' The before value depends on the path. An electronic signature uses the previous
                ' signature. An approval that is granted uses an empty value. A non-approval uses
                ' the Approved text, since the status moves away from approved.
                If approveType = ApproveTypes.ElectronicSignature Then
                    psActionType = UIText.GetuniversalText("ElectronicSignature", "Electronic Signature")
                    DbhAuditTrail.ProcessAuditTrailLog(psObjecttyp, SignatureTarget(signatureParent, signObj.SignTargetCode).ToString, DbhUser.GetUserCode(signObj.SignedByID), String.Empty, UIText.GetuniversalText("CREATED", "Created"),
                                                       String.Empty, String.Empty, psActionType, ls, psNewstat, False, actionNumber, False)
                Else
                    psActionType = UIText.GetuniversalText("Approval", "Approval")

                    If signObj.Approved Then

                        'special version for approval
                        DbhAuditTrail.ProcessAuditTrailLog(psObjecttyp, SignatureTarget(signatureParent, signObj.SignTargetCode).ToString, DbhUser.GetUserCode(signObj.SignedByID), String.Empty, UIText.GetuniversalText("CREATED", "Created"),
                                                           String.Empty, String.Empty, psActionType, String.Empty, psNewstat, False, actionNumber, False)
                    Else
                        ls = UIText.GetuniversalText("Approved", "Approved")
                        DbhAuditTrail.ProcessAuditTrailLog(psObjecttyp, SignatureTarget(signatureParent, signObj.SignTargetCode).ToString, DbhUser.GetUserCode(signObj.SignedByID), String.Empty, UIText.GetuniversalText("CREATED", "Created"),
                                                           String.Empty, String.Empty, psActionType, ls, psNewstat, False, actionNumber, False)
                    End If

                End If

            End If

            ' Special treatment for action numbers.  This allows the action number to be muilt added to the same record.
            DbhAuditTrail.LastLogRowAdded = 0
        End Sub

        Public Function FunctionOwnerTypeAndCode(ByVal funcCode As Integer, ByRef signatureParent As ValleRo.BxConst.QSignatureTargets) As Integer
            Return DbhFunction.GetOwnerCode(funcCode, signatureParent)
        End Function

        Public Function CalProcedureOwnerTypeAndCode(ByVal dbCode As Integer, ByRef signatureParent As ValleRo.BxConst.QSignatureTargets) As Integer
            Return DbhCalProcedure.GetOwnerCode(dbCode, signatureParent)
        End Function


        Protected Overrides Sub OnCommitTransaction()

            ' After the base commit, signature lists are signalled so they show signatures saved
            ' inside the transaction.
            MyBase.OnCommitTransaction()
            SignalUpdateTo(GetType(SignatureList))
        End Sub

        Protected Overrides Sub OnRollbackTransaction()

            MyBase.OnRollbackTransaction()

        End Sub
        ''' <summary>
        ''' dbcode2 defaults to 0 and is passed on to the signature helper as it is.
        ''' </summary>
        Public Function SignatureTarget(ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal dbCode As Integer, Optional ByVal dbcode2 As Integer = 0) As String

            Return DbhSignature.SignatureTarget(signatureParent, dbCode, Me, dbcode2)

        End Function


        'additional User methods
        ' a) test if user is allowed to approve, other than on his last signature
        Public Function IsApproveRights(ByVal approveTarget As ValleRo.BxConst.ActionCodes, ByVal userId As String) As Boolean
            ' The user ID is turned into its database code, and the action code is converted to an
            ' integer before the permission lookup.
            Return DbhUser.ActionAllowed(CInt(approveTarget), DbhUser.GetUserCode(userId))
        End Function
        ' b) test if approval is on one selfs last signature
        Public Function IsApprovingOwnSignature(ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal dbCode As Integer, ByVal userId As String) As Boolean
            ' Compares userId with whoever signed last on the given target.
            Return DbhSignature.IsSameAsLastSignedBy(signatureParent, dbCode, userId, Me)
        End Function

        ''' <summary>
        ''' Registry of data-aware objects that receive update signals. RegisterObject does not
        ''' check for duplicates, so the same object can appear more than once.
        ''' </summary>
        Private objList As New ArrayList
        Friend Sub RegisterObject(ByVal dataAwareObj As DataAwareBase)
            objList.Add(dataAwareObj)
        End Sub

        ''' <summary>
        ''' The base is disposed first and the registry is cleared on both paths. The work-order,
        ''' instrument and calibrator helpers are disposed only when disposing is True.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)

            MyBase.Dispose(disposing)

            If Not objList Is Nothing Then
                objList.Clear()
            End If

            If disposing Then
                If Not DbhWorkOrder Is Nothing Then
                    DbhWorkOrder.Dispose()
                End If
                If _instrumentServices IsNot Nothing Then
                    _instrumentServices.Dispose()
                End If
                If _calibratorServices IsNot Nothing Then
                    _calibratorServices.Dispose()
                End If
            End If
        End Sub

        Friend Sub UnRegisterObject(ByVal dataAwareObj As DataAwareBase)
            ' ArrayList.Remove takes out only the first match, so the loop repeats until every
            ' duplicate registration is gone.
            While objList.Contains(dataAwareObj)
                objList.Remove(dataAwareObj)
            End While
        End Sub

        Friend Function GetAllObjList() As ArrayList
            ' Returns a copy, so callers can iterate while objects register or unregister.
            Dim al As New ArrayList
            Dim dataAwareObj As DataAwareBase
            For Each dataAwareObj In objList
                al.Add(dataAwareObj)
            Next

            Return al

        End Function

        Friend Function GetObjList(ByVal t As Type) As ArrayList
            Dim al As New ArrayList
            Dim dataAwareObj As DataAwareBase
            For Each dataAwareObj In objList
                ' The match uses the exact runtime type, so an object of a class derived from t is
                ' not included.
                If dataAwareObj.GetType Is t Then
                    al.Add(dataAwareObj)
                End If
            Next

            Return al
        End Function

        Public Sub SignalUpdateTo(ByVal t As Type)
            ' Only these four view types are skipped, and only when no refresh is forced and
            ' automatic refresh is off. Every other type is always signalled.
            If Not _bForceRefresh AndAlso Not AppSettings.GeneralSettings.AutomaticRefresh AndAlso (t.Name = "PosQueryResultTreeView" Or t.Name = "DevQueryResultTreeView" Or t.Name = "PlantTreeView" Or t.Name = "SetContentsTreeView") Then
                'no refreshing at all (of heavy user action, structures do no matter)
                'of course Static Variables must be set
            Else

                Dim dataAwareObj As DataAwareBase
                For Each dataAwareObj In GetObjList(t)
                    dataAwareObj.SignalUpdate()
                Next
            End If
        End Sub

        Public Function GetDatabaseMetrics() As DataBaseMetrics


            Dim dbMetrics As DataBaseMetrics

            ' Counts are read from the database on every call. The True and False arguments choose
            ' position functions or device functions.
            dbMetrics.NumberOfPositions = DbhPosition.GetNumberOfPositions()
            dbMetrics.NumberOfDevices = DbhDevice.GetNumberOfDevices()
            dbMetrics.NumberOfPositionFunctions = DbhFunction.GetNumberOfFunctions(True)
            dbMetrics.NumberOfDeviceFunctions = DbhFunction.GetNumberOfFunctions(False)
            Return dbMetrics

        End Function

        Public Function GetInUseCalibratorList() As ValleRo.RenleRo.Calibrator()

            Return DbhCalibrator.GetInUseCalibratorList(User)

        End Function

        Public Function GetInUseCalibratorModelList() As ValleRo.RenleRo.CalibratorModel()

            Return DbhCalibrator.GetInUseCalibratorModelList

        End Function

        Public Function GetCalibratorModuleList(ByVal calib As ValleRo.RenleRo.Calibrator) As ValleRo.RenleRo.CalModule()

            Return DbhCalibrator.GetModuleListByCalibrator(calib, User)

        End Function

        Public Function GetCalibratorModuleModelList(ByVal calibModel As ValleRo.RenleRo.CalibratorModel) As ValleRo.RenleRo.CalModuleModel()

            Return DbhCalibrator.GetModuleModelListByCalibratorModel(calibModel)

        End Function

        Public Sub TestItemCountLimits(ByVal targetType As TargetTypes)
            TestItemCountLimits(False, targetType)
        End Sub
        ''' <summary>
        ''' Runs when positions and functions are not unlimited, or when NoLicenseKey is set. A
        ''' creation check (bReadCheck False) throws at the limit, and a read check only above it.
        ''' For example, with a limit of 100 and 100 positions the creation check throws and the
        ''' read check passes, while 101 positions fail both.
        ''' </summary>
        Public Sub TestItemCountLimits(ByVal bReadCheck As Boolean, ByVal targetType As TargetTypes)
            If Not GetSAMModuleOptions.InfinitePositionsAndFunctions Or GetSAMModuleOptions.NoLicenseKey Then   'only in test case NoLicenseKey ist True which avoids check for infinite...
                Dim metrics As DataBaseMetrics = GetDatabaseMetrics()

                If targetType = TargetTypes.Position Then

                    If (Not bReadCheck AndAlso metrics.NumberOfPositions >= GetSAMModuleOptions.PositionCount) _
                               Or (bReadCheck AndAlso metrics.NumberOfPositions > GetSAMModuleOptions.PositionCount) Then
                        Throw New BxNoErrorMessageException(UIText.GetMessageText("Licensed_position_exceeded", "Number of positions in this database exceeds the amount allowed with this ELVILIX license."), UIText.GetMessageText("Item_Count_exceeded", "Licensed items exceeded"))
                    End If

                ElseIf targetType = TargetTypes.Device Then

                    If (Not bReadCheck AndAlso metrics.NumberOfDevices >= GetSAMModuleOptions.PositionCount) _
                               Or (bReadCheck AndAlso metrics.NumberOfDevices > GetSAMModuleOptions.PositionCount) Then
                        Throw New BxNoErrorMessageException(UIText.GetMessageText("Licensed_device_exceeded", "Number of devices in this database exceeds the amount allowed with this ELVILIX license."), UIText.GetMessageText("Item_Count_exceeded", "Licensed items exceeded"))
                    End If

                ElseIf targetType = TargetTypes.PositionFunction Then

                    If (Not bReadCheck AndAlso metrics.NumberOfPositionFunctions >= GetSAMModuleOptions.FunctionCount) _
                                Or (bReadCheck AndAlso metrics.NumberOfPositionFunctions > GetSAMModuleOptions.FunctionCount) Then
                        Throw New BxNoErrorMessageException(UIText.GetMessageText("Licensed_function_exceeded", "Number of functions in this database exceeds the amount allowed with this ELVILIX license."), UIText.GetMessageText("Item_Count_exceeded", "Licensed items exceeded"))
                    End If

                ElseIf targetType = TargetTypes.DeviceFunction Then

                    If (Not bReadCheck AndAlso metrics.NumberOfDeviceFunctions >= GetSAMModuleOptions.FunctionCount) _
                                Or (bReadCheck AndAlso metrics.NumberOfDeviceFunctions > GetSAMModuleOptions.FunctionCount) Then
                        Throw New BxNoErrorMessageException(UIText.GetMessageText("Licensed_function_exceeded", "Number of functions in this database exceeds the amount allowed with this ELVILIX license."), UIText.GetMessageText("Item_Count_exceeded", "Licensed items exceeded"))
                    End If
                Else
                    ' Any other target type is not handled and throws.
                    Throw New NotImplementedException

                End If
            End If

        End Sub

        Public Sub CalibratorManufacturerSetting(ByVal manufCode As Integer, ByVal bOption As Boolean)
            ' Only the True case does anything. False leaves the calibrator models unchanged.
            If bOption Then
                'set all CalibratorModels from that manufacturer TEMPLATE
                DbhModel.UpdateCalibratorManufacturerAndModels(manufCode)
            End If
        End Sub

        Public Sub WeightOptionSetting(ByVal bOption As Boolean)
            ' True writes 0 into REMOVED for the mass quantity row and the 4096 module-type row,
            ' and 1 into TEMPLATE for the weighing function. False writes the opposite values.
            If bOption Then
                'remove weight
                DbhGeneral.SetFieldInTable(ValtaRa.Constants.Quantities.MASS, 0, "QUANTITY", "REMOVED", "CODE", Me)
                DbhGeneral.SetFieldInTable(4096, 0, "MODULETYPE", "REMOVED", "CODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.Weighing_, 1, "FUNC", "TEMPLATE", "FUNCCODE", Me)

            Else
                'set weight
                DbhGeneral.SetFieldInTable(ValtaRa.Constants.Quantities.MASS, 1, "QUANTITY", "REMOVED", "CODE", Me)
                DbhGeneral.SetFieldInTable(4096, 1, "MODULETYPE", "REMOVED", "CODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.Weighing_, 0, "FUNC", "TEMPLATE", "FUNCCODE", Me)
            End If
        End Sub

        Public Sub MaintenanceInspectionOptionSetting(ByVal bOption As Boolean)
            ' Same pattern as the weight option. True writes 0 into REMOVED for the checklist
            ' quantity and 1 into TEMPLATE for the three function codes, and False writes the
            ' opposite values.
            If bOption Then
                'remove MaintenanceOpports
                DbhGeneral.SetFieldInTable(ValtaRa.Constants.Quantities.CHECKLIST, 0, "QUANTITY", "REMOVED", "CODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.MVRf__Opportunity_, 1, "FUNC", "TEMPLATE", "FUNCCODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.Primary_Visual_Inspection_, 1, "FUNC", "TEMPLATE", "FUNCCODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.Functional_Verifications_Checklist, 1, "FUNC", "TEMPLATE", "FUNCCODE", Me)
            Else
                'set MaintenanceOpports
                DbhGeneral.SetFieldInTable(ValtaRa.Constants.Quantities.CHECKLIST, 1, "QUANTITY", "REMOVED", "CODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.MVRf__Opportunity_, 0, "FUNC", "TEMPLATE", "FUNCCODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.Primary_Visual_Inspection_, 0, "FUNC", "TEMPLATE", "FUNCCODE", Me)
                DbhGeneral.SetFieldInTable(-BxCalProcTypeCodes.Functional_Verifications_Checklist, 0, "FUNC", "TEMPLATE", "FUNCCODE", Me)
            End If
        End Sub

        Public Sub FlukeOptionSetting(ByVal bOption As Boolean)
            ' True writes 0 into REMOVED for the loop-supplier row, and False writes 1.
            If bOption Then
                'remove Fluke Loop Supplier from active typesList
                DbhGeneral.SetFieldInTable(CType(BxModuleTypeCodes.BxMTP_Loop_Supplier, Integer), 0, "LOOPSUPPLY", "REMOVED", "CODE", Me)
            Else
                'set Fluke Loop Supplier as active 
                DbhGeneral.SetFieldInTable(CType(BxModuleTypeCodes.BxMTP_Loop_Supplier, Integer), 1, "LOOPSUPPLY", "REMOVED", "CODE", Me)
            End If
        End Sub

        Public Sub ELVILIXLightOptionSetting(ByVal bOption As Boolean)
            ' The values are the other way round from the other option setters: True writes 1 into
            ' REMOVED for the transfer-function row, and False writes 0.
            If bOption Then
                DbhGeneral.SetFieldInTable(CType(BxModuleTypeCodes.BxMTP_Transfer_Function, Integer), 1, "TRANSFERFUNCTION", "REMOVED", "CODE", Me)
            Else
                DbhGeneral.SetFieldInTable(CType(BxModuleTypeCodes.BxMTP_Transfer_Function, Integer), 0, "TRANSFERFUNCTION", "REMOVED", "CODE", Me)
            End If
        End Sub

        Public Function IsCorrectDBVersion() As Integer
            ' Compares the session's expected DatabaseVersion against the database and returns the
            ' helper's integer result.
            Return DbhDBConversion.IsCorrectDbVersion(DatabaseVersion, Me)
        End Function

        Public Function GetCurrentDBVersion() As String
            ' Reads the version on the session's connection and transaction, so a version written
            ' inside an open transaction is seen.
            Return DbhDBConversion.GetCurrentVersion(DbConnection, DbTransaction)
        End Function

        ''' <summary>
        ''' Builds the handler chain, with one quantity handler shared by the calibrator and
        ''' instrument handlers. It then opens a ReadCommitted transaction, converts the database
        ''' through the handler delegates, logs the upgrade and each imported report, and commits.
        ''' It returns 0 on success. On failure it resets saveAtNow, rolls back if a transaction is
        ''' still pending and rethrows the exception.
        ''' </summary>
        Public Function ConvertDatabase(ByVal isLightVersion As Boolean, ByVal convertDespiteOfWarnings As Boolean) As Integer

            Try
                Dim quantityHandler As New WelmeRex.DbIOQuantity(GetConnectionString())
                Dim calibHandler As New WelmeRex.DbIOCalibrator(quantityHandler)
                Dim deviceHandler As New WelmeRex.DbIODevice
                Dim instrumentHandler As New WelmeRex.DbIOInstrument(quantityHandler, calibHandler, deviceHandler)
                Dim instrumentExtHandler As New WelmeRex.DbIOInstrumentExt
                Dim resultHandler As New WelmeRex.DbIOResult
                Dim woExtHandler As New WelmeRex.DbIOWorkOrderExt

                BeginTransaction(Session.Islationlevel.ReadCommitted)

                ' The old version is read inside the transaction and before the conversion, so it
                ' can be logged as the before value.
                Dim oldVersion As String = DbhDBConversion.GetCurrentVersion(DbConnection, DbTransaction)

                DbhDBConversion.ConvertDatabase(DatabaseVersion, AddressOf calibHandler.GetCalibratorsList, AddressOf instrumentExtHandler.ReadFunctionBaseData, AddressOf instrumentHandler.GetEntities,
                                                AddressOf instrumentHandler.ReadFunctionAditionalData, AddressOf resultHandler.SaveAverageResult,
                                                AddressOf quantityHandler.GetMeasUnitData, AddressOf woExtHandler.ConvertWoStructureForELVILIX, AddressOf GetConnectionString, AddressOf updateProgressBar, isLightVersion, convertDespiteOfWarnings,
                                                Application.UserAppDataPath)

                AddDBConversionRecordToLog(oldVersion)

                ' Both report lists are filled by the conversion call above. Updated reports are
                ' logged as Modified and added reports as Created, all before the commit.
                For Each oldReportName As String In DbhDBConversion.arUpdatedReportList
                    AddDBReportLayoutConversionRecordToLog(oldReportName.ToString, False)
                Next

                For Each newReportName As String In DbhDBConversion.arAddedReportList
                    AddDBReportLayoutConversionRecordToLog(newReportName.ToString, True)
                Next

                CommitTransaction()

                ConvertDatabase = 0

            Catch ex As Exception
                DbhAuditTrail.saveAtNow = False
                If IsTransactionPending() Then
                    RollbackTransaction()
                End If
                ConvertDatabase = EN_LoginErrors.Unknown
                Throw
            End Try

        End Function

        Public Function AlwaysImportReports() As Boolean
            Return DbhDBConversion.AlwaysImportReports(DbConnection, DbTransaction)
        End Function

        Private Sub updateProgressBar(ByVal val As Integer)
            ' The conversion reports progress through this callback, which forwards the value to
            ' ProgressValue.
            ProgressValue = val

        End Sub

        ''' <summary>
        ''' Returns only the actions that the module options allow. It returns Nothing for a Nothing
        ''' or empty list, and also when every action is filtered out, so callers never receive an
        ''' empty array.
        ''' </summary>
        Public Function PermissionFilter(ByVal actionList As ValleRo.RenleRo.Action()) As ValleRo.RenleRo.Action()
            'filter out non samModule actions

            If Not actionList Is Nothing AndAlso actionList.Length > 0 Then

                Dim actionsLeft As New ArrayList
                Dim action As ValleRo.RenleRo.Action
                Dim samModuleOptions As VeltaRia.TOptions = GetSAMModuleOptions()

                For Each action In actionList
                    If PermissionAllowed(action.DbCode, samModuleOptions) Then
                        actionsLeft.Add(action)
                    End If

                Next

                If actionsLeft.Count > 0 Then
                    Return CType(actionsLeft.ToArray(GetType(ValleRo.RenleRo.Action)), ValleRo.RenleRo.Action())
                End If

            End If
            Return Nothing
        End Function

        Private Function PermissionAllowed(ByVal actionCode As Integer, ByVal samModule As VeltaRia.TOptions) As Boolean
            ' Light version withdraws these actions when its option is on. Every later group
            ' withdraws its actions when its option is off. The first matching group returns
            ' False, and an action that matches no group is allowed.
            If samModule.OptionLightVersion Then

                If actionCode = CInt(BxConst.ActionCodes.ActionEnaDisRampup) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionImportCurDetection) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionEnaDisRampdown) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionImportHartDetection) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionCopyRoles) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionModDeleteUser) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionModifyDeleteSet) Then

                    Return False

                End If

            End If

            If Not samModule.OptionHistoryTrend Then

                If actionCode = CInt(BxConst.ActionCodes.ActionModTrend) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionRunStatPIHistogram) Then

                    Return False

                End If

            End If

            If Not samModule.OptionChangeManagement Then

                If actionCode = CInt(BxConst.ActionCodes.ActionModAllSettings) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionApprovePosition) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionModTrans) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionModTransFunc) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionModExpress) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionCalibrate) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionCalibrate2) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionModifyDeletePastEvents) Then

                    Return False

                End If

            End If

            If Not samModule.OptionReportDesign Then

                If actionCode = CInt(BxConst.ActionCodes.ActionReportDesign) Then

                    Return False

                End If

            End If

            If Not samModule.OptionConfigurableUI Then

                If actionCode = CInt(BxConst.ActionCodes.ActionModifyUIConfiguration) Then

                    Return False

                End If

            End If

            If Not samModule.OptionLDAPAuthentication Then

                If actionCode = CInt(BxConst.ActionCodes.ActionModifyLDAPAuthentication) Then

                    Return False

                End If

            End If

            If Not samModule.OptionWorkOrderHandling Then

                If actionCode = CInt(BxConst.ActionCodes.ActionModWorkOrder) _
                           Or actionCode = CInt(BxConst.ActionCodes.ActionReadWorkOrder) Then

                    Return False

                End If

            End If

            If Not samModule.OptionMobileSecurityPlus Then

                If actionCode = CInt(BxConst.ActionCodes.ActionModifyPasswordMobile) _
                                 Or actionCode = CInt(BxConst.ActionCodes.ActionModifyUser) _
                                 Or actionCode = CInt(BxConst.ActionCodes.ActionMobileDeviceRegistration) _
                                 Or actionCode = -9111 Then         'MobileELVILIX deviceRegistration

                    Return False

                End If

            End If

            Return True

        End Function

        Public Function GetDatabaseGuid() As Guid

            ' Reads the database GUID on the session's connection and transaction.
            Return DbhGeneral.GetDatabaseGuid(DbConnection, DbTransaction)

        End Function

        Public Sub ClearCache()
            ' Clears the general helper's cache. The check-in and check-out methods call this
            ' before they notify the views.
            DbhGeneral.ClearCache()
        End Sub

    End Class

End Namespace
