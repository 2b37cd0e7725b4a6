' Defines data-aware lists and tree views that load calibrators, calibrator modules, their queries
' and their ranges through the session's DbhCalibrator. The lists derive from ListBase and
' override GetObjects. The tree views derive from TreeViewBase and override GetNodes, which is
' called with the node being expanded and returns its children. The root is the single current
' query, below it calibrators or modules, and below those modules, calibrators or ranges. Each
' tree view owns a query list, keeps that list's Session in step with its own, and disposes it.
' Assigning Query forces the tree to rebuild.
Imports ValleRo
Imports ValleRo.RenleRo
Imports FensaVik

Namespace DataAware
''' <summary>
''' List whose source depends on the Calibrator flag: in-use calibrators when True, all calibrator
''' modules when False.
''' </summary>
Public Class CalibratorModuleList
    Inherits ListBase
    Public Sub New()

    End Sub
    Private _Calibrator As Boolean

    ''' <summary>
    ''' Needs a session. The base call's result is discarded, so the returned array comes only from
    ''' DbhCalibrator.
    ''' </summary>
    Public Overrides Function GetObjects() As Base()
        MyBase.GetObjects()
        If _session Is Nothing Then
            Throw New NotSupportedException
        End If

        If _Calibrator = True Then
            Return _session.DbhCalibrator.GetInUseCalibratorList(True, Session.User)
        Else
            ' Passes the string "CALMODULECODE" as the first argument, where the module tree view
            ' passes "CODE", together with the all-modules query built from the session's UI text.
            Return _session.DbhCalibrator.GetCalibratorModulesByQuery("CALMODULECODE", New ElreTix.Calibrator.QueryAllCalibratorModules(_session.UIText), Session.User)
        End If

    End Function

    Public Property Calibrator() As Boolean
        Get
            Return _Calibrator
        End Get
        Set(ByVal Value As Boolean)
            _Calibrator = Value
        End Set
    End Property

End Class

''' <summary>
''' List of recommended calibrators. The GetWeightSets flag is passed straight through to the
''' database call.
''' </summary>
Public Class RecommendedCalibratorList
    Inherits ListBase
    Public Sub New()

    End Sub


    Private _GetWeightSets As Boolean

    Public Overrides Function GetObjects() As Base()
        MyBase.GetObjects()
        If _session Is Nothing Then
            Throw New NotSupportedException
        End If

        ' The first argument is fixed at False. Only the third argument varies, taken from
        ' GetWeightSets.
        Return _session.DbhCalibrator.GetRecommendedCalibratorList(False, Session.User, _GetWeightSets)

    End Function

    Public Property GetWeightSets() As Boolean
        Get
            Return _GetWeightSets
        End Get
        Set(ByVal Value As Boolean)
            _GetWeightSets = Value
        End Set
    End Property
End Class

''' <summary>
''' Supplies the three calibrator queries a user can choose from, always in the order All, Due For,
''' Due Within.
''' </summary>
Public Class CalibratorQueryList
    Inherits ListBase

    Public Sub New()

    End Sub


    ''' <summary>
    ''' There is no session check here, so Session must be set before this is called because
    ''' _session is read directly.
    ''' </summary>
    Public Overrides Function GetObjects() As Base()
        MyBase.GetObjects()
        Dim arrQueries As ArrayList = New ArrayList()

        arrQueries.Add(New ElreTix.Calibrator.QueryAllCalibrators(_session.UIText))
        ' The Due For query is built with the due limit date from the application settings, so it
        ' follows the current configuration.
        arrQueries.Add(New ElreTix.Calibrator.QueryDueForCalibratorCal(_session.AppSettings.GetCalibratorDueLimitDate, _session.UIText))
        arrQueries.Add(New ElreTix.Calibrator.QueryDueCalibratorWithin(_session.UIText))

        ' ToArray(GetType(QueryBase)) produces a typed QueryBase array, which is returned as
        ' Base() through array covariance.
        Return arrQueries.ToArray(GetType(QueryBase))
    End Function

    ''' <summary>
    ''' Maps the configured default calibrator query to a fresh query instance. Any value other than
    ''' ALL, DUEFOR or DUEWITHIN gives Nothing.
    ''' </summary>
    Public Function GetDefaultQuery() As QueryBase
        Select Case Session.AppSettings.GeneralSettings.DefaultCalibratorQuery
            Case ElreTix.DefaultQueries.ALL
                Return New ElreTix.Calibrator.QueryAllCalibrators(_session.UIText)
            Case ElreTix.DefaultQueries.DUEFOR
                Return New ElreTix.Calibrator.QueryDueForCalibratorCal(_session.AppSettings.GetCalibratorDueLimitDate, _session.UIText)
            Case ElreTix.DefaultQueries.DUEWITHIN
                Return New ElreTix.Calibrator.QueryDueCalibratorWithin(_session.UIText)
            Case Else
                Return Nothing
        End Select
    End Function

