' Backs the form for a single plant structure node. It loads the node's PLANTSTRUCTURE row through
' a plant data-access object, validates and stores edits and new nodes, deletes the node, and sets
' who may access the node and everything beneath it. The base class drives the lifecycle through
' TypeSupported, ExecuteQuery, ValidateChanges and StoreChanges. Between these calls the PlantItem
' property carries the node, and it is rebuilt from the stored row after each save. Two user lists
' follow the session and the selected group so the form can offer people and site groups, and
' after each save the plant, position and work order trees are signalled to refresh.
Imports System.ComponentModel

Imports ValleRo
Imports ValleRo.RenleRo
Imports BrideLia.SelsaRel

Namespace DataAware
Public NotInheritable Class PlantNodeViewData : Inherits DataFormBase : Implements IDeletable
    Public Sub New()
        Me.New(Nothing)
    End Sub 'New

    ''' <summary>
    ''' Session is assigned last because its setter passes the value on to both user lists, which
    ''' must already exist at that point.
    ''' </summary>
    Public Sub New(ByVal session As DataAwareSession)

        MyBase.New(Nothing)

        ' The data-access object is kept in the base's _dal field through the dalPlant property.
        dalPlant = New FensaVik.dalPlant()

        _PersonList = New GroupUserList()
        ' The person list starts unfiltered; assigning Group later narrows it to one group's
        ' members.
        _PersonList.AllUsers = True

        _PersonGroupList = New UserGroupList()
        _PersonGroupList.AllGroups = True
        _PersonGroupList.OnlySiteGroups = True
        Me.Session = session
    End Sub


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The objects created in the constructor are released only on explicit disposal.
            dalPlant.Dispose()
            _PersonList.Dispose()
            _PersonGroupList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    <Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set
            MyBase.Session = value

            ' Keeps both lists on the same session as this form whenever the session changes.
            _PersonList.Session = MyBase.Session
            _PersonGroupList.Session = MyBase.Session

        End Set
    End Property

    Friend Property dalPlant() As FensaVik.dalPlant
        Get
            ' Casts the base's _dal field; the cast throws if _dal holds another type.
            Return CType(_dal, FensaVik.dalPlant)
        End Get
        Set
            _dal = value
        End Set
    End Property

    Protected Overrides Function GetDataSet() As DataSet
        Return dalPlant.DsPlantStructure1
    End Function

    ''' <summary>
    ''' Passed as the second argument to Session.DeleteObject when the node is deleted; it stays
    ''' False unless set.
    ''' </summary>
    Private _DeleteDevice As Boolean = False
    Public Property DeleteDevice() As Boolean
        Get
            Return _DeleteDevice
        End Get
        Set
            _DeleteDevice = value
        End Set
    End Property

    Public Sub Delete() Implements IDeletable.Delete
        Session.DeleteObject(PlantItem, _DeleteDevice)
    End Sub 'Delete

    Protected Overrides Sub TypeSupported(renleRo As Base)
        If Not (TypeOf renleRo Is PlantItem) Then
            ' Only PlantItem objects are handled, and any other type is rejected before the rights
            ' check.
            Throw New NotSupportedException(Me.[GetType]().ToString() & " can't handle objects of type" & renleRo.[GetType]().ToString())
        End If

        ' Access is denied only when the user holds none of the four plant structure rights; any
        ' one of view, edit, add or delete is enough.
        If (Not _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_VIEW)) And (Not _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_EDIT)) And (Not _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_ADD)) And (Not _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_DELETE)) Then
            Throw New BxAccessDeniedException(_session.UIText)
        End If

    End Sub 'TypeSupported

    Public Overrides Function EditAllowed() As Boolean
        ' Editing also needs a loaded node, so a form without a PlantItem reports False even for a
        ' user with the edit right.
        If _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_EDIT) AndAlso (Me.PlantItem IsNot Nothing) Then
            Return True
        End If
        Return False
    End Function 'EditAllowed


    Public Overrides Function AddAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_ADD)
    End Function 'AddAllowed

    Public Overrides Function DeleteAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.PLANT_STRUCTURE_DELETE)
    End Function 'DeleteAllowed

    Public Function IsAccessibilityViewAllowed() As Boolean
        ' Viewing accessibility is withheld in the light module version regardless of the right,
        ' while editing checks the right alone.
        Return (_session.ActionAllowed(ActionCodes.ACCESSIBILITY_VIEW) AndAlso Not _session.GetSAMModuleOptions().OptionLightVersion)
    End Function

    Public Function IsAccessibilityEditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_EDIT)
    End Function

    Public Property PlantItem() As PlantItem
        Get
            ' The node lives in the base's _bxBaseObj field, and the cast throws if that field
            ' holds another type.
            Return CType(_bxBaseObj, PlantItem)
        End Get
        Set
            _bxBaseObj = value
        End Set
    End Property

    Public Function PlantAccessibility() As String
        ' With no node loaded, the result is an empty string and no query is made.
        If _bxBaseObj Is Nothing Then
            Return ""
        Else
            Return Session.DbhPlant.GetPlantAccessibility(DirectCast(_bxBaseObj, PlantItem).DbCode, Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
        End If
    End Function


    ''' <summary>
    ''' Applies the accessibility list al to this node, then to every node beneath it, every
    ''' position under it, and devices on those positions. An audit entry is written only when the
    ''' caller asks for it and auditing is enabled; it uses the caller's field name and before and
    ''' after texts.
    ''' </summary>
    Public Sub SavePlantAccessibility(al As ArrayList, bAccessibilityAuditTrail As Boolean, sFriendFieldName As String, sBefore As String, sAfter As String)
        '+++IDs: 21692
        Session.DbhPlant.SavePlantAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, PlantItem.DbCode, Session.User)

        If bAccessibilityAuditTrail AndAlso Session.AppSettings.AuditTrail.Enabled Then
            _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(DirectCast(PlantItem, Base)), GetObjectKeyFieldValue(), CType(Session.User, ListObj).DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", sFriendFieldName, sBefore, sAfter)
        End If

        ' Underlying nodes receive the same list but no audit entry of their own.
        Dim uPlantItemArray() As PlantItem = Session.DbhPlant.GetUnderlyingNodes(Session.User, PlantItem)
        If uPlantItemArray.Length > 0 Then
            Dim uPlantItem As PlantItem
            For Each uPlantItem In uPlantItemArray
                Session.DbhPlant.SavePlantAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, uPlantItem.DbCode, Session.User)
            Next
        End If

        Dim uPositionArray() As Pos = Session.DbhPosition.GetUnderlyingPositionsInPlant(Session.User, Me.PlantItem)
        If uPositionArray.Length > 0 Then
            Dim uPosition As Pos
            For Each uPosition In uPositionArray
                Session.DbhPosition.SavePositionAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, uPosition.PosCode, Session.User)
                Dim devCodeAL As ArrayList = Session.DbhPosition.GetDeviceCodesForPosition(uPosition.PosCode)
                For Each deviceCode As Integer In devCodeAL
                    ' A device code of 0 is skipped.
                    If deviceCode <> 0 Then
                        'check number of positions = 1?
                        Dim posCodeAL As ArrayList = Session.DbhDevice.GetPositionCodesForDevice(deviceCode)
                        ' A device is updated only when it is linked to exactly one position.
                        ' Example: a device on positions 12 and 40 gets a count of 2 and is left
                        ' unchanged.
                        If (posCodeAL.Count = 1) Then
                            Session.DbhDevice.SaveDeviceAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, deviceCode, Session.User)
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the accessibility string of the node with the given code. A code of 0 returns an empty
    ''' string without a query, and ExecuteQuery likewise treats 0 as no parent.
    ''' </summary>
    Public Function InheritParentAccessibility(plantCode As Integer) As String
        If plantCode = 0 Then
            Return ""
        Else
            Return Session.DbhPlant.GetPlantAccessibility(plantCode, Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
        End If

    End Function 'InheritParentAccessibility

    ''' <summary>
    ''' Parent for a node being added. ExecuteQuery copies it into the new row only when it is not
    ''' 0, which leaves PARENT unset for a top-level node.
    ''' </summary>
    Private _ParentCode As Integer
    Public Property ParentCode() As Integer
        Get
            Return _ParentCode
        End Get
        Set
            _ParentCode = value
        End Set
    End Property

    Protected Overrides Sub ExecuteQuery(currentState As States)

        If currentState = States.ADD_NEW Then
            ' Adding creates an in-memory row only; nothing reaches the database until
            ' StoreChanges.
            Dim newRow As FensaVik.dsPlantStructure.PLANTSTRUCTURERow = dalPlant.DsPlantStructure1.PLANTSTRUCTURE.NewPLANTSTRUCTURERow()
            If ParentCode <> 0 Then
                newRow.PARENT = _ParentCode
            End If
            ' New nodes start active.
            newRow.ISACTIVE = 1
            dalPlant.DsPlantStructure1.PLANTSTRUCTURE.AddPLANTSTRUCTURERow(newRow)
        ElseIf (currentState = States.[READ]) Or (currentState = States.EDIT) Then
            With dalPlant.daPlantStructure
                ' Read and edit both load only the row whose CODE matches the current PlantItem,
                ' so PlantItem must be set before either state.
                .SelectCommand.Parameters("CODE").Value = PlantItem.DbCode
                .Fill(dalPlant.DsPlantStructure1, "PLANTSTRUCTURE")
            End With
        Else
            Throw New NotSupportedException()
        End If
    End Sub 'ExecuteQuery

    Protected Overrides Sub ValidateChanges(dataFromUI As TableDataCollection, currentState As DataFormBase.States)
        ' All three checks read the PLANTSTRUCTURE table of the UI data. Each stops at the first
        ' failure with an exception tied to the TAG field.
        Dim strPTag As String = dataFromUI("PLANTSTRUCTURE")("TAG").ToString()
        If strPTag = "" Then
            Throw New BxInvalidDataException("PLANTSTRUCTURE", "TAG", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
        End If

        If strPTag.IndexOf(_session.AppSettings.GeneralSettings.PlantSeparator) <> -1 Then
            ' The separator is passed in as %1 so that the message names the character.
            Throw New BxInvalidDataException("PLANTSTRUCTURE", "TAG", _session.UIText.GetMessageText("err_wrong_plant_name", "Invalid data. Plant separator character '%1' is not allowed in field.", _session.AppSettings.GeneralSettings.PlantSeparator.ToString()))
        End If
        ' CODE goes through CInt, so a non-numeric value throws before the lookup; a True result
        ' blocks the save.
        Dim bExist As Boolean = Session.DbhPlant.IsExistingNode(dataFromUI("PLANTSTRUCTURE")("PARENT").ToString(), CInt(dataFromUI("PLANTSTRUCTURE")("CODE").ToString()), dataFromUI("PLANTSTRUCTURE")("TAG").ToString())

        If bExist Then
            Throw New BxInvalidDataException("PLANTSTRUCTURE", "TAG", _session.UIText.GetMessageText("err_node_exists", "Plant Node with this Name already exists."))
        End If

    End Sub 'ValidateChanges

    Protected Overrides Sub StoreChanges(dataFromUI As TableDataCollection, currentState As States)


        ' UI values are merged into the dataset first so that the adapter's Update writes them.
        dataFromUI("PLANTSTRUCTURE").UpdateToDataset(dalPlant.DsPlantStructure1)
        Try
            dalPlant.daPlantStructure.Update(dalPlant.DsPlantStructure1)
            If currentState = States.ADD_NEW Then
                ' For a new node, the generated key is read back on the session's connection and
                ' transaction. The row is then reloaded by that code so the dataset holds the
                ' stored values.
                Dim lastAddedRecordCode As Integer = Helpers.GetCodeForLastAddedRecord("PLANTSTRUCTURE", "CODE", _session.DbConnection, _session.DbTransaction)
                dalPlant.DsPlantStructure1.Clear()
                dalPlant.daPlantStructure.SelectCommand.Parameters("CODE").Value = lastAddedRecordCode
                dalPlant.daPlantStructure.Fill(dalPlant.DsPlantStructure1, "PLANTSTRUCTURE")

                ' The path needs the stored code and the parent path, so it can only be computed
                ' after the insert; it is written with a second Update.
                Dim parentsPath As String = Session.DbhPlant.GetParentPathForPlant(dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).CODE)
                Dim addedItem As New PlantItem(dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).TAG, parentsPath, dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).CODE)
                Dim newPath As String = addedItem.MakePathFromParentPath(parentsPath)
                ' PlantItem is replaced with one carrying the final path, so later calls such as
                ' GetObjectKeyFieldValue see the new node.
                Me.PlantItem = New PlantItem(addedItem.Tag, newPath, addedItem.DbCode)
                dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).PATH = newPath

                dalPlant.daPlantStructure.Update(dalPlant.DsPlantStructure1)

                If Session.AppSettings.AuditTrail.Enabled Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(PlantItem), PlantItem.ToString(), CType(Session.User, ListObj).DbCode, "", Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "")
                End If

            Else
                ' For an edit, PlantItem is rebuilt from the saved row so tag and path changes
                ' show up in it.
                PlantItem = New PlantItem(dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).TAG, dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).PATH, dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).CODE)
                ' Activation is pushed separately only when UpdateActivation(True) was called
                ' before storing; the flag is not reset here.
                If _bActiveChanged Then
                    Session.DbhPlant.UpdateActivation(dalPlant.DsPlantStructure1.PLANTSTRUCTURE(0).ISACTIVE <> 0, PlantItem)
                End If

            End If
            ' Each listed type is signalled after every save, whether an add or an edit, so open
            ' trees and sources reload.
            _session.SignalUpdateTo(GetType(PlantTreeSource))
            '++IDs: 19126
            _session.SignalUpdateTo(GetType(PosQueryResultTreeView))
            _session.SignalUpdateTo(GetType(PlantTreeView))
            _session.SignalUpdateTo(GetType(WorkOrderTreeView))

        Catch ex As Exception
            Throw ex
        End Try
    End Sub 'StoreChanges

    Public Overrides Function GetObjectKeyFieldValue() As String
        Return Session.DbhPlant.ObjectKeyFieldValue(PlantItem, _session)
    End Function 'GetObjectKeyFieldValue

    ''' <summary>
    ''' No member of this class reads it.
    ''' </summary>
    Private _sParentPath As String = Nothing
    Public Property sParentPath() As String
        Get
            Return _sParentPath
        End Get
        Set
            _sParentPath = value
        End Set
    End Property

    Private _PersonList As GroupUserList
    Public ReadOnly Property PersonList() As GroupUserList
        Get
            Return _PersonList
        End Get
    End Property

    Private _PersonGroupList As UserGroupList
    Public ReadOnly Property PersonGroupList() As UserGroupList
        Get
            Return _PersonGroupList
        End Get
    End Property

    Private _Group As UserGroup
    Public Property Group() As UserGroup
        Get
            Return _Group
        End Get
        Set
            ' A group restricts PersonList to that group's members. Nothing switches it back to
            ' all users and leaves InGroup and Group as they were.
            _Group = value
            If _Group Is Nothing Then
                _PersonList.AllUsers = True
            Else
                _PersonList.AllUsers = False
                _PersonList.InGroup = True
                _PersonList.Group = _Group
            End If
        End Set
    End Property


    Private _bActiveChanged As Boolean
    ''' <summary>
    ''' StoreChanges calls the data layer's UpdateActivation only when this flag is True, so the
    ''' form must set it before storing an edit.
    ''' </summary>
    Public Sub UpdateActivation(bActiveChanged As Boolean)
        _bActiveChanged = bActiveChanged
    End Sub

End Class 'PlantNodeViewData
End Namespace
