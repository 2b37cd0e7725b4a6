' Binds one device record to an editing form. It loads or creates a DEVICE row in the dalDevice
' dataset, checks session rights and ID rules, and writes the row back. After a save it refreshes
' related tree views and the audit trail. The overrides share state: ExecuteQuery fills the
' dataset that StoreChanges saves, and StoreChanges rebuilds DevObj from the stored row. The
' session given through Session is pushed into the model, person and group lists. The
' accessibility methods read and save device access, and copy it to positions where this device is
' the only one.
Namespace DataAware
Public NotInheritable Class DevViewData
    Inherits DataFormBase
    Implements ValleRo.IDeletable

    ''' <summary>
    ''' Copied into the AUTOCREATED column by StoreChanges when a new device is saved: True stores
    ''' 1, False stores 0.
    ''' </summary>
    Private _AutoCreated As Boolean = False
    Private _ModelList As ModelManufList
    ''' <summary>
    ''' When True, StoreChanges sends no tree-view refresh signals, and the setter also makes the
    ''' model list show descriptions.
    ''' </summary>
    Private _Wizarded As Boolean = False
    Private _PersonList As GroupUserList
    Private _PersonGroupList As UserGroupList
    ''' <summary>
    ''' Narrows PersonList to one group through the Group setter; Nothing means all users.
    ''' </summary>
    Private _Group As ValleRo.RenleRo.UserGroup
    ''' <summary>
    ''' Set only by UpdateProcedureActivation and read by StoreChanges to push the stored ISACTIVE
    ''' value to calibration procedures.
    ''' </summary>
    Private _bActiveChanged As Boolean

    Public Sub New()
        MyClass.New(Nothing)
    End Sub

    Public Sub New(ByVal session As DataAwareSession)
        ' The base is built with no session. Session is assigned last, after the three lists
        ' exist, because the Session setter writes into every list and would fail on a list that
        ' is still Nothing.
        MyBase.New(Nothing)
        _dal = New FensaVik.dalDevice
        _ModelList = New ModelManufList
        _PersonList = New GroupUserList
        ' Initial list filters: every user, and every group limited to site groups, until Group
        ' narrows the person list.
        _PersonList.AllUsers = True
        _PersonGroupList = New UserGroupList
        _PersonGroupList.AllGroups = True
        _PersonGroupList.OnlySiteGroups = True
        Me.Session = session
    End Sub


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Releases the data layer and the three lists this instance created.
            dalDevice.Dispose()
            _ModelList.Dispose()
            _PersonList.Dispose()
            _PersonGroupList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Casts the base _dal field, so a value of another type stored in _dal would make the getter
    ''' throw InvalidCastException.
    ''' </summary>
    Friend Property dalDevice() As FensaVik.dalDevice
        Get
            Return DirectCast(_dal, FensaVik.dalDevice)
        End Get
        Set(ByVal value As FensaVik.dalDevice)
            _dal = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return _session
        End Get
        Set(ByVal Value As DataAwareSession)
            ' The base setter stores the value, and the lists below then copy it from _session, so
            ' they always share the form's session, including Nothing.
            MyBase.Session = Value
            _ModelList.Session = Me._session
            _PersonList.Session = Me._session
            _PersonGroupList.Session = Me._session
            If Not _session Is Nothing Then
                ' Lets users add a new model from the list only when they hold DEVICE_MODEL_EDIT;
                ' this is skipped while the session is Nothing.
                _ModelList.AddNewAllowed = _session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT)
            End If
        End Set
    End Property


    Protected Overrides Function GetDataSet() As System.Data.DataSet
        Return dalDevice.DsDevice1
    End Function

    Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
        ' Rejects any object that is not a Dev. A Dev passes only if the user holds at least one
        ' of the device rights tested on the next line, otherwise access is denied.
        If Not (TypeOf renleRo Is ValleRo.RenleRo.Dev) Then Throw New NotSupportedException(Me.GetType.ToString & " can't handle objects of type" & renleRo.GetType.ToString)
        If Not _session.ActionAllowed(ActionCodes.DEVICE_ADD) And Not _session.ActionAllowed(ActionCodes.DEVICE_VIEW) _
         And Not _session.ActionAllowed(ActionCodes.DEVICE_VIEW) And Not _session.ActionAllowed(ActionCodes.DEVICE_EDIT) _
         And Not _session.ActionAllowed(ActionCodes.DEVICE_APPROVE) Then Throw New BxAccessDeniedException(_session.UIText)

    End Sub

    Public Property DevObj() As ValleRo.RenleRo.Dev
        Get
            Return CType(_bxBaseObj, ValleRo.RenleRo.Dev)
        End Get
        Set(ByVal value As ValleRo.RenleRo.Dev)
            _bxBaseObj = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property AutoCreated() As Boolean
        Get
            Return _AutoCreated
        End Get
        Set(ByVal value As Boolean)
            _AutoCreated = value
        End Set
    End Property

    Public Overrides Function EditAllowed() As Boolean
        ' The edit right and object test are combined with And, so the check-out lookup after
        ' AndAlso runs only when a device is loaded and never dereferences a missing DevObj.
        Return _session.ActionAllowed(ActionCodes.DEVICE_EDIT) And Not Me.DevObj Is Nothing AndAlso FensaVik.DbhGeneral.IsNotCheckedOutForOtherUser("DEVICE", Me.DevObj.DevCode, Me.Session.User.UserID, Me._session)
    End Function

    Public Overrides Function AddAllowed() As Boolean
        Try
            ' Any exception from the limit test, such as a device count limit being reached, is
            ' turned into False, so adding is simply not offered.
            Session.TestItemCountLimits(TargetTypes.Device)
            Return _session.ActionAllowed(ActionCodes.DEVICE_ADD)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function DeleteAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.DEVICE_DELETE) AndAlso Me.DevObj IsNot Nothing AndAlso FensaVik.DbhGeneral.IsNotCheckedOutForOtherUser("DEVICE", Me.DevObj.DevCode, Me.Session.User.UserID, Me._session)
    End Function

    Public Function IsAccessibilityViewAllowed() As Boolean
        ' Viewing accessibility needs both the right and a session that is not running the light
        ' version option.
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_VIEW) AndAlso Not _session.GetSAMModuleOptions.OptionLightVersion
    End Function

    Public Function IsAccessibilityEditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_EDIT)
    End Function

    Protected Overrides Sub ExecuteQuery(ByVal currentState As States)
        If currentState = States.ADD_NEW Then
            ' ADD_NEW builds a fresh row with defaults; READ and EDIT instead load the stored row
            ' for the current DevObj.
            Dim row As FensaVik.dsDevice.DEVICERow = dalDevice.DsDevice1.DEVICE.NewDEVICERow
            If Me.Session.AppSettings.IDGeneration.GenDevID Then
                Dim dbhTag As FensaVik.DbhObjectTag = New FensaVik.DbhObjectTag(ValleRo.ObjectTag.Types.DeviceTag, Me.Session.GetConnectionString)
                ' Generated IDs are cut to the column width, e.g. a 12-character tag with
                ' MaxLength 10 keeps its first 10 characters. A MaxLength of zero or less (ADO.NET
                ' uses -1 for no limit) falls back to 65.
                If dalDevice.DsDevice1.DEVICE.DEVIDColumn.MaxLength > 0 Then
                    row.DEVID = Left(dbhTag.GenerateNextTag, dalDevice.DsDevice1.DEVICE.DEVIDColumn.MaxLength)
                Else
                    row.DEVID = Left(dbhTag.GenerateNextTag, 65)
                End If
            Else
                ' With ID generation off the ID starts blank, and ValidateChanges refuses to save
                ' until the user enters one.
                row.DEVID = ""
            End If
            ' New devices start active with status 0; AUTOCREATED is written again from
            ' AutoCreated at save time.
            row.ISACTIVE = 1
            row.STATUS = 0
            row.AUTOCREATED = 0
            dalDevice.DsDevice1.DEVICE.AddDEVICERow(row)
        ElseIf currentState = States.READ Or currentState = States.EDIT Then
            With dalDevice.daDevice
                ' Needs DevObj to be set; the adapter fills the DEVICE table with the row for that
                ' DevCode.
                .SelectCommand.Parameters("DEVCODE").Value = DevObj.DevCode
                .Fill(dalDevice.DsDevice1, "DEVICE")
            End With
        Else
            ' Only ADD_NEW, READ and EDIT are handled; any other state throws.
            Throw New NotSupportedException
        End If
    End Sub

    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
        Dim sDevId As String = dataFromUI.Item("DEVICE")("DEVID").ToString
        ' A blank ID is rejected before any database check.
        If sDevId = "" Then Throw New ValleRo.BxInvalidDataException("DEVICE", "DEVID", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
        If currentState = States.ADD_NEW Then
            ' The count limit is tested again at save time, so a limit reached after the form
            ' opened still stops the add.
            Session.TestItemCountLimits(TargetTypes.Device)
        End If
        Dim bIDAlreadyExists As Boolean
        ' With no current object, any row holding this ID counts as a clash. For a stored device,
        ' rows with its own DEVCODE are excluded, so keeping the ID unchanged, e.g. "D-7" on
        ' DEVCODE 12, does not match itself.
        If _bxBaseObj Is Nothing Then
            bIDAlreadyExists = FensaVik.DbhGeneral.IfInSelectedTable(sDevId, "DEVCODE", "DEVICE", "DEVID", Me.Session)
        Else
            bIDAlreadyExists = FensaVik.DbhGeneral.IfInSelectedTable(sDevId, DirectCast(_bxBaseObj, ValleRo.RenleRo.Dev).DevCode, "DEVCODE", "DEVICE", "DEVID", "=", "DEVCODE", "<>", Me.Session)
        End If
        If bIDAlreadyExists Then Throw New ValleRo.BxInvalidDataException("DEVICE", "DEVID", _session.UIText.GetMessageText("Wrong_ID", "The ID you typed does already exist. Enter a new ID."))
    End Sub

    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
        ' UI values are copied into the dataset first, so the AUTOCREATED value written below
        ' overrides whatever the UI supplied.
        dataFromUI.Item("DEVICE").UpdateToDataset(dalDevice.DsDevice1)
        Try
            If currentState = States.ADD_NEW Then
                ' Force refresh stays on only while the new device is stored; the Finally turns it
                ' off again even when the save throws.
                _session.SetForceRefresh(True)
                If (AutoCreated) Then
                    ' Relies on the new row being the first row of the DEVICE table, as
                    ' ExecuteQuery added it for ADD_NEW.
                    CType(dalDevice.DsDevice1.DEVICE, System.Data.DataTable).Rows(0).Item("AUTOCREATED") = 1
                Else
                    CType(dalDevice.DsDevice1.DEVICE, System.Data.DataTable).Rows(0).Item("AUTOCREATED") = 0
                End If
            End If
            Try
                dalDevice.daDevice.Update(dalDevice.DsDevice1)
                If currentState = States.ADD_NEW Then
                    ' The new DEVCODE is read on the same connection and transaction. The dataset
                    ' is then cleared and refilled, so row 0 carries the stored code and values.
                    Dim lastDevCode As Integer = Helpers.GetCodeForLastAddedRecord("DEVICE", "DEVCODE", _session.DbConnection, _session.DbTransaction)
                    dalDevice.DsDevice1.Clear()
                    dalDevice.daDevice.SelectCommand.Parameters("DEVCODE").Value = lastDevCode
                    dalDevice.daDevice.Fill(dalDevice.DsDevice1, "DEVICE")
                End If
            Catch ex As Exception
                Throw ex
            End Try
            ' DevObj is rebuilt from row 0 so the activation update, the audit key and later edits
            ' use the stored ID and code.
            _bxBaseObj = New ValleRo.RenleRo.Dev(dalDevice.DsDevice1.DEVICE(0).DEVID, dalDevice.DsDevice1.DEVICE(0).DEVCODE)
            If _bActiveChanged Then
                ' Runs only after UpdateProcedureActivation(True), passing the row's ISACTIVE
                ' value for this device code.
                Me.Session.DbhCalProcedure.UpdateProcedureActivation(Nothing, dalDevice.DsDevice1.DEVICE(0).ISACTIVE, DevObj.DevCode)
            End If
            If Not Me.Wizarded Then
                ' Asks each listed tree view to refresh so the new or changed device shows up;
                ' skipped in wizard mode.
                _session.SignalUpdateTo(GetType(PosQueryResultTreeView))
                _session.SignalUpdateTo(GetType(DevQueryResultTreeView))
                _session.SignalUpdateTo(GetType(PlantTreeView))
                _session.SignalUpdateTo(GetType(SetContentsTreeView))
                _session.SignalUpdateTo(GetType(WorkOrderTreeView))
            End If
        Finally
            If currentState = States.ADD_NEW Then _session.SetForceRefresh(False)
        End Try

        If currentState = States.ADD_NEW Then
            ' Placed after the Try block, so the creation entry is written only when storing
            ' succeeded.
            If Me.Session.AppSettings.AuditTrail.Enabled Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.DevObj), Me.GetObjectKeyFieldValue, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
            End If
        Else
            'not adding new
        End If




    End Sub

    Public ReadOnly Property ModelList() As ModelManufList
        Get
            Return _ModelList
        End Get
    End Property

    Public Property Wizarded() As Boolean
        Get
            Return _Wizarded
        End Get
        Set(ByVal value As Boolean)
            _Wizarded = value
            ' Wizard mode also switches the model list to show descriptions.
            _ModelList.DisplayDescription = _Wizarded
        End Set
    End Property

    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        ' Deletion goes through the session with the currently loaded device.
        Me.Session.DeleteObject(Me.DevObj)
    End Sub

    Public Overrides Function GetObjectKeyFieldValue() As String
        Return Me.Session.DbhDevice.ObjectKeyFieldValue(Me.DevObj, Me.Session)
    End Function

#Region "Accessibility methods"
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
        Set(ByVal value As ValleRo.RenleRo.UserGroup)
            _Group = value
            ' Nothing widens the person list to all users; a group limits it to members of that
            ' group.
            If _Group Is Nothing Then
                _PersonList.AllUsers = True
            Else
                _PersonList.AllUsers = False
                _PersonList.InGroup = True
                _PersonList.Group = _Group
            End If
        End Set
    End Property

    Public Function DeviceAccessibility() As String
        ' With no device loaded there is nothing to look up, so an empty result is returned.
        If _bxBaseObj Is Nothing Then Return ""
        Dim devObj As ValleRo.RenleRo.Dev = CType(_bxBaseObj, ValleRo.RenleRo.Dev)
        Return Me.Session.DbhDevice.GetDeviceAccessibility(devObj.DevCode, Me.Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
    End Function

    Public Function InheritPositionAccessibility(ByVal posCode As Integer) As String
        If posCode = 0 Then Return "" ' That should not happen. Just as a protection
        Return Me.Session.DbhPosition.GetPositionAccessibility(posCode, Me.Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
    End Function

    Public Overloads Sub SaveDeviceAccessibility(ByVal al As System.Collections.ArrayList, ByVal bAccessibilityAuditTrail As Boolean, ByVal sFriendFieldName As String, ByVal sBefore As String, ByVal sAfter As String)
        ' Saves the device's accessibility first, then audits it, then copies the same list to
        ' positions.
        Me.Session.DbhDevice.SaveDeviceAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, DevObj.DevCode, Me.Session.User)
        If bAccessibilityAuditTrail Then
            If Me.Session.AppSettings.AuditTrail.Enabled Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.DevObj), Me.GetObjectKeyFieldValue, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", sFriendFieldName, sBefore, sAfter, False, 0, False)
            End If
        End If

        Dim PositionList As ArrayList = Me.Session.DbhDevice.GetPositionCodesForDevice(DevObj.DevCode)
        Dim poscode As Integer
        ' Position code 0 is skipped, and accessibility is copied only to positions that hold
        ' exactly this one device. GetPositionCodesToSign applies the same rule, so the two must
        ' stay in step.
        For Each poscode In PositionList
            If poscode <> 0 Then
                Dim devicesForTheSelectedpos As ArrayList = Me.Session.DbhPosition.GetDeviceCodesForPosition(poscode)
                If devicesForTheSelectedpos.Count = 1 Then
                    Me.Session.DbhPosition.SavePositionAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, poscode, Me.Session.User)
                    If bAccessibilityAuditTrail Then
                        If Me.Session.AppSettings.AuditTrail.Enabled Then
                            Dim posObj As ValleRo.RenleRo.Pos = New ValleRo.RenleRo.Pos("", poscode) 'only to get the poskey
                            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(posObj), Me.Session.DbhPosition.ObjectKeyFieldValue(posObj, _session), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", sFriendFieldName, sBefore, sAfter, False, 0, False)
                        End If
                    End If
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Returns the positions that SaveDeviceAccessibility would also update: non-zero codes whose
    ''' position holds only one device. The caller can use this list before saving.
    ''' </summary>
    Public Function GetPositionCodesToSign() As ArrayList
        Dim poslist As ArrayList = Me.Session.DbhDevice.GetPositionCodesForDevice(DevObj.DevCode)
        Dim res As New ArrayList()
        Dim poscode As Integer
        For Each poscode In poslist
            If poscode <> 0 Then
                'Check that this device is the only device on the positions that might inherit accessibility
                Dim devicesForTheSelectedpos As ArrayList = Me.Session.DbhPosition.GetDeviceCodesForPosition(poscode)
                If devicesForTheSelectedpos.Count = 1 Then
                    'There is only a single device on this pos => add this pos to the list of pos to apply dev accessibility
                    res.Add(poscode)
                End If
            End If
        Next
        Return res
    End Function

    Public Function GetPositionID(ByVal poscode As Integer) As String
        Return Me.Session.DbhPosition.GetPosID(poscode)
    End Function


#End Region

    Public Sub UpdateProcedureActivation(ByVal bActiveChanged As Boolean)
        ' Only records the flag; StoreChanges acts on it during the next save.
        _bActiveChanged = bActiveChanged
    End Sub

    Public Function IsInstalledDevice(ByVal devObj As ValleRo.RenleRo.Dev) As Boolean
        Return _session.DbhDevice.IsInstalledDevice(devObj)
    End Function

    Public Sub RenameDevicePendingWorkOrder(ByVal fromDevID As String, ByVal toDevID As String)
        Me.Session.DbhDevice.RenameDevicePendingWorkOrder(fromDevID, toDevID)
    End Sub
End Class

End Namespace
