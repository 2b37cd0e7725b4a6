Imports ValleRo.RenleRo
Imports ValleRo.dsDeviceSoftware
Imports ValleRo
Imports ValleRo.WorkOrderSelectView
Imports System.Collections.Generic
Imports ValleRo.Interfaces
Imports System.Data.SqlClient
Imports System.Data.OleDb
Namespace DataAware

    ''' <summary>
    ''' Supplies nodes for the work order tree. The root folder holds work orders, which hold
    ''' positions, functions and devices, and below those come procedures and results.
    ''' </summary>
    Public Class WorkOrderTreeView
        Inherits TreeViewBase

        Public Sub New()

        End Sub
        Private _includeCalHistory As Boolean
        Private _updatesAllowed As Boolean
        ''' <summary>
        ''' A parent of Nothing yields only the Work Orders folder. CalProcedure and Result nodes
        ''' are leaves that return Nothing instead of an empty array, and any other parent type
        ''' throws.
        ''' </summary>
        Public Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base()
            Dim results As New List(Of Base)
            Dim bCon As OleDbConnection = Nothing
            Try
                MyBase.GetNodes(parent)
                ' Create BottomLayerData connection to read device names from BottomLayerData DB

                Dim bStrCon As String = Me.Session.GetNewSeparatedConnectionString()

                ' Every lookup below uses this separate connection and passes no transaction.
                bCon = New OleDbConnection(bStrCon)
                bCon.Open()

                If parent Is Nothing Then
                    Dim toAdd As New WorkOrders(Me.Session.UIText.GetuniversalText("FolderWorkOrders", "Work Orders"))
                    toAdd.Tip = ""
                    results.Add(toAdd)
                Else
                    If TypeOf parent Is WorkOrders Then
                        Dim newSet As RenleRo.Base() = Nothing
                        newSet = _session.DbhWorkOrder.GetWorkOrders(Me.Session.User, bCon, Nothing)
                        If Not newSet Is Nothing Then
                            results.AddRange(newSet)
                        End If

                    ElseIf TypeOf parent Is WorkOrder Then

                        Dim newSet As RenleRo.Base() = Nothing
                        newSet = _session.DbhWorkOrder.GetItemsByWorkOrder(Me.Session.User, DirectCast(parent, WorkOrder), bCon, Nothing)
                        If Not newSet Is Nothing Then
                            results.AddRange(newSet)
                        End If
                    ElseIf TypeOf parent Is Pos Then
                        results.AddRange(_session.DbhPosition.GetSubItemsForPos(False, CType(parent, Pos), CType(parent, Pos).WorkOrderNumber, bCon, Nothing))
                    ElseIf TypeOf parent Is FuncBase Then
                        results.AddRange(_session.DbhFunction.GetSubItemsForFunc(DirectCast(parent, FuncBase), bCon, Nothing))
                        ' Sub-items come before results. Calibration history is included only
                        ' while IncludeCalHistory is True.
                        results.AddRange(_session.DbhResult.GetResultsByFunc(DirectCast(parent, FuncBase), _includeCalHistory, bCon, Nothing)) 'Return a list of CalProceduresResults

                    ElseIf TypeOf parent Is Dev Then
                        If DirectCast(parent, Dev).MayHaveChildren Then 'Only iface types that need Cal Procedures may have children.
                            results.AddRange(_session.DbhDevice.GetSubItemsForDev(CType(parent, Dev), CType(parent, Dev).WorkOrderNumber, bCon, Nothing))
                        End If

                    ElseIf TypeOf parent Is CalProcedure Then

                        Return Nothing

                    ElseIf TypeOf parent Is Result Then
                        Return Nothing

                    Else
                        Throw New NotImplementedException()
                    End If

                End If
            Finally
                If bCon IsNot Nothing Then
                    bCon.Dispose()
                End If
            End Try

            Return results.ToArray()
        End Function
        ''' <summary>
        ''' Determines whether to include or not to include calibration procedures of calibration type. By default, calibration history is not included in this tree view.
        ''' </summary>
        ''' <value>A boolean value. True means that calibration history will be included in the tree view, and false that it won't.</value>
        ''' <remarks>The refreshing and expansion of the tree is not necessary when the change of "includeCalHistory" happened. After changing the value, the all needed updated is made automatically.</remarks>
        Public Property IncludeCalHistory() As Boolean
            Get
                Return Me._includeCalHistory
            End Get
            Set(ByVal value As Boolean)
                If _includeCalHistory = value Then
                    Return
                End If
                _includeCalHistory = value
                ' This calls the base method directly, bypassing the override below, so changing
                ' this value refreshes the tree even when UpdatesAllowed is False. Setting the
                ' same value does nothing.
                MyBase.OnForceUpdate()
            End Set
        End Property

        ''' <summary>
        ''' Determines whether forced updates refresh this tree view. By default, updates are not allowed.
        ''' </summary>
        ''' <value>A boolean value. True means that forced updates refresh the tree view, and false that they don't.</value>
        Public Property UpdatesAllowed() As Boolean
            Get
                Return Me._updatesAllowed
            End Get
            Set(ByVal value As Boolean)

                _updatesAllowed = value
            End Set
        End Property
        ''' <summary>
        ''' Only refreshes that go through this override are blocked while UpdatesAllowed is False.
        ''' </summary>
        Protected Overrides Sub OnForceUpdate()
            ' Don't update the treeview if disabled updates
            If _updatesAllowed Then
                MyBase.OnForceUpdate()
            End If
        End Sub
    End Class


End Namespace
