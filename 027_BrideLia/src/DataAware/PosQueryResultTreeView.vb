' Feeds a tree view of positions from the database. The root shows the current query, or a
' QueryNew node while positions added in this session are being listed. Below the root come the
' matching positions, below a position its sub-items, and below a function its sub-items plus its
' results. Setting Query, Filter or PlantCriteria leaves new-position mode and forces a reload,
' while PosViewData calls the Friend methods to add, drop or refresh entries in the new-position
' list. Large results are cut to the configured maximum and end with a "More..." node, and
' GetMoreNodes fetches a longer batch.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports ElreTix
Imports ElreTix.Position
Imports ValleRo
Imports ValleRo.RenleRo
Imports FensaVik
Imports ValtaRa
Imports WelmeRex

Namespace DataAware
Public Class PosQueryResultTreeView
    Inherits TreeViewBase

    ''' <summary>
    ''' True while the tree shows only newPosList under a QueryNew root instead of query results;
    ''' OnNewPosAdded sets it, and any criteria change or an emptied list clears it.
    ''' </summary>
    Private newPosMode As Boolean = False
    ''' <summary>
    ''' Positions added in this session, shown instead of query results while newPosMode is on;
    ''' removal matches entries by Equals, refresh matches them by PosCode.
    ''' </summary>
    Private newPosList As New ArrayList
    ''' <summary>
    ''' Opened and closed again on every GetNodes and GetMoreNodes call, so tree loading runs on its
    ''' own connection rather than on the session's connection and transaction.
    ''' </summary>
    Private separateDbConnection As OleDbConnection
    ''' <summary>
    ''' Holds the last fetched position list; it is the same ArrayList object as the local list, so
    ''' a write through it changes what is returned.
    ''' </summary>
    Private currentList As ArrayList
    Private _Query As RenleRo.QueryBase
    Private _Filter As RenleRo.Filter
    Private _PlantCriteria As RenleRo.PlantItem
    Private _IncludeCalHistory As Boolean
    Private _PosQueryList As New PosQueryList
    Private _PlantTreeSource As New PlantTreeSource

    ''' <summary>
    ''' Disposes the two helper sources this view owns before the base cleanup runs.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            _PosQueryList.Dispose()
            _PlantTreeSource.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' A non-null session is passed on to both helpers so their lookups use the same session;
    ''' assigning Nothing leaves them on the session they already had.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal Value As DataAwareSession)
            MyBase.Session = Value

            If Not MyBase.Session Is Nothing Then
                _PosQueryList.Session = MyBase.Session
                _PlantTreeSource.Session = MyBase.Session
            End If
        End Set
    End Property

    ''' <summary>
    ''' Counts every row in POSITION, regardless of query, filter and plant, on the session
    ''' connection and transaction; a null, DBNull or non-numeric result counts as 0.
    ''' </summary>
    Private Function getTotalAmountOfPositions() As Integer
        Dim oRes As Object
        Dim cmd As OleDbCommand
        cmd = New OleDbCommand("SELECT COUNT(POSCODE) FROM POSITION", _session.DbConnection, _session.DbTransaction)
        oRes = cmd.ExecuteScalar
        cmd.Dispose()
        If Not oRes Is Nothing AndAlso oRes IsNot DBNull.Value AndAlso IsNumeric(oRes) Then
            Return CType(oRes, Integer)
        End If
        Return 0
    End Function

    Public Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base()
        Dim aSession As String
        Dim MaxNumberOfResults As Integer, bMoreNodes As Boolean, i As Integer, nodes() As Base, baseList As ArrayList

        MyBase.GetNodes(parent)

        Try 'prendo una connessione separata per lin'ultimo caricamento
            aSession = Me.Session.GetNewSeparatedConnectionString
            separateDbConnection = New OleDbConnection(aSession)
            separateDbConnection.Open()

            ' At the root level the tree gets a single node: QueryNew in new-position mode,
            ' otherwise the current query; when no query is set it gets Nothing.
            If parent Is Nothing Then 'we are at the root node, return the query object
                If newPosMode Then
                    Dim objs(0) As Base
                    objs(0) = New QueryNew(_session.UIText)
                    Return objs
                Else
                    If _Query Is Nothing Then Return Nothing
                    Dim objs(0) As Base
                    objs(0) = _Query
                    Return objs
                End If
            End If

            If TypeOf parent Is RenleRo.QueryBase Then 'return either positions or the new pos list
                If Not newPosMode Then
                    'mostra al massimo x risultati
                    baseList = New ArrayList
                    baseList.AddRange(_session.DbhPosition.GetPositionsByQueryFilterAndPlant(_Query, Me.Session.User, _Filter, _PlantCriteria, separateDbConnection, Nothing, Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults))
                    ' Trimming applies only when the whole table holds more positions than the
                    ' configured maximum; otherwise the fetched list is returned as it is.
                    If getTotalAmountOfPositions() > Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults Then
                        MaxNumberOfResults = Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults
                        bMoreNodes = False
                        ' Sizes the returned array from the fetched count. With a maximum of 50,
                        ' 51 rows give i = 0 and a 51-slot array whose last slot becomes a More
                        ' node with index 50. 50 rows give i = 1 and 50 slots with no More node.
                        ' 30 rows give i = 21 and 30 slots.
                        i = Math.Abs(MaxNumberOfResults - baseList.Count + 1)
                        If baseList.Count > MaxNumberOfResults Then bMoreNodes = True
                        currentList = baseList
                        nodes = New Base(MaxNumberOfResults - i) {}
                        baseList.CopyTo(0, nodes, 0, nodes.Length)
                        If bMoreNodes Then nodes(MaxNumberOfResults - i) = GetMoreNodesExistsObject(MaxNumberOfResults - i)
                        Return nodes
                    Else
                        Return CType(baseList.ToArray(GetType(Pos)), Pos())
                    End If
                Else
                    ' In new-position mode the query node lists only the positions added in this
                    ' session, not database results.
                    Return CType(newPosList.ToArray(GetType(Pos)), Pos())
                End If
            ElseIf TypeOf parent Is Pos Then
                Return _session.DbhPosition.GetSubItemsForPos(CType(parent, Pos), separateDbConnection, Nothing)
            ElseIf TypeOf parent Is FuncBase Then
                baseList = New ArrayList
                baseList.AddRange(_session.DbhFunction.GetSubItemsForFunc(CType(parent, FuncBase), separateDbConnection, Nothing))
                ' Results come after the function's sub-items; IncludeCalHistory is passed on to
                ' decide whether calibration history results are included.
                baseList.AddRange(_session.DbhResult.GetResultsByFunc(CType(parent, FuncBase), _IncludeCalHistory, separateDbConnection, Nothing))
                Return CType(baseList.ToArray(GetType(Base)), Base())
            End If

            Return Nothing
        Finally
            ' Runs on every exit, including the early returns above, so each call closes the
            ' connection it opened.
            separateDbConnection.Close()
            separateDbConnection.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Refetches from the start and asks for lastNodeIndex plus the maximum, so the returned array
    ''' holds the earlier items and the new ones together.
    ''' </summary>
    Public Overrides Function GetMoreNodes(ByVal lastNodeIndex As Integer) As Base()
        Dim aSession As String
        Dim baseList As ArrayList

        aSession = Me.Session.GetNewSeparatedConnectionString
        separateDbConnection = New OleDbConnection(aSession)
        separateDbConnection.Open()

        baseList = New ArrayList
        Try
            baseList.AddRange(_session.DbhPosition.GetPositionsByQueryFilterAndPlant(_Query, Me.Session.User, _Filter, _PlantCriteria, separateDbConnection, Nothing, lastNodeIndex + Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults))
            currentList = baseList
        Finally
            separateDbConnection.Close()
            separateDbConnection.Dispose()
        End Try

        Dim lastIndex As Integer = baseList.Count - 1
        ' Example with a maximum of 50 and lastNodeIndex 50: up to 100 rows are requested, and if
        ' more than 100 come back the last one is replaced by a More node carrying its index;
        ' otherwise the list is returned whole.
        If lastNodeIndex < lastIndex And baseList.Count > lastNodeIndex + Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults Then
            currentList(lastIndex) = GetMoreNodesExistsObject(lastIndex)
        End If

        Return CType(baseList.ToArray(GetType(Base)), Base())
    End Function

    ''' <summary>
    ''' Builds the placeholder node shown after a trimmed batch and records in LastReturnedIndex the
    ''' slot index it occupies.
    ''' </summary>
    Private Function GetMoreNodesExistsObject(ByVal lastReturnedIndex As Integer) As MoreNodesExists
        Dim moreNode = New MoreNodesExists(_session.UIText.GetuniversalText("More", "More..."))
        moreNode.Tip = _session.UIText.GetMessageText("MoreTip", "Click to get more items.")
        moreNode.LastReturnedIndex = lastReturnedIndex
        Return moreNode
    End Function

#Region "Public interface towards the user"

    <System.Runtime.CompilerServices.IndexerName("Query")>
    Public Property Query(Optional ByVal byPassQueryEqual As Boolean = False) As QueryBase
        Get
            Return _Query
        End Get
        Set(ByVal Value As QueryBase)
            CheckSessionLoggedIn()

            ' Assigning Nothing while no query is set is ignored.
            If _Query Is Nothing And Value Is Nothing Then Exit Property
            Dim isEqual As Boolean
            ' byPassQueryEqual forces a reload even when the new query equals the current one.
            If byPassQueryEqual Then
                isEqual = False
            Else
                If Not _Query Is Nothing Then
                    isEqual = (_Query.Equals(Value))
                End If
            End If

            ' An equal query is skipped only outside new-position mode, and a QueryDueWithin value
            ' always reloads; any assignment that gets past this line ends new-position mode.
            If Not _Query Is Nothing AndAlso (Not TypeOf Value Is QueryDueWithin AndAlso isEqual) And Not newPosMode Then Exit Property

            _Query = Value
            newPosMode = False
            newPosList.Clear()
            OnForceUpdate()
        End Set
    End Property

    Public Property Filter() As RenleRo.Filter
        Get
            Return _Filter
        End Get
        Set(ByVal Value As RenleRo.Filter)
            CheckSessionLoggedIn()

            ' Unlike Query and PlantCriteria, this has no equality check: any assignment other
            ' than Nothing over Nothing reloads, even an equal filter.
            If _Filter Is Nothing And Value Is Nothing Then Exit Property

            _Filter = Value
            newPosMode = False
            newPosList.Clear()
            OnForceUpdate()
        End Set
    End Property

    Public Property PlantCriteria() As PlantItem
        Get
            Return _PlantCriteria
        End Get
        Set(ByVal Value As PlantItem)
            CheckSessionLoggedIn()

            If _PlantCriteria Is Nothing And Value Is Nothing Then Exit Property
            ' An equal plant is ignored unless new-position mode is on; in that mode it still
            ' reloads and leaves the mode.
            If Not _PlantCriteria Is Nothing AndAlso _PlantCriteria.Equals(Value) And Not newPosMode Then Exit Property

            _PlantCriteria = Value
            newPosMode = False
            newPosList.Clear()
            OnForceUpdate()
        End Set
    End Property

    Public Property IncludeCalHistory() As Boolean
        Get
            Return _IncludeCalHistory
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change reloads; this flag leaves new-position mode alone and only
            ' affects the results listed under function nodes.
            If _IncludeCalHistory = Value Then Exit Property

            _IncludeCalHistory = Value
            OnForceUpdate()
        End Set
    End Property

    Public ReadOnly Property PlantTreeSource() As PlantTreeSource
        Get
            Return _PlantTreeSource
        End Get
    End Property

    Public ReadOnly Property PosQueryList() As PosQueryList
        Get
            Return _PosQueryList
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Switches the tree to show only newly added positions, appends this one and reloads.
    ''' </summary>
    Friend Sub OnNewPosAdded(ByVal pos As Pos)
        newPosMode = True
        newPosList.Add(pos)
        OnForceUpdate()
    End Sub

    ''' <summary>
    ''' Ignored outside new-position mode; removing the last entry returns the tree to normal query
    ''' results.
    ''' </summary>
    Friend Sub OnNewPosDeleted(ByVal pos As Pos)
        If newPosMode And newPosList.Count > 0 Then
            newPosList.Remove(pos)
            If newPosList.Count = 0 Then newPosMode = False
            OnForceUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Copies checkout state, due state, tip and image from the stored record onto every listed
    ''' entry with the same PosCode, using the passed object when the database has no record; it
    ''' does not reload the tree itself.
    ''' </summary>
    Friend Sub OnNewPosLinkStatusChanged(ByVal pos As Pos)
        Dim posFromDb, posFromList As Pos

        If newPosList.Count > 0 Then
            posFromDb = Me.Session.DbhPosition.GetPositionObject(pos.PosCode)
            If posFromDb Is Nothing Then posFromDb = pos

            For Each posFromList In newPosList
                If posFromList.PosCode = pos.PosCode Then
                    posFromList.CheckOutStatus = posFromDb.CheckOutStatus
                    posFromList.DueState = posFromDb.DueState
                    posFromList.Tip = posFromDb.Tip
                    posFromList.SetVisibleType(posFromDb.ImageIndex)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the matching listed entry and then reloads, but only while new positions are
    ''' listed.
    ''' </summary>
    Friend Sub NewPosEdited(ByVal pos As Pos, ByVal sID As String)
        If newPosList.Count > 0 Then
            OnNewPosLinkStatusChanged(pos)
            OnForceUpdate()
        End If
    End Sub

    ''' <summary>
    ''' With no session there is nothing to check; otherwise the login test is handed to the session
    ''' class.
    ''' </summary>
    Private Sub CheckSessionLoggedIn()
        If _session Is Nothing Then Exit Sub

        Global.BrideLia.Session.TestLogin(CType(_session, Global.BrideLia.Session))
    End Sub

End Class
End Namespace
