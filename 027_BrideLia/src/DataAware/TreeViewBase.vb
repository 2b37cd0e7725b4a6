Imports System

Namespace DataAware

    '   Base class for treeview datasource objects.
    '    This base-class minamizes the need to repeat tests in all 
    '    inheriting classes. the GetNodes only starts asserting "parent" is "not nothing and a
    '    valid type" before calling the base class methods. Base class methods for this class
    '    then mainly do common resource test and timestamping.
    Public MustInherit Class TreeViewBase
        Inherits TreeSource

    '    Base class for objects which are dataaware. The class is abstract, but not
    '    that all its methods are declared abstract and virtual.

    '    The class handles common stuff that all sources implementig the
    '    ITreeDataSource should handle. This include error handling (when used together 
    '    with the class Session) and getting properly localized string resources (also used
    '    together with Session).


#Region "Constructors & Destructors & Disposal"

        ''' <summary>
        '''     Creates an instance of the TreeViewBase class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region "IDevFuncTreeDataSource"

        Public Overloads Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base()
            MyBase.GetNodes(parent)
            ' A missing session is reported before any query runs. A session that is set but not
            ' logged in goes to TestLogin instead, and its outcome decides whether the subclass
            ' continues.
            If _session Is Nothing Then
                Throw New System.Data.NoNullAllowedException(String.Concat("You must provide a session object to component ", Me.ToString))
            ElseIf Not (_session.SessionState = BrideLia.Session.SessionStates.LOGGED_IN) Then
                BrideLia.Session.TestLogin(_session)
            End If
            ' Subclasses call this only for the session checks and ignore the Nothing result.
            Return Nothing
        End Function

        ''' <summary>
        ''' This declaration overrides the base overload, so calls through ITreeDataSource reach
        ''' these checks and subclasses can override it in turn.
        ''' </summary>
        Public Overloads Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base, ByVal getAllData As Boolean) As ValleRo.RenleRo.Base()
            MyBase.GetNodes(parent)
            If _session Is Nothing Then
                Throw New System.Data.NoNullAllowedException(String.Concat("You must provide a session object to component ", Me.ToString))
            ElseIf Not (_session.SessionState = BrideLia.Session.SessionStates.LOGGED_IN) Then
                BrideLia.Session.TestLogin(_session)
            End If
            Return Nothing
        End Function
#End Region

    End Class

End Namespace
