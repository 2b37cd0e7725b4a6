' Backs the position form around a single POSITION row in the dsPosition dataset. ExecuteQuery
' prepares that row: a fresh row with defaults when adding, the stored row when reading or
' editing. ValidateChanges checks the typed ID, and StoreChanges writes the row, rebuilds the Pos
' object from what was stored and notifies the open views. The current position sits in the base
' object field and is read through PosObj by the permission checks and by the accessibility, plant
' and device helpers. Lookup lists for process medium, process connection, model/manufacturer,
' users and groups are owned here and follow the form's session.
Imports System.Data.OleDb
Imports FensaVik
Imports dsPosition = FensaVik.dsPosition
Imports ValleRo
Imports ValleRo.RenleRo

Namespace DataAware
Public NotInheritable Class PosViewData
    Inherits DataFormBase
    Implements IDeletable

    ''' <summary>
    ''' When True, StoreChanges applies ImageIndex to a newly added position and skips signalling
    ''' the device, plant, set and work-order views.
    ''' </summary>
    Private _Wizarded As Boolean = False
    Private _ImageIndex As ImageIndexes = ImageIndexes.UNDEFINED
    Private _ProcessMediumList As GeneralListBuilder
    Private _ProcessConnectionList As GeneralListBuilder
    Private _ModelManufList As ModelManufList
    Private _DeleteDevice As Boolean = False
    Private _PersonList As GroupUserList
    Private _PersonGroupList As UserGroupList
    Private _Group As RenleRo.UserGroup
    ''' <summary>
    ''' Recorded by UpdateProcedureActivation; on an edit, StoreChanges reads it to decide whether
    ''' procedure activation must follow ISACTIVE.
    ''' </summary>
    Private _bActiveChanged As Boolean

    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' Session is assigned last because its setter pushes the session into all five lists, which
    ''' must already exist at that point.
    ''' </summary>
    Public Sub New(ByVal session As DataAwareSession)
        MyBase.New(Nothing)

        dalPosition = New FensaVik.dalPosition

        _ProcessMediumList = New GeneralListBuilder("PMEDIUM", "VALUE", "CODE")
        _ProcessConnectionList = New GeneralListBuilder("PCONNECT", "VALUE", "CODE")
        _ModelManufList = New ModelManufList()
        _PersonList = New GroupUserList
        ' The person list starts with every user; the group list shows all groups, limited to site
        ' groups.
        _PersonList.AllUsers = True
        _PersonGroupList = New UserGroupList
        _PersonGroupList.AllGroups = True
        _PersonGroupList.OnlySiteGroups = True
        Me.Session = session
    End Sub

    ''' <summary>
    ''' Disposes the data-access object and each lookup list this form created.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            dalPosition.Dispose()
            _ProcessMediumList.Dispose()
            _ProcessConnectionList.Dispose()
            _ModelManufList.Dispose()
            _PersonList.Dispose()
            _PersonGroupList.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal Value As DataAwareSession)
            ' Every list receives the session even when it is Nothing; add-new rights are set only
            ' when a session exists, each from its matching edit permission.
            MyBase.Session = Value

            _ProcessMediumList.Session = MyBase.Session
            _ProcessConnectionList.Session = MyBase.Session
            _ModelManufList.Session = MyBase.Session
            _PersonList.Session = MyBase.Session
            _PersonGroupList.Session = MyBase.Session

            If Not MyBase.Session Is Nothing Then
                _ProcessMediumList.AddNewAllowed = _session.ActionAllowed(ActionCodes.PROCESS_MEDIUM_EDIT)
                _ProcessConnectionList.AddNewAllowed = _session.ActionAllowed(ActionCodes.PROCESS_CONNECTION_EDIT)
                _ModelManufList.AddNewAllowed = _session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view over the base data-access field, which the base class holds untyped.
    ''' </summary>
    Friend Property dalPosition() As FensaVik.dalPosition
        Get
            Return CType(_dal, FensaVik.dalPosition)
        End Get
        Set(ByVal Value As FensaVik.dalPosition)
            _dal = Value
        End Set
    End Property

    Protected Overrides Function GetDataSet() As System.Data.DataSet
        Return dalPosition.DsPosition1
    End Function

    ''' <summary>
    ''' Rejects anything other than a Pos, then denies access unless the user holds at least one of
    ''' the five link or position rights.
    ''' </summary>
    Protected Overrides Sub TypeSupported(ByVal renleRo As Base)
        If Not TypeOf renleRo Is Pos Then
            Throw New System.NotSupportedException(Me.GetType.ToString & " can't handle objects of type" & renleRo.GetType.ToString)
        End If
        If Not _session.ActionAllowed(ActionCodes.LINK) And _
            Not _session.ActionAllowed(ActionCodes.POSITION_EDIT) And _
            Not _session.ActionAllowed(ActionCodes.POSITION_ADD) And _
            Not _session.ActionAllowed(ActionCodes.POSITION_DELETE) And _
            Not _session.ActionAllowed(ActionCodes.POSITION_VIEW) Then
            Throw New BxAccessDeniedException(_session.UIText)
        End If
    End Sub

    Public Property PosObj() As Pos
        Get
            Return CType(_bxBaseObj, Pos)
        End Get
        Set(ByVal Value As Pos)
            _bxBaseObj = Value
        End Set
    End Property

    Public Property Wizarded() As Boolean
        Get
            Return _Wizarded
        End Get
        Set(ByVal Value As Boolean)
            _Wizarded = Value
        End Set
    End Property

    Public Property ImageIndex() As ImageIndexes
        Get
            Return _ImageIndex
        End Get
        Set(ByVal Value As ImageIndexes)
            _ImageIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' AndAlso order matters here: the check-out lookup on POSITION runs only when the user has the
    ''' edit right and a position is loaded.
    ''' </summary>
    Public Overrides Function EditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.POSITION_EDIT) AndAlso Not PosObj Is Nothing AndAlso DbhGeneral.IsNotCheckedOutForOtherUser("POSITION", PosObj.PosCode, Me.Session.User.UserID, Me.Session)
    End Function

    ''' <summary>
    ''' Any exception from the item-count limit check or from the permission lookup is turned into
    ''' False instead of propagating.
    ''' </summary>
    Public Overrides Function AddAllowed() As Boolean
        Dim allowed As Boolean

        Try
            Me.Session.TestItemCountLimits(TargetTypes.Position)
            allowed = _session.ActionAllowed(ActionCodes.POSITION_ADD)
        Catch ex As Exception
            allowed = False
        End Try

        Return allowed
    End Function

    ''' <summary>
    ''' Same shape as EditAllowed, but built on the delete right.
    ''' </summary>
    Public Overrides Function DeleteAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.POSITION_DELETE) AndAlso Not PosObj Is Nothing AndAlso DbhGeneral.IsNotCheckedOutForOtherUser("POSITION", PosObj.PosCode, Me.Session.User.UserID, Me.Session)
    End Function

    Public Function GetPlantPath(ByVal plantCode As Integer) As String
        Return Me.Session.InstrumentServices.GetFriendlyPlantPathByPlantCode(plantCode)
    End Function

    Public Function IsPlantEditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_EDIT)
    End Function

    ''' <summary>
    ''' Viewing accessibility also requires the light-version option to be off.
    ''' </summary>
    Public Function IsAccessibilityViewAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_VIEW) AndAlso Not _session.GetSAMModuleOptions.OptionLightVersion
    End Function

    Public Function IsAccessibilityEditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_EDIT)
    End Function

    Public Function CopyPosID() As Boolean
        Return _session.AppSettings.IDGeneration.CopyPosID
    End Function

    Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)
        Dim r1 As dsPosition.POSITIONRow
        Dim MyDbhObjectTag As DbhObjectTag

        If currentState = States.ADD_NEW Then
            r1 = dalPosition.DsPosition1.POSITION.NewPOSITIONRow

            'proposta di default della stringa che identifica lo strumento (se abilitato)
            If Me.Session.AppSettings.IDGeneration.GenPosID Then
                MyDbhObjectTag = New DbhObjectTag(ObjectTag.Types.Position, Me.Session.GetConnectionString)
                ' The generated tag is cut to the column's MaxLength; for example, a 70-character
                ' tag becomes its first 50 characters for a 50-character column. A column with no
                ' positive limit (a DataColumn reports -1 when unset) falls back to 65 characters.
                If dalPosition.DsPosition1.POSITION.POSIDColumn.MaxLength > 0 Then
                    r1.POSID = Left(MyDbhObjectTag.GenerateNextTag, dalPosition.DsPosition1.POSITION.POSIDColumn.MaxLength)
                Else
                    'Force a maxvalue
                    r1.POSID = Left(MyDbhObjectTag.GenerateNextTag, 65)
                End If
            Else
                'Otherwise default it to ""
                r1.POSID = ""
            End If

            'Force STATUS to 0 (from BdbProvider)
            r1.ISACTIVE = 1
            ' ISACTIVE above is set to 1, so a new position starts out active.
            r1.STATUS = 0

            ' The row joins the dataset now; the database insert only happens in StoreChanges.
            dalPosition.DsPosition1.POSITION.AddPOSITIONRow(r1)
        ElseIf currentState = States.READ Or currentState = States.EDIT Then
            With dalPosition.daPosition
                ' Read and edit need PosObj to be set; only the row with its POSCODE is filled.
                .SelectCommand.Parameters("POSCODE").Value = PosObj.PosCode
                .Fill(dalPosition.DsPosition1, "POSITION")
            End With
        Else
            ' Any other form state is rejected.
            Throw New System.NotSupportedException
        End If
    End Sub

    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
        Dim sPosID As String
        Dim existingId As Boolean

        sPosID = dataFromUI("POSITION")("POSID").ToString
        ' A blank ID is rejected before any database lookup is made.
        If sPosID = "" Then Throw New BxInvalidDataException("POSITION", "POSID", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))

        If currentState = States.ADD_NEW Then
            Me.Session.TestItemCountLimits(TargetTypes.Position)
        End If

        ' With no loaded position, the ID must be absent from the whole table. When one is loaded,
        ' its own POSCODE is excluded, so keeping the same ID on an edit passes.
        If _bxBaseObj Is Nothing Then
            existingId = DbhGeneral.IfInSelectedTable(sPosID, "POSCODE", "POSITION", "POSID", Me.Session)
        Else 'if position (=edit)
            existingId = DbhGeneral.IfInSelectedTable(sPosID, CType(_bxBaseObj, Pos).PosCode, "POSCODE", "POSITION", "POSID", "=", "POSCODE", "<>", Me.Session)
        End If
        If existingId Then Throw New BxInvalidDataException("POSITION", "POSID", _session.UIText.GetMessageText("Wrong_ID", "The ID you typed does already exist. Enter a new ID."))
    End Sub

    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
        Dim iTempCode As Integer
        Dim bForceRefresh As Boolean = False

        ' Only a non-blank PLANTCODE is examined, and a non-numeric value makes CInt throw here.
        If Not dataFromUI("POSITION")("PLANTCODE") Is Nothing AndAlso Trim(dataFromUI("POSITION")("PLANTCODE").ToString).Length > 0 Then
            If CInt(dataFromUI("POSITION")("PLANTCODE").ToString) = 0 Then
                'se il plantcode è 0 deve essere messo a null sul db.
                dataFromUI("POSITION")("PLANTCODE") = Nothing
            End If
        End If

        ' Copies the form's POSITION values into the dataset row before the adapter writes them.
        dataFromUI("POSITION").UpdateToDataset(dalPosition.DsPosition1)

        Try
            Try
                dalPosition.daPosition.Update(dalPosition.DsPosition1)
                ' After an insert, the dataset is emptied and refilled using the code of the last
                ' added record, so row 0 holds the stored row with its database-assigned POSCODE.
                ' The session force-refresh flag stays on until the Finally below.
                If currentState = States.ADD_NEW Then
                    _session.SetForceRefresh(True)
                    bForceRefresh = True
                    iTempCode = Helpers.GetCodeForLastAddedRecord("POSITION", "POSCODE", _session.DbConnection, _session.DbTransaction)
                    dalPosition.DsPosition1.Clear()

                    dalPosition.daPosition.SelectCommand.Parameters("POSCODE").Value = iTempCode
                    dalPosition.daPosition.Fill(dalPosition.DsPosition1, "POSITION")
                End If
            Catch ex As Exception
                Throw ex
            End Try

            ' Both add and edit rebuild the position object from row 0, so PosObj reflects what
            ' was actually stored.
            _bxBaseObj = New Pos(dalPosition.DsPosition1.POSITION(0).POSID, dalPosition.DsPosition1.POSITION(0).POSCODE)

            If currentState = States.ADD_NEW Then
                If Wizarded Then CType(_bxBaseObj, Pos).SetVisibleType(ImageIndex)
                ' Every open position tree switches to listing new positions and gains this one.
                For Each objPos As PosQueryResultTreeView In _session.GetObjList(GetType(PosQueryResultTreeView))
                    objPos.OnNewPosAdded(PosObj)
                Next

                'Audit Trail
                If Me.Session.AppSettings.AuditTrail.Enabled Then
                    ' The audit entry records the creation under the object's friendly name and
                    ' key value.
                    _session.DbhAuditTrail.ProcessAuditTrailLog( _
                        Me.Session.DbhAuditTrail.GetFriendlyObjectName(PosObj), _
                        GetObjectKeyFieldValue, _
                        Me.Session.User.DbCode, _
                        "", _
                        Me.Session.UIText.GetuniversalText("CREATED", "Created"), _
                        "POSITION", _
                        "", _
                        "", _
                        "", _
                        "", _
                        False, _
                        0, _
                        False)
                End If
            Else
                ' Runs only when the active flag was reported as changed; procedure activation
                ' then follows the stored ISACTIVE, where non-zero means active.
                If _bActiveChanged Then Me.Session.DbhCalProcedure.UpdateProcedureActivation(True, (dalPosition.DsPosition1.POSITION(0).ISACTIVE <> 0), PosObj.PosCode)

                ' Each open position tree refreshes its copy if it lists this position, and then
                ' all of them are signalled to update.
                For Each objPos As PosQueryResultTreeView In _session.GetObjList(GetType(PosQueryResultTreeView))
                    objPos.NewPosEdited(PosObj, PosObj.ToString)
                Next
                _session.SignalUpdateTo(GetType(PosQueryResultTreeView))
            End If

            ' Skipped for wizard-driven saves.
            If Not Wizarded Then
                _session.SignalUpdateTo(GetType(DevQueryResultTreeView))
                _session.SignalUpdateTo(GetType(PlantTreeView))
                _session.SignalUpdateTo(GetType(SetContentsTreeView))
                _session.SignalUpdateTo(GetType(WorkOrderTreeView))
            End If
        Finally
            ' Clears the flag only if this call set it, and does so even when the update failed.
            If bForceRefresh Then _session.SetForceRefresh(False)
        End Try
    End Sub

    ''' <summary>
    ''' This key value also identifies the position in the audit entries written here.
    ''' </summary>
    Public Overrides Function GetObjectKeyFieldValue() As String
        Return Me.Session.DbhPosition.ObjectKeyFieldValue(PosObj, _session)
    End Function

    Public Function GetPlantItem() As RenleRo.PlantItem
        Return Me.Session.DbhPosition.GetPlantByPosition(PosObj.PosCode)
    End Function

    ''' <summary>
    ''' Resolves a friendly path using the configured separator. A code of 0, or a plant the user
    ''' may not access, gives Nothing; otherwise the result is a PlantItem carrying only the code.
    ''' </summary>
    Public Function GetPlantItem(ByVal sFriendlyPath As String) As RenleRo.PlantItem
        Dim plantCode As Integer

        plantCode = Me.Session.InstrumentServices.GetPlantCodeForFriendlyPath(sFriendlyPath, Me.Session.AppSettings.GeneralSettings.PlantSeparator)
        If plantCode = 0 Then Return Nothing
        If Me.Session.DbhPlant.IsPermittedPlant(Me.Session.User, plantCode) Then
            Return New PlantItem("", "", plantCode)
        End If

        Return Nothing
    End Function

    Public ReadOnly Property ProcessMediumList() As GeneralListBuilder
        Get
            Return _ProcessMediumList
        End Get
    End Property

    Public ReadOnly Property ProcessConnectionList() As GeneralListBuilder
        Get
            Return _ProcessConnectionList
        End Get
    End Property

    Public ReadOnly Property ModelManufList() As BrideLia.DataAware.ModelManufList
        Get
            Return _ModelManufList
        End Get
    End Property

    Public Property DeleteDevice() As Boolean
        Get
            Return _DeleteDevice
        End Get
        Set(ByVal Value As Boolean)
            _DeleteDevice = Value
        End Set
    End Property

    ''' <summary>
    ''' The DeleteDevice flag is passed to the session's delete together with the position.
    ''' </summary>
    Public Sub Delete() Implements IDeletable.Delete
        Me.Session.DeleteObject(PosObj, _DeleteDevice)
    End Sub

    Public ReadOnly Property PersonList() As GroupUserList
        Get
            Return _PersonList
        End Get
    End Property

    Public ReadOnly Property PersonGroupList() As UserGroupList
        Get
            Return _PersonGroupList
        End Get
    End Property

    Public Property Group() As ValleRo.RenleRo.UserGroup
        Get
            Return _Group
        End Get
        Set(ByVal Value As ValleRo.RenleRo.UserGroup)
            ' Nothing shows every user; a group restricts the person list to that group's members.
            _Group = Value
            If _Group Is Nothing Then
                _PersonList.AllUsers = True
            Else
                _PersonList.AllUsers = False
                _PersonList.InGroup = True
                _PersonList.Group = _Group
            End If
        End Set
    End Property

    Public Function PositionAccessibility() As String
        ' Temporary hack.
        ' Due to the use of a ParentDataSet, the DataForm framework tries to save the changes to the DataBase using
        ' an SQL instruction when the user changes tabs. In advanced options module PositionAccessibility() tries to save
        ' the changes to the DataBase when in PosViewData this operation is not permitted becouse no BxbObj is returned by CurrentBxbObj
        ' By doing this the problem gets solved but the problem is not really solved.
        If _bxBaseObj Is Nothing Then
            Return ""
        End If
        Return Me.Session.DbhPosition.GetPositionAccessibility(CType(_bxBaseObj, ValleRo.RenleRo.Pos).PosCode, _
            Me.Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
    End Function

    Public Sub SavePositionAccessibility( _
            ByVal al As ArrayList, _
            ByVal bAccessibilityAuditTrail As Boolean, _
            ByVal sFriendFieldName As String, _
            ByVal sBefore As String, _
            ByVal sAfter As String)

        Dim i As Integer

        ' The position's own accessibility is saved first, using the site-group setting and the
        ' current user.
        Me.Session.DbhPosition.SavePositionAccessibility(al, _
            _session.AppSettings.UserSecurity.SiteGroupEnabled, _
            PosObj.PosCode, _
            Me.Session.User)

        ' The audit entry needs both the caller's flag and the audit-trail setting.
        If bAccessibilityAuditTrail AndAlso Me.Session.AppSettings.AuditTrail.Enabled Then
            _session.DbhAuditTrail.ProcessAuditTrailLog( _
                Me.Session.DbhAuditTrail.GetFriendlyObjectName(PosObj), _
                GetObjectKeyFieldValue, _
                Me.Session.User.DbCode, _
                "", _
                MyBase.Session.UIText.GetuniversalText("MODIFIED", "Modified"), _
                "", _
                "", _
                sFriendFieldName, _
                sBefore, _
                sAfter, _
                False, _
                0, _
                False)
        End If

        ' The same accessibility is then copied to the devices on this position. Device codes of 0
        ' are skipped, and a device is updated only when this is its only position; for example, a
        ' device on two positions keeps its own setting.
        Dim positionArrayList As ArrayList = Me.Session.DbhPosition.GetDeviceCodesForPosition(PosObj.PosCode)

        For Each i In positionArrayList
            If i <> 0 Then
                Dim devArrayList As ArrayList = Me.Session.DbhDevice.GetPositionCodesForDevice(i)
                'devArrayList.Count = 1 means that the position that is being saved is the only one
                'that contains the device that is being managed in the loop
                If devArrayList.Count = 1 Then
                    Me.Session.DbhDevice.SaveDeviceAccessibility(al, _
                        _session.AppSettings.UserSecurity.SiteGroupEnabled, i, Me.Session.User)

                    If bAccessibilityAuditTrail AndAlso Me.Session.AppSettings.AuditTrail.Enabled Then
                        ' The device audit entry is built from a Dev that holds only the device
                        ' code.
                        Dim oDev = New Dev("", i)
                        _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(oDev), _
                            Me.Session.DbhDevice.ObjectKeyFieldValue(oDev, _session), _
                            Me.Session.User.DbCode, _
                            "", _
                            MyBase.Session.UIText.GetuniversalText("MODIFIED", "Modified"), _
                            "", _
                            "", _
                            sFriendFieldName, _
                            sBefore, _
                            sAfter, _
                            False, _
                            0, _
                            False)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Needs PosObj loaded, since it reads the position code.
    ''' </summary>
    Public Function GetDeviceCodesToSign() As ArrayList
        Return _session.GetDeviceCodesToSign(Me.PosObj.PosCode)
    End Function

    Public Function GetDeviceID(ByVal devcode As Integer) As String
        Return Me.Session.DbhDevice.GetDevID(devcode)
    End Function

    'Se plantcode > 0
    Public Function InheritPlantAccessibility(ByVal plantCode As Integer) As String
        ' Only zero short-circuits to an empty string; any other code, negative ones included,
        ' goes to the plant lookup.
        If plantCode = 0 Then Return ""

        Return Me.Session.DbhPlant.GetPlantAccessibility(plantCode, _
            Me.Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
    End Function

    ''' <summary>
    ''' Undoes the tree side of an add: each open position tree drops the position from its
    ''' new-position list. Nothing is ignored.
    ''' </summary>
    Public Sub RollBackAdd(ByVal posObj As ValleRo.RenleRo.Pos)
        If Not posObj Is Nothing Then
            For Each objPos As PosQueryResultTreeView In _session.GetObjList(GetType(PosQueryResultTreeView))
                objPos.OnNewPosDeleted(posObj)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only stores the flag; it takes effect in the next edit save.
    ''' </summary>
    Public Sub UpdateProcedureActivation(ByVal bActiveChanged As Boolean)
        _bActiveChanged = bActiveChanged
    End Sub

    ''' <summary>
    ''' Hands the rename of pending work orders from the old ID to the new ID to the position data
    ''' helper.
    ''' </summary>
    Public Sub RenamePositionPendingWorkOrder(ByVal fromPosID As String, ByVal toPosID As String)
        Me.Session.DbhPosition.RenamePositionPendingWorkOrder(fromPosID, toPosID)
    End Sub

End Class
End Namespace
