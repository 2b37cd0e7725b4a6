Imports System


Namespace DataAware

    '    Base class for objects which are dataaware. The class is abstract, but not
    '    that all its methods are declared abstract and virtual.
    '    
    '    The class handles common stuff that all sources implementig the
    '    ITreeDataSource should handle. This include error handling (when used together 
    '    with the class Session) and getting properly localized string resources (also used
    '    together with Session).
    '
    ' Design note:    
    '   GetNodes;
    '    2 1  n  
    '    - 
    '   GetMoreNodes;
    '    int lastIndex            -1 no more, more othewise
    '    bool getAllData(bool)    2 object returned else 1 object

    Public MustInherit Class TreeSource
        Inherits DataAwareBase
        Implements ValleRo.ITreeDataSource


#Region "Constructors & Destructors & Disposal"

        ''' <summary>
        '''     Creates an instance of the TreeSource class.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub


#End Region

#Region "ITreeDataSource"

        ''' <summary>
        '''     Gets child nodes to a parent node.
        '''     This method should be overridden by the classes that inherit.
        ''' </summary>
        ''' <param name = "parent">
        ''' The parent node for which child nodes are requested.
        ''' If 'parent' is null, then nodes representing roots are requested.
        ''' </param>
        ''' <returns>All child nodes to the parent node as RenleRo's.</returns>
        Public Overridable Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base() Implements ValleRo.ITreeDataSource.GetNodes
            ' Only the two-argument overload is bound to ITreeDataSource.GetNodes. Calls made
            ' through the interface reach this one-argument version only if a subclass forwards to
            ' it.
            Return Nothing
        End Function

        ''' <summary>
        '''     Gets child nodes to a parent node.
        '''     This method should be overridden by the classes that inherit.
        ''' </summary>
        ''' <param name = "parent">
        ''' The parent node for which child nodes are requested.
        ''' If 'parent' is null, then nodes representing roots are requested.
        ''' </param>
        ''' <returns>All child nodes to the parent node as RenleRo's.</returns>
        ''' <remarks>
        '''     To be able to always be able to detect a "more flagged" node (if more than max
        '''     siblings refer to the same parent) the GetnodeS() method should not support the
        '''     filtering of data on recognition of the more flagged node. The complexity of this
        '''     function is then that a new call to GetNodes with a flagged more-node, and the
        '''     next available node to fetch informaiton about a return flagged node to show.
        '''     The structure to search for the first temporary sibling node, and the use of the
        '''     "not too old" recognition of the GetNode return value for a flagged GetMoreNodes
        '''     tree node might be a good way to implement this network. A node is an orphan if
        '''     it's parent is GrandSon or sucessor to the flagged node as this is a recognition
        '''     of when a more-flagged node don't exists any longer. The storage of grandsons on
        '''     the client side might have to be a restricted process (as for example only one
        '''     generation far away from existing siblings to any (then expired) more-flagged
        '''     nodes or generally to a volume set by the datasource.</remarks>
        Public Overridable Function GetNodes(ByVal parent As ValleRo.RenleRo.Base, ByVal getAllData As Boolean) As ValleRo.RenleRo.Base() Implements ValleRo.ITreeDataSource.GetNodes
            ' Returns Nothing, which callers see the same as "no child nodes".
            Return Nothing
        End Function

        Public Overridable Function GetMoreNodes(ByVal lastNodeIndex As Integer) As ValleRo.RenleRo.Base() Implements ValleRo.ITreeDataSource.GetMoreNodes
            ' Throws unless a subclass overrides it. DevQueryResultTreeView does override it.
            Throw New NotImplementedException
        End Function

        Public Overridable Function GetAllNodes() As ValleRo.RenleRo.Base() Implements ValleRo.ITreeDataSource.GetAllNodes
            ' No subclass here overrides this, so calls through the interface always throw.
            Throw New NotImplementedException
        End Function


#End Region

    End Class

End Namespace
