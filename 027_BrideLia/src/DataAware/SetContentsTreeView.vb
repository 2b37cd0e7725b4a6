' Supplies the nodes of a tree that shows the contents of one set. The root is the set held in
' `SetObj`. Under it sit positions or devices, depending on the set type, then their sub-items.
' Under each function sit both its child functions and its results, with calibration history
' included when `IncludeCalHistory` is on. Changing `SetObj` or `IncludeCalHistory` calls
' `OnForceUpdate` to rebuild the tree. Adding, removing or deleting goes to the session's set
' handler first, then writes an audit entry when auditing is enabled, then notifies the views.
Imports System.ComponentModel

Namespace DataAware
Public Class SetContentsTreeView
    Inherits TreeViewBase

    Private _SetObj As ValleRo.RenleRo.SetObj
    ''' <summary>
    ''' Created with the tree, given the tree's session in the `Session` setter, and disposed in
    ''' `Dispose`.
    ''' </summary>
    Private _SetsList As SetsList = New SetsList
    Private _IncludeCalHistory As Boolean

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then _SetsList.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    <Browsable(False)> Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal Value As DataAwareSession)
            MyBase.Session = Value
            ' Passes the session on so the embedded list queries through the same session as the
            ' tree.
            _SetsList.Session = MyBase.Session
        End Set
    End Property

    Public Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base()
        ' The base call runs first; its return value is discarded and the result is built below.
        MyBase.GetNodes(parent)

        If parent Is Nothing Then
            ' Without a set the tree has no root, and `Nothing` is returned rather than an empty
            ' array.
            If _SetObj Is Nothing Then
                Return Nothing
            Else
                Dim ba(0) As ValleRo.RenleRo.Base
                ba(0) = _SetObj
                Return ba
            End If

        ElseIf TypeOf parent Is ValleRo.RenleRo.SetObj Then
            ' `POS_SET` children are positions; every other set type lists devices.
            If CType(parent, ValleRo.RenleRo.SetObj).SetType = ValleRo.RenleRo.SetTypes.POS_SET Then
                Return _session.DbhSet.GetPositionsBySet(Me.Session.User, CType(parent, ValleRo.RenleRo.SetObj))
            Else
                Return _session.DbhSet.GetDevicesBySet(Me.Session.User, CType(parent, ValleRo.RenleRo.SetObj))
            End If

        ElseIf TypeOf parent Is ValleRo.RenleRo.Pos Then
            ' Sub-items are looked up in the context of the current set, not from the position
            ' alone.
            Return _session.DbhSet.GetSubItemsForPos(_SetObj, CType(parent, ValleRo.RenleRo.Pos))

        ElseIf TypeOf parent Is ValleRo.RenleRo.Dev Then
            Return _session.DbhSet.GetSubItemsForDev(_SetObj, CType(parent, ValleRo.RenleRo.Dev))

        ElseIf TypeOf parent Is ValleRo.RenleRo.FuncBase Then
            ' return both functions and results of this function.

            Dim arrObjects As New ArrayList

            arrObjects.AddRange(_session.DbhFunction.GetSubItemsForFunc(CType(parent, ValleRo.RenleRo.FuncBase)))
            arrObjects.AddRange(_session.DbhResult.GetResultsByFunc(CType(parent, ValleRo.RenleRo.FuncBase), _IncludeCalHistory))

            ' Child functions come first, then results. `ToArray` with a type yields an `Array`
            ' that must be cast to the typed array.
            Return CType(arrObjects.ToArray(GetType(ValleRo.RenleRo.Base)), ValleRo.RenleRo.Base())
        Else
            Return Nothing
        End If


    End Function

    Public Property SetObj() As ValleRo.RenleRo.SetObj
        Get
            Return _SetObj
        End Get
        Set(ByVal Value As ValleRo.RenleRo.SetObj)
            ' Clearing an already empty set does nothing and triggers no refresh.
            If _SetObj Is Nothing And Value Is Nothing Then Return

            If Not _SetObj Is Nothing Then
                ' Skips the refresh only when the value is the same set and shows the same text. A
                ' renamed set that still equals the old one falls through and refreshes, so the
                ' root label changes.
                If _SetObj.Equals(Value) And Not Value Is Nothing Then
                    If CType(_SetObj, ValleRo.RenleRo.Base).ToString = CType(Value, ValleRo.RenleRo.Base).ToString Then
                        Return
                    End If
                End If
            End If

            _SetObj = Value

            ' Any other change rebuilds the whole tree from the new root.
            OnForceUpdate()

        End Set
    End Property

    Public ReadOnly Property SetsList() As SetsList
        Get
            Return _SetsList
        End Get

    End Property

    Public Property IncludeCalHistory() As Boolean
        Get
            Return _IncludeCalHistory
        End Get
        Set(ByVal Value As Boolean)
            ' An unchanged value causes no reload.
            If _IncludeCalHistory = Value Then Return
            _IncludeCalHistory = Value
            OnForceUpdate()
        End Set
    End Property

    Private ReadOnly Property GetIfPosDev() As String
        Get
            ' Reads `SetObj.SetType`, so it needs a current set. The three audit calls use it
            ' while `_SetObj` is still assigned.
            If SetObj.SetType = ValleRo.RenleRo.SetTypes.POS_SET Then
                Return Session.UIText.GetuniversalText("POSITION", "Position")
            Else
                Return Session.UIText.GetuniversalText("DEVICE", "Device")
            End If
        End Get
    End Property

    Public Sub AddFunctionToSet(ByVal funcObj As ValleRo.RenleRo.FuncBase)

        ' save new function and position/device
        _session.DbhSet.AddFunctionToSet(_SetObj, funcObj)

        ' The audit entry names the set as "Position" or "Device" plus its friendly name, marks it
        ' Created under `SETDESCRIPTION`, and records the function as prefix/name.
        If Me.Session.AppSettings.AuditTrail.Enabled = True Then _session.DbhAuditTrail.ProcessAuditTrailLog(GetIfPosDev & " " & Me.Session.DbhAuditTrail.GetFriendlyObjectName(_SetObj), _SetObj.ToString, CType(Me.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", Session.UIText.GetuniversalText("CREATED", "Created"), "SETDESCRIPTION", "", funcObj.NamePrefix & "/" & funcObj.ToString, "", "", False)
        SignalUpdate()

    End Sub

    Public Sub RemoveItemFromSet(ByVal Obj As ValleRo.RenleRo.Base)

        ' The database change comes first, then the audit entry.
        _session.DbhSet.RemoveItemFromSet(_SetObj, Obj)
        If Me.Session.AppSettings.AuditTrail.Enabled = True Then
            Dim sMeasPoint As String = Nothing


            ' Functions are recorded as prefix/name, and positions and devices by their text; any
            ' other type leaves the measurement point empty.
            If TypeOf Obj Is ValleRo.RenleRo.FuncBase Then
                sMeasPoint = CType(Obj, ValleRo.RenleRo.FuncBase).NamePrefix & "/" & CType(Obj, ValleRo.RenleRo.FuncBase).ToString
            ElseIf TypeOf Obj Is ValleRo.RenleRo.Pos Then
                sMeasPoint = CType(Obj, ValleRo.RenleRo.Pos).ToString
            ElseIf TypeOf Obj Is ValleRo.RenleRo.Dev Then
                sMeasPoint = CType(Obj, ValleRo.RenleRo.Dev).ToString
            End If
            _session.DbhAuditTrail.ProcessAuditTrailLog(GetIfPosDev & " " & Me.Session.DbhAuditTrail.GetFriendlyObjectName(_SetObj), _SetObj.ToString, CType(Me.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", Session.UIText.GetuniversalText("DELETED", "Deleted"), "SETDESCRIPTION", "", sMeasPoint, "", "", False)
        End If

        SignalUpdate()
    End Sub

    Public Sub DeleteSet()
        ' The audit entry still reads `_SetObj` after the database delete, so the field is cleared
        ' only after logging.
        _session.DbhSet.DeleteSet(_SetObj)
        If Me.Session.AppSettings.AuditTrail.Enabled = True Then
            _session.DbhAuditTrail.ProcessAuditTrailLog(GetIfPosDev & " " & Me.Session.DbhAuditTrail.GetFriendlyObjectName(_SetObj), _SetObj.ToString, CType(Me.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", Session.UIText.GetuniversalText("DELETED", "Deleted"), "SETDESCRIPTION", "", "", "", "", False)
        End If
        ' With the set cleared, `GetNodes(Nothing)` returns `Nothing`, so the forced refresh
        ' leaves the tree empty.
        _SetObj = Nothing
        OnForceUpdate()
    End Sub

End Class
End Namespace
