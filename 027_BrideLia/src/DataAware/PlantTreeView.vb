' Builds a browsable tree of the plant structure with its positions, functions and results. Each
' level is loaded on demand over a new database connection that is closed before the level is
' returned. Root-level lists longer than the configured maximum are cut off and ended with a More
' node. GetMoreNodes then reloads a larger batch from the full list kept in currentList, so it
' relies on an earlier root-level GetNodes call. OnlyPlantNodes hides positions, and changing
' IncludeCalHistory forces a refresh.
Imports System.Data.OleDb
Imports System.Resources

Imports ValleRo.RenleRo
Imports BrideLia.SelsaRel

Namespace DataAware
Public Class PlantTreeView : Inherits TreeViewBase


    ''' <summary>
    ''' Opened anew in each GetNodes and GetMoreNodes call and closed in their Finally blocks.
    ''' </summary>
    Private separateDbConnection As OleDbConnection
    Private _OnlyPlantNodes As Boolean
    ''' <summary>
    ''' The full, unpaged result of the last paged load, kept for GetMoreNodes.
    ''' </summary>
    Private currentList As ArrayList
    Private _IncludeCalHistory As Boolean

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(session As DataAwareSession)
        ' This overload sets the field directly and does not go through the Session setter.
        _session = session
    End Sub

    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set
            MyBase.Session = value
        End Set
    End Property

    Public Property OnlyPlantNodes() As Boolean
        Get
            Return _OnlyPlantNodes
        End Get
        Set
            _OnlyPlantNodes = value
        End Set
    End Property
    Public Overrides Function GetNodes(parent As Base) As Base()

        Try
            Dim list As New System.Collections.ArrayList()

            MyBase.GetNodes(parent)

            ' Every query below runs on this separate connection and passes Nothing as the
            ' transaction.
            Dim connStr As String = Session.GetNewSeparatedConnectionString()
            separateDbConnection = New OleDbConnection(connStr)
            separateDbConnection.Open()

            If parent Is Nothing Then
                ' Without a parent, the tree has a single root folder; its children come from the
                ' next branch.
                Dim plantFolder As New RootFolder(Session.UIText.GetuniversalText("FolderPlantStructure", "Plant Structure"))
                plantFolder.Tip = ""
                list.Add(plantFolder)
            ElseIf TypeOf parent Is RootFolder Then
                list.AddRange(_session.DbhPlant.GetItems(Session.User, separateDbConnection, Nothing))
                If Not _OnlyPlantNodes Then
                    ' Positions not attached to any plant node follow the plant nodes at the top
                    ' level, with a limit of MaxNumberOfResults.
                    list.AddRange(_session.DbhPosition.GetPositionsNotLinkedToPlant(Session.User, separateDbConnection, Nothing, Session.AppSettings.GeneralSettings.MaxNumberOfResults))
                End If
            ElseIf TypeOf parent Is PlantItem Then

                list.AddRange(_session.DbhPlant.GetItems(Session.User, CType(parent, PlantItem), True, separateDbConnection, Nothing))
                If Not _OnlyPlantNodes Then

                    Dim posInPlantArray() As Base = _session.DbhPosition.GetPositionsByPlant(Session.User, CType(parent, PlantItem), separateDbConnection, Nothing)
                    ' A Nothing result is skipped rather than added.
                    If posInPlantArray IsNot Nothing Then
                        list.AddRange(posInPlantArray)
                    End If

                End If
            ElseIf TypeOf parent Is Pos Then
                list.AddRange(_session.DbhPosition.GetSubItemsForPos(DirectCast(parent, Pos), separateDbConnection, Nothing))
            ElseIf TypeOf parent Is FuncBase Then
                list.AddRange(_session.DbhFunction.GetSubItemsForFunc(CType(parent, FuncBase), separateDbConnection, Nothing))
                ' Results under a function include calibration history only when IncludeCalHistory
                ' is set.
                list.AddRange(_session.DbhResult.GetResultsByFunc(DirectCast(parent, FuncBase), _IncludeCalHistory, separateDbConnection, Nothing))

            ElseIf TypeOf parent Is Dev Then
                ' Devices, procedures and results are leaves and return Nothing rather than an
                ' empty array; the Finally block still closes the connection.
                Return Nothing
            ElseIf TypeOf parent Is CalProcedure Then
                Return Nothing
            ElseIf TypeOf parent Is Result Then
                Return Nothing
            Else
                Throw New NotImplementedException()
            End If

            ' Only root-level lists are paged. Example: with a maximum of 100 and 130 items, the
            ' array has 101 slots because VB bounds are inclusive. Items 0 to 99 are copied, and
            ' slot 100 holds a More node that remembers index 100.
            If list.Count > Session.AppSettings.GeneralSettings.MaxNumberOfResults And TypeOf parent Is RootFolder Then
                Dim copyto As Base() = New Base(Session.AppSettings.GeneralSettings.MaxNumberOfResults) {}
                list.CopyTo(0, copyto, 0, Session.AppSettings.GeneralSettings.MaxNumberOfResults)
                ' The whole list is kept so that GetMoreNodes can reuse its plant items.
                currentList = list
                copyto(Session.AppSettings.GeneralSettings.MaxNumberOfResults) = GetMoreNodesExistsObject(Session.AppSettings.GeneralSettings.MaxNumberOfResults)
                Return copyto
            Else
                Return CType(list.ToArray(GetType(Base)), Base())
            End If
        Finally
            separateDbConnection.Close()
            separateDbConnection.Dispose()
        End Try


    End Function 'GetNodes

    Public Overrides Function GetMoreNodes(lastNodeIndex As Integer) As Base()
        Dim list As New System.Collections.ArrayList()
        Dim objctx As Object
        Dim connStr As String = Session.GetNewSeparatedConnectionString()
        separateDbConnection = New OleDbConnection(connStr)
        separateDbConnection.Open()

        ' Plant items from the previous load are kept, and the positions are fetched again with a
        ' larger limit rather than appended.
        For Each objctx In currentList
            If TypeOf objctx Is PlantItem Then
                list.Add(objctx)
            End If
        Next objctx

        Try
            ' Example: after the first page, lastNodeIndex is 100, so with a maximum of 100 up to
            ' 200 unlinked positions are requested.
            list.AddRange(_session.DbhPosition.GetPositionsNotLinkedToPlant(Session.User, separateDbConnection, Nothing, lastNodeIndex + Session.AppSettings.GeneralSettings.MaxNumberOfResults))

            currentList = list
        Finally
            separateDbConnection.Close()
            separateDbConnection.Dispose()
        End Try

        Dim listCount As Integer = list.Count - 1
        ' currentList and list are the same ArrayList here, so replacing the last item also
        ' changes the returned array. Example: 10 plant items plus 200 positions gives 210 items,
        ' which is more than 200, so item 209 becomes a More node with index 209.
        If lastNodeIndex < listCount And list.Count > (lastNodeIndex + Session.AppSettings.GeneralSettings.MaxNumberOfResults) Then
            currentList(listCount) = GetMoreNodesExistsObject(listCount)
        End If

        Return CType(list.ToArray(GetType(Base)), Base())
    End Function 'GetMoreNodes

    Private Function GetMoreNodesExistsObject(lastReturnedIndex As Integer) As MoreNodesExists
        Dim MNExists As New MoreNodesExists(_session.UIText.GetuniversalText("More", "More..."))
        MNExists.Tip = _session.UIText.GetMessageText("MoreTip", "Click to get more items.")
        MNExists.LastReturnedIndex = lastReturnedIndex
        Return MNExists
    End Function 'GetMoreNodesExistsObject


    Public Property IncludeCalHistory() As Boolean
        Get
            Return _IncludeCalHistory
        End Get
        Set
            ' The tree is forced to refresh only on an actual change, since the results shown
            ' depend on this flag.
            If _IncludeCalHistory <> value Then
                _IncludeCalHistory = value
                OnForceUpdate()
            End If
        End Set
    End Property


    Public Function IsPositionsLinkedToNode(plantItem As PlantItem) As Boolean
        ' Any position anywhere under the node that GetUnderlyingPositionsInPlant returns counts
        ' as linked.
        Dim positionsArray() As Pos = Session.DbhPosition.GetUnderlyingPositionsInPlant(Session.User, plantItem)
        If positionsArray.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function 'IsPositionsLinkedToNode

    Public Function IsPositionFunctions(pos As Pos) As Boolean
        Return (Session.DbhPosition.GetNumberOfFunctionsForPosition(pos) > 0)
    End Function
    Public Sub MovePlantItem()
        Throw New NotImplementedException()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)

        MyBase.Dispose(disposing)
    End Sub
End Class 'PlantTreeView
End Namespace
