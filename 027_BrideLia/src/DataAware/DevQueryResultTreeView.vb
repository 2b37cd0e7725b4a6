Option Strict On
Option Explicit On

Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.Constants

Imports ElreTix.Device
Imports FensaVik

Namespace DataAware
    ''' <summary>
    ''' Presents the query results of a selectAction. 
    ''' It is undefined what kind of objects the Result-behavior will help.
    ''' There should not be any knowledge concerning which kind of objects
    ''' that results can be represented from a selection. (eventuall some abstract not existing
    ''' class Base used abstractly)
    ''' </summary>
    '''
    ''' <remarks>
    ''' It feeds the TreeSource with the data- the root shall be a query (the query based on
    '''     the infromation of the IQuery). 
    ''' Automatic update is after now the default (update on value change of childcontrols,
    '''     no ID for the database control (when not marshaled).
    '''     
    ''' The results should not be aware of that there are two dimensions fo the treeview, only
    '''     the governing parent and the child.
    ''' </remarks>
    Public Class DevQueryResultTreeView
        Inherits TreeViewBase

#Region "Constructors & Destructors & Disposal"


        ''' <summary>
        ''' Owned by this tree view: it is disposed with it and kept on the same session by the
        ''' Session override.
        ''' </summary>
        Dim _DevQueryList As New DevQueryList


        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Me._DevQueryList.Dispose()
            End If
            MyBase.Dispose(disposing)

        End Sub

#End Region

#Region "TreeViewBase"

#Region "ITreeDataSource"
        ''' <summary>
        ''' Holds the most recent result list. GetMoreNodes replaces it, including the More node
        ''' placed in it.
        ''' </summary>
        Private currentList As ArrayList
        Private _Query As ValleRo.RenleRo.QueryBase

        Private _Filter As ValleRo.RenleRo.Filter

        Private _IncludeCalHistory As Boolean

        <System.ComponentModel.Browsable(False)> _
        Public Overrides Property Session() As DataAwareSession
            Get
                Return MyBase.Session
            End Get
            Set(ByVal Value As DataAwareSession)
                MyBase.Session = Value
                ' Reads the base value back so the inner list gets exactly the session the base
                ' accepted.
                Me._DevQueryList.Session = MyBase.Session
            End Set
        End Property

        Public Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base()
            MyBase.GetNodes(parent) ' test that paranet is ok or nothing
            ' Tree levels: Nothing gives the query root, a QueryBase gives devices, a Dev gives
            ' its sub-items, and a FuncBase gives sub-functions plus results. Any other type is a
            ' leaf and returns Nothing.
            If parent Is Nothing Then
                'Parent is nothing -> Give the root of the treeview
                If Not _Query Is Nothing Then
                    ' The root is the query object itself. With no query set the tree is empty.
                    Dim tmpiBaseObj(0) As ValleRo.RenleRo.Base
                    tmpiBaseObj(0) = Me._Query
                    Return tmpiBaseObj
                Else : Return Nothing
                End If
            ElseIf TypeOf parent Is ValleRo.RenleRo.QueryBase Then

                Dim _resultList As New ArrayList
                ' Uses _Query rather than the parent node, so the parent only selects this branch.
                ' The configured maximum is passed as the limit.
                _resultList.AddRange(_session.DbhDevice.GetDevicesByQuery( _
                                                                            _Query, _
                                                                            Me.Session.User, _
                                                                            _Filter, _
                                                                            Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults))

                'If more results so exist..
                If _resultList.Count > Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults Then
                    ' Add more-nodes flag
                    Dim maxc As Int32 = Me.Session.AppSettings.GeneralSettings.MaxNumberOfResults
                    currentList = _resultList
                    ' A VB bound of maxc gives maxc + 1 slots, and the extra slot holds the More
                    ' node.
                    Dim returnArray(maxc) As ValleRo.RenleRo.Base
                    _resultList.CopyTo(0, returnArray, 0, maxc)
                    returnArray(maxc) = Me.GetMoreNodesExistsObject(maxc)
                    Return returnArray
                Else
                    ' Every result must be a Dev, otherwise ToArray throws InvalidCastException.
                    Return CType(_resultList.ToArray(GetType(ValleRo.RenleRo.Dev)), ValleRo.RenleRo.Dev())
                End If

            ElseIf TypeOf parent Is ValleRo.RenleRo.Dev Then

                'Filtering in the sub/level function not here.
                Return _session.DbhDevice.GetSubItemsForDev(DirectCast(parent, ValleRo.RenleRo.Dev))
            ElseIf TypeOf parent Is ValleRo.RenleRo.FuncBase Then
                Dim _resultList As New ArrayList

                ' Sub-functions come before results in the returned array.
                _resultList.AddRange(_session.DbhFunction.GetSubItemsForFunc(DirectCast(parent, ValleRo.RenleRo.FuncBase)))
                _resultList.AddRange(_session.DbhResult.GetResultsByFunc(CType(parent, ValleRo.RenleRo.FuncBase), _IncludeCalHistory))

                Return DirectCast(_resultList.ToArray(GetType(ValleRo.RenleRo.Base)), ValleRo.RenleRo.Base())

            Else
                Return Nothing
            End If

        End Function

        Public Overrides Function GetMoreNodes(ByVal lastNodeIndex As Integer) As ValleRo.RenleRo.Base()
            'A more-relation at lastNodeIndex gives a new return with max entries from 
            'lastNode Index

            Dim MoreConStr As String = Me.Session.GetNewSeparatedConnectionString()
            Dim MoreConn As New OleDb.OleDbConnection(MoreConStr)
            MoreConn.Open()


            Dim _resultList As New ArrayList
            Try
                ' Fetching restarts from the first row with a limit of lastNodeIndex plus the maximum,
                ' so the array includes all earlier nodes, not only the next page. With lastNodeIndex
                ' 100 and a maximum of 100, up to 200 are requested.
                _resultList.AddRange(_session.DbhDevice.GetDevicesByQuery( _
                                                                         _Query, _
                                                                         Session.User, _
                                                                         _Filter, _
                                                                         lastNodeIndex + Session.AppSettings.GeneralSettings.MaxNumberOfResults))

                currentList = _resultList

            Finally
                MoreConn.Close()
                MoreConn.Dispose()
            End Try

            Dim c As Integer = _resultList.Count - 1
            ' currentList and _resultList are the same list, so the replacement shows in the
            ' returned array. With lastNodeIndex 100, a maximum of 100 and 201 rows, c is 200 and
            ' element 200 becomes a More node, holding that device back.
            If (lastNodeIndex < c) And (_resultList.Count > (lastNodeIndex + Session.AppSettings.GeneralSettings.MaxNumberOfResults)) Then
                currentList(c) = Me.GetMoreNodesExistsObject(c)
            End If

            Return DirectCast(_resultList.ToArray(GetType(ValleRo.RenleRo.Base)), ValleRo.RenleRo.Base())

        End Function

        Private Function GetMoreNodesExistsObject(ByVal lastReturnedIndex As Integer) As ValleRo.RenleRo.MoreNodesExists
            ' Label and tooltip are localized on every call from the current session's texts.
            Dim tmpMoreNodesRenleRo As New ValleRo.RenleRo.MoreNodesExists(_session.UIText.GetuniversalText("More", "More..."))
            tmpMoreNodesRenleRo.Tip = _session.UIText.GetMessageText("MoreTip", "Click to get more items.")
            tmpMoreNodesRenleRo.LastReturnedIndex = lastReturnedIndex
            Return tmpMoreNodesRenleRo

        End Function

#End Region


#End Region


#Region "Public properties"
        Public Property Query() As ValleRo.RenleRo.QueryBase
            Get
                Return Me._Query
            End Get
            Set(ByVal Value As ValleRo.RenleRo.QueryBase)
                ' Nothing over Nothing is ignored. Any other assignment, even the same query
                ' again, forces a client refresh, or marks one pending while frozen.
                If Me._Query Is Nothing And Value Is Nothing Then Exit Property
                Me._Query = Value
                MyBase.OnForceUpdate()
            End Set
        End Property

        Public Property Filter() As ValleRo.RenleRo.Filter
            Get
                Return Me._Filter
            End Get
            Set(ByVal Value As ValleRo.RenleRo.Filter)
                ' Same rule as Query: only Nothing over Nothing skips the refresh.
                If Me._Filter Is Nothing And Value Is Nothing Then Exit Property
                _Filter = Value
                MyBase.OnForceUpdate()
            End Set
        End Property

        Public Property IncludeCalHistory() As Boolean
            Get
                Return Me._IncludeCalHistory
            End Get
            Set(ByVal Value As Boolean)
                ' Only an actual change of the value triggers a refresh.
                If Me._IncludeCalHistory = Value Then Exit Property
                Me._IncludeCalHistory = Value
                MyBase.OnForceUpdate()
            End Set
        End Property

        Public ReadOnly Property DevQueryList() As DevQueryList
            Get
                Return Me._DevQueryList
            End Get
        End Property

#End Region

    End Class


End Namespace
