Option Strict On

Namespace DataAware

    ''' <summary>
    '''     Business object that provides a list obtained from work order status list from
    '''     database.</summary>
    ''' <remarks>
    '''     This object can be used to supply a datagrid with data. </remarks>
    Public Class WorkOrderStatusList
        Inherits ListBase
#Region " Constructors "

        ''' <summary>
        '''     Creates a new instance of this object.</summary>
        ''' <remarks>
        '''     For use with Visual Studio.NET designer.</remarks>
        Public Sub New()
            ' The designer constructor passes Nothing, so GetObjects has no session until one is
            ' assigned through the Session property.
            Me.New(Nothing)
        End Sub

        ''' <summary>
        '''     Creates a new instance of this object.</summary>
        ''' <remarks>
        '''     For use in application code projects.</remarks>
        ''' <param name="session">
        '''     The session that the object should work in. </param>
        Public Sub New(ByVal session As DataAwareSession)
            ' ListBase stores the session field directly. This object is therefore neither
            ' registered with the session nor subscribed to its transaction events here.
            MyBase.New(session)
        End Sub

#End Region

        ''' <summary>
        ''' Gets objects of type work order status for storing in a list data source.
        ''' </summary>
        ''' <returns>
        ''' Work order status objects.
        ''' </returns>
        Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
            MyBase.GetObjects()
            ' A fresh list is fetched on every call and nothing is cached in this object.
            Return FensaVik.DbhCalProcedure.GetWorkOrderStatusList(True, Me._session)
        End Function
    End Class
End Namespace
