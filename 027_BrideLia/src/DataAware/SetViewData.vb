' Edits one set description, meaning its name plus a position/device flag, on a data form.
' `ExecuteQuery` either prepares a blank row for a new set or loads the existing row by its code.
' `ValidateChanges` requires a non-blank name that is unique within the set type. `StoreChanges`
' writes the row and, for a new set, reloads it by its generated code. It then rebuilds `SetObj`
' and either audits the creation or tells the tree and list views to refresh after an edit. Edit,
' add and delete all require `SET_MAINTAIN`, and adding is also refused while the normal view is
' open.
Imports System.ComponentModel
Imports FensaVik
Imports ValleRo
Imports ValtaRa

Namespace DataAware
''' <summary>View of a Set</summary>
Public NotInheritable Class SetViewData
    Inherits DataFormBase

    ''' <summary>
    ''' Starts at 0 and must be set before adding or validating. It decides the `POSITION` flag of a
    ''' new row and the scope of the name-uniqueness check.
    ''' </summary>
    Private _setType As RenleRo.SetTypes = 0
    ''' <summary>
    ''' Read only by `AddAllowed`.
    ''' </summary>
    Private _NormalViewOpen As Boolean = False
    Public Sub New(ByVal session As DataAwareSession)
        MyBase.New(session)
        dalSet = New dalSet
    End Sub

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then dalSet.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Friend Property dalSet() As dalSet
        Get
            Return CType(_dal, dalSet)
        End Get
        Set(ByVal Value As dalSet)
            _dal = Value
        End Set
    End Property

    Protected Overrides Function GetDataSet() As DataSet
        Return dalSet.DsSet1
    End Function

    Protected Overrides Sub TypeSupported(ByVal renleRo As RenleRo.Base)
        If Not TypeOf renleRo Is RenleRo.SetObj Then
            Throw New NotSupportedException(Me.GetType.ToString & " can't handle objects of type" & renleRo.GetType.ToString)
        End If

    End Sub

    <Browsable(False)> Public Property SetObj() As RenleRo.SetObj
        Get
            ' Shares the base field `_bxBaseObj`. `StoreChanges` replaces that field with a
            ' freshly built `SetObj` after each save.
            Return CType(_bxBaseObj, RenleRo.SetObj)
        End Get
        Set(ByVal Value As RenleRo.SetObj)
            _bxBaseObj = Value
        End Set
    End Property

    Public Property SetType() As RenleRo.SetTypes
        Get
            Return _setType
        End Get
        Set(ByVal value As RenleRo.SetTypes)
            _setType = value
        End Set
    End Property

    Public Property NormalViewOpen() As Boolean
        Get
            Return _NormalViewOpen
        End Get
        Set(ByVal value As Boolean)
            _NormalViewOpen = value
        End Set
    End Property

    Public Overrides Function EditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.SET_MAINTAIN)
    End Function

    Public Overrides Function AddAllowed() As Boolean
        ' Adding depends on whether the normal view is open and on the maintain right
        ' that edit and delete require.
        Return _NormalViewOpen = False AndAlso _session.ActionAllowed(ActionCodes.SET_MAINTAIN)
    End Function

    Public Overrides Function DeleteAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.SET_MAINTAIN)
    End Function


    Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)

        Dim cmd As OleDb.OleDbDataAdapter

        ' A new set gets a blank name, with `POSITION` set to 1 for `POS_SET` and 0 for any other
        ' type.
        If currentState = DataFormBase.States.ADD_NEW Then
            ' set default text
            Dim tmprow As dsSet.SETDESCRIPTIONRow
            tmprow = dalSet.DsSet1.SETDESCRIPTION.NewSETDESCRIPTIONRow
            tmprow.NAME = ""
            If _setType = ValleRo.RenleRo.SetTypes.POS_SET Then
                tmprow.POSITION = CByte(1)
            Else
                tmprow.POSITION = CByte(0)
            End If
            ' The row is added to the table so the form has a record to bind to.
            dalSet.DsSet1.SETDESCRIPTION.AddSETDESCRIPTIONRow(tmprow)

        ElseIf currentState = DataFormBase.States.READ Or currentState = DataFormBase.States.EDIT Then
            cmd = dalSet.daSet
            ' `READ` and `EDIT` need `SetObj` assigned, because its `SetCode` is the filter.
            cmd.SelectCommand.Parameters("CODE").Value = SetObj.SetCode
            cmd.Fill(dalSet.DsSet1, "SETDESCRIPTION")
            cmd = Nothing

        Else
            ' Every other state is rejected.
            Throw New NotSupportedException
        End If

    End Sub


    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, _
        ByVal currentState As DataFormBase.States)

        ' make sure that set name has a value
        If Len(Trim(dataFromUI("SETDESCRIPTION")("NAME").ToString)) = 0 Then
            ' `Trim` makes a whitespace-only name such as "   " count as empty.
            Throw New BxInvalidDataException("SETDESCRIPTION", "NAME", _
                 _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
        End If

        ' `AndAlso` binds tighter than `Or`, so exactly one side makes the database call. An
        ' existing set passes its own code so its current name is not counted as a duplicate,
        ' while a new set passes 0.
        If Not _bxBaseObj Is Nothing AndAlso _session.DbhSet.IsExistingSetName(dataFromUI("SETDESCRIPTION")("NAME").ToString, _setType, CType(_bxBaseObj, RenleRo.SetObj).SetCode) Or _
           _bxBaseObj Is Nothing AndAlso _session.DbhSet.IsExistingSetName(dataFromUI("SETDESCRIPTION")("NAME").ToString, _setType, 0) Then
            Throw New BxInvalidDataException("SETDESCRIPTION", "NAME", _
                 _session.UIText.GetMessageText("err_setname_exists", "Set name already exists."))
        End If
    End Sub

    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, _
        ByVal currentState As DataFormBase.States)

        ' UI values go into the dataset first, so `Update` sends them.
        dataFromUI("SETDESCRIPTION").UpdateToDataset(dalSet.DsSet1)

        Try
            dalSet.daSet.Update(dalSet.DsSet1)

            If currentState = DataFormBase.States.ADD_NEW Then
                Dim iCode As Integer ' hold the code of the last added entry for new set ID
                ' For a new row the code is read back through the session's connection and
                ' transaction. The dataset is then cleared and refilled so that row 0 is the saved
                ' record with its database `CODE`.
                iCode = ValleRo.Helpers.GetCodeForLastAddedRecord("SETDESCRIPTION", "CODE", _session.DbConnection, _session.DbTransaction)
                dalSet.DsSet1.Clear()
                dalSet.daSet.SelectCommand.Parameters("CODE").Value = iCode
                dalSet.daSet.Fill(dalSet.DsSet1, "SETDESCRIPTION")
            End If
        Catch ex As Exception
            Throw ex
        End Try

        ' Builds the new `SetObj` from row 0 of the table, which holds the loaded row after an
        ' edit or the refilled row after an add.
        _bxBaseObj = New RenleRo.SetObj(dalSet.DsSet1.SETDESCRIPTION(0).NAME, dalSet.DsSet1.SETDESCRIPTION(0).CODE, _setType)

        If currentState = DataFormBase.States.ADD_NEW Then
            ' Save Audit Trail
            If Me.Session.AppSettings.AuditTrail.Enabled = True Then
                Dim posordevstring As String
                ' The audit label says "Position" or "Device" according to the set type.
                If Me._setType = Vallero.RenleRo.SetTypes.POS_SET Then
                    posordevstring = Session.UIText.GetuniversalText("POSITION", "Position")
                Else
                    posordevstring = Session.UIText.GetuniversalText("DEVICE", "Device")
                End If
                _session.DbhAuditTrail.ProcessAuditTrailLog(posordevstring & " " & Me.Session.DbhAuditTrail.GetFriendlyObjectName(SetObj), SetObj.ToString, CType(Me.Session.User, RenleRo.ListObj).DbCode, "", Session.UIText.GetuniversalText("CREATED", "Created"), "SETDESCRIPTION", "", "", "", "", False)
            End If

        ElseIf currentState = DataFormBase.States.EDIT Then
            ' update all with new name (tree and list)

            _session.SignalUpdateTo(GetType(SetContentsTreeView))
            ' After a rename, both the contents tree and the sets list are told to refresh so the
            ' new name appears.
            _session.SignalUpdateTo(GetType(SetsList))
        End If

    End Sub

    Public Overrides Function GetObjectKeyFieldValue() As String
        ' return formatted string for key Field
        Return Session.DbhSet.ObjectKeyFieldValue(SetObj, _session)


    End Function

End Class
End Namespace