End Class

''' <summary>
''' Tree of calibrators: query, then calibrators matching it, then their modules, then each module's
''' ranges.
''' </summary>
Public Class CalibratorsTreeView
    Inherits TreeViewBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The owned query list is disposed only on explicit disposal, before the base cleanup runs.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            _CalibratorQueryList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    Private _Query As QueryBase

    ''' <summary>
    ''' Created with the view, so it already exists when Session is first assigned.
    ''' </summary>
    Private _CalibratorQueryList As CalibratorQueryList = New CalibratorQueryList()

    ' Had to override the session to ensure that it gets set
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal Value As DataAwareSession)
            ' The session is forwarded so that CalibratorQueryList.GetObjects and GetDefaultQuery
            ' can read _session.
            MyBase.Session = Value
            _CalibratorQueryList.Session = MyBase.Session
        End Set
    End Property

    ''' <summary>
    ''' Chooses the children by the parent's runtime type. Returning Nothing gives no children,
    ''' which makes the node a leaf.
    ''' </summary>
    Public Overrides Function GetNodes(ByVal parent As Base) As Base()
        MyBase.GetNodes(parent)

        'No Parent gets all Queries
        If parent Is Nothing Then
            ' Root level: the tree shows only the current query as its single top node, or nothing
            ' when no query is set.
            If _Query Is Nothing Then
                Return Nothing
            Else
                Dim arrNode(0) As Base
                arrNode(0) = _Query
                Return arrNode
            End If
        ElseIf TypeOf parent Is QueryBase Then 'A query is the parent so get that external device list
            ' Uses the stored _Query rather than the parent argument. The root node is that same
            ' query, so they agree.
            Return _session.DbhCalibrator.GetCalibratorsByQuery(_Query, Session.User)
        ElseIf TypeOf parent Is Calibrator Then 'An external device is the parent get modules and return
            ' Regular modules are added first, then EXT modules, through one of three connection
            ' paths depending on the database and on whether the session has a pending
            ' transaction.
            Dim arrModules As ArrayList = New ArrayList()
            ' Add the user so the calmodules can get their name at creation
            If Helpers.IsOracle Then
                ' We get the list a little differently and we do not care if there is another connection
                arrModules.AddRange(_session.DbhCalibrator.GetModuleListByCalibrator(parent, Session.User))
                arrModules.AddRange(_session.DbhCalibrator.GetEXTModuleListByCalibrator(parent, Session.User))
            Else
                ' While the session has a transaction open, the reads go through the session's own
                ' connection instead of a separate one.
                If _session.IsTransactionPending Then
                    arrModules.AddRange(_session.DbhCalibrator.GetModuleListByCalibrator(parent, Session.User))
                    arrModules.AddRange(_session.DbhCalibrator.GetEXTModuleListByCalibrator(parent, Session.User))
                Else
                    Dim _
                        oConnection As System.Data.OleDb.OleDbConnection =
                            _session.GetNewSeparatedConnection
                    ' ReadUncommitted lets these reads on the separate connection proceed without
                    ' waiting for locks held by other transactions, at the cost of possibly seeing
                    ' uncommitted rows.
                    Dim _
                        oTransaction As _
                            System.Data.OleDb.OleDbTransaction =
                                oConnection.BeginTransaction(System.Data.IsolationLevel.ReadUncommitted)
                    Try
                        arrModules.AddRange(_session.DbhCalibrator.GetModuleListByCalibrator(parent, Session.User,
                                                                                             oConnection, oTransaction))
                        arrModules.AddRange(_session.DbhCalibrator.GetEXTModuleListByCalibrator(parent,
                                                                                                Session.User,
                                                                                                oConnection,
                                                                                                oTransaction))
                    Finally
                        ' The connection is closed in Finally even if either query throws, which
                        ' also ends the read transaction started above.
                        oConnection.Close()
                    End Try
                End If
            End If
            ' Every collected item must be a CalModule, otherwise ToArray throws
            ' InvalidCastException.
            Return arrModules.ToArray(GetType(CalModule))
        ElseIf TypeOf parent Is CalModule Then 'A module is the parent find range
            ' A module's children are its ranges. Any other parent type gets no children.
            Return _session.DbhCalibrator.GetModuleRangeListByModule(parent)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' In the setter, assigning Nothing while no query is set does nothing, and assigning a query
    ''' equal to the current one is ignored. A QueryDueCalibratorWithin value is always stored and
    ''' always forces an update, even when equal, so reselecting it re-runs the query.
    ''' </summary>
    Public Property Query() As QueryBase
        Get
            Return _Query
        End Get
        Set(ByVal Value As QueryBase)
            ' If the current query and value is nothing return
            If _Query Is Nothing And Value Is Nothing Then
                Return
            End If

            ' If the Current query isn't nothing, not a range query, and equals the value being passed there is no need to change it.
            If _Query IsNot Nothing AndAlso Not TypeOf (Value) Is ElreTix.Calibrator.QueryDueCalibratorWithin AndAlso _Query.Equals(Value) = True Then
                Return
            End If

            ' Nothing that the Function checks it is save and set query to the value
            ' given that the query is a range query.
            _Query = Value
            ' The forced update runs after _Query is stored, so the rebuild through GetNodes sees
            ' the new query.
            MyBase.OnForceUpdate()
        End Set
    End Property

    Public ReadOnly Property CalibratorQueryList() As CalibratorQueryList
        Get
            Return _CalibratorQueryList
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the shared DbhCalibrator routine with the session. Unlike
    ''' CompatibleModulesList, no audit entry is written here.
    ''' </summary>
    Public Sub AddModuleToCalibrator(ByVal calModule As ValleRo.RenleRo.CalModule, ByVal calibrator As ValleRo.RenleRo.Calibrator)
        DbhCalibrator.AddModuleToCalibrator(calModule, calibrator, _session)
    End Sub


End Class

''' <summary>
''' Module counterpart of CalibratorQueryList, with the same three-query order and the same session
''' requirement.
''' </summary>
Public Class CalibratorModuleQueryList
    Inherits ListBase


    Public Sub New()

    End Sub

    Public Overrides Function GetObjects() As Base()
        MyBase.GetObjects()
        Dim arrQueries As ArrayList = New ArrayList()

        arrQueries.Add(New ElreTix.Calibrator.QueryAllCalibratorModules(_session.UIText))
        arrQueries.Add(New ElreTix.Calibrator.QueryDueForModuleCal(_session.AppSettings.GetCalibratorDueLimitDate, _session.UIText))
        arrQueries.Add(New ElreTix.Calibrator.QueryDueModuleWithin(_session.UIText))

        Return arrQueries.ToArray(GetType(QueryBase))
    End Function

    ''' <summary>
    ''' Reads DefaultCalibratorModuleQuery. Unknown setting values yield Nothing.
    ''' </summary>
    Public Function GetDefaultQuery() As QueryBase
        Select Case Session.AppSettings.GeneralSettings.DefaultCalibratorModuleQuery
            Case ElreTix.DefaultQueries.ALL
                Return New ElreTix.Calibrator.QueryAllCalibratorModules(_session.UIText)
            Case ElreTix.DefaultQueries.DUEFOR
                Return New ElreTix.Calibrator.QueryDueForModuleCal(_session.AppSettings.GetCalibratorDueLimitDate, _session.UIText)
            Case ElreTix.DefaultQueries.DUEWITHIN
                Return New ElreTix.Calibrator.QueryDueModuleWithin(_session.UIText)
            Case Else
                Return Nothing
        End Select
    End Function

End Class

''' <summary>
''' Tree of modules: query, then modules matching it, then for each module its calibrators followed
''' by its ranges.
''' </summary>
Public Class CalibratorModulesTreeView
    Inherits TreeViewBase

    Public Sub New()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            _CalibratorModuleQueryList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private _Query As QueryBase
    Private _CalibratorModuleQueryList As CalibratorModuleQueryList = New CalibratorModuleQueryList()

    ' Had to override the session to ensure that it gets set.
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal Value As DataAwareSession)
            MyBase.Session = Value
            _CalibratorModuleQueryList.Session = MyBase.Session
        End Set
    End Property

    Public Overrides Function GetNodes(ByVal parent As Base) As Base()
        MyBase.GetNodes(parent)
        If parent Is Nothing Then 'No Parent gets all Queries
            If _Query Is Nothing Then
                Return Nothing
            Else
                Dim arrNode(0) As Base
                arrNode(0) = _Query
                Return arrNode
            End If
        ElseIf TypeOf parent Is QueryBase Then 'A query is the parent so get that Calibrator list and return
            ' Passes "CODE" as the first argument, where CalibratorModuleList passes
            ' "CALMODULECODE".
            Return _session.DbhCalibrator.GetCalibratorModulesByQuery("CODE", _Query, Session.User)
        ElseIf TypeOf parent Is CalModule Then 'A module is the parent get configurations and return

            Dim arrCalibrators As ArrayList = New ArrayList()
            ' Add the user so the CAlModules get their owner on creation.
            arrCalibrators.AddRange(_session.DbhCalibrator.GetCalibratorListByModule(parent, Session.User))
            arrCalibrators.AddRange(_session.DbhCalibrator.GetModuleRangeListByModule(parent))

            ' Typed as Base because the array mixes calibrators and ranges.
            Return arrCalibrators.ToArray(GetType(Base))
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Same rules as the calibrator tree, except that QueryDueModuleWithin is the query always
    ''' reapplied.
    ''' </summary>
    Public Property Query() As QueryBase
        Get
            Return _Query
        End Get
        Set(ByVal Value As QueryBase)
            ' If the current query and value is nothing return
            If _Query Is Nothing And Value Is Nothing Then
                Return
            End If

            ' If the Current query isn't nothing, not a range query, and equals the value being passed there is no need to change it.
            If _Query IsNot Nothing AndAlso Not TypeOf (Value) Is ElreTix.Calibrator.QueryDueModuleWithin AndAlso _Query.Equals(Value) = True Then
                Return
            End If

            ' Nothing that the Function checks it is save and set query to the value
            ' given that the query is a range query.
            _Query = Value
            MyBase.OnForceUpdate()
        End Set
    End Property

    Public ReadOnly Property CalibratorModuleQueryList() As CalibratorModuleQueryList
        Get
            Return _CalibratorModuleQueryList
        End Get
    End Property

End Class

''' <summary>
''' Modules for one calibrator: those already installed when InCalibrator is True, otherwise those
''' still free for it.
''' </summary>
Public Class CompatibleModulesList
    Inherits ListBase

    Public Sub New()

    End Sub

    Private _Calibrator As Calibrator
    Private _InCalibrator As Boolean

    Public Overrides Function GetObjects() As Base()
        MyBase.GetObjects()
        If _session Is Nothing Then
            Throw New NotSupportedException
        End If

        ' InCalibrator is a Boolean, so exactly one of the two database calls runs.
        If _InCalibrator = True Then
            Return _session.DbhCalibrator.GetModuleListByCalibrator(_Calibrator, Session.User)
        ElseIf _InCalibrator = False Then
            Return _session.DbhCalibrator.GetFreeModulesByCalibrator(_Calibrator, Session.User)
        Else : Return Nothing
        End If

    End Function

    Public Property Calibrator() As Calibrator
        Get
            Return _Calibrator
        End Get
        Set(ByVal Value As Calibrator)
            _Calibrator = Value
        End Set
    End Property
    Public Property InCalibrator() As Boolean
        Get
            Return _InCalibrator
        End Get
        Set(ByVal Value As Boolean)
            _InCalibrator = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns without any change when no Calibrator is set. When the audit trail is enabled, a
    ''' Modified entry with the module text is logged after the module is added.
    ''' </summary>
    Public Sub AddModuleToCalibrator(ByVal calModule As ValleRo.RenleRo.CalModule)
        If _Calibrator Is Nothing Then Return
        DbhCalibrator.AddModuleToCalibrator(calModule, _Calibrator, _session)

        If Session.AppSettings.AuditTrail.Enabled Then
            'Process Audit Trail
            _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(_Calibrator), Session.DbhCalibrator.ObjectKeyFieldValue(_Calibrator, _session), Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetuniversalText("ADD_INST_MODULE", "Add Installed Module"), "", calModule.ToString, False, 0, False)
        End If

    End Sub

    ''' <summary>
    ''' No Calibrator check is made before the removal. The audit entry reads _Calibrator for the
    ''' object name and key, so Calibrator should be set whenever the audit trail is enabled.
    ''' </summary>
    Public Sub RemoveModuleFromCalibrator(ByVal calModule As ValleRo.RenleRo.CalModule)
        DbhCalibrator.RemoveModuleFromCalibrator(calModule, _session)

        If Session.AppSettings.AuditTrail.Enabled Then
            'Process Audit Trail
            _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(_Calibrator), Session.DbhCalibrator.ObjectKeyFieldValue(_Calibrator, _session), Session.User.DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Session.UIText.GetuniversalText("REMOVE_INST_MODULE", "Remove Installed Module"), "", calModule.ToString, False, 0, False)
        End If

    End Sub

End Class
End Namespace
