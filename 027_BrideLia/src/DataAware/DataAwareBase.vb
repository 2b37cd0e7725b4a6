Option Strict On

Imports System
Imports System.ComponentModel

Namespace DataAware

    '    Base class for objects which are dataaware.
    '    The class is abstract, but not that all its methods are declared abstract
    '    and virtual.
    '    The class handles common stuff that all dataaware classes should handle. This
    '    includes error handling (when used together with the class Session) and getting
    '    properly localized string resources (also used together with Session).
    '    
    '    A note on the base class for the data aware objects in this library:
    '      The normal approach to implement data aware object support in the Aldero environment
    '      is to implement a new class that inherits this base class (DataAwareBase).
    '      There's frequently no usable, predefined functionality in this class, so call
    '      to base class functionality can be avoided (but since the class is abstract it
    '      is by definition never instantiated).
    '      In normal, as well as special situations, the base class can be used directly
    '      to inherit from, however, when functionality defined in specialized subclasses
    '      are of interest.
    '      The following classes uses the base class directly (Does not sublcass):
    '         IListDataSource
    '         ITextDataSource
    '         ITreeDataSource
    '         IUnknownObject
    '         IValidationObject
    '         IDtView
    '         IResult
    '
    '
    <ToolboxItem(False)> _
    Public MustInherit Class DataAwareBase
        Inherits Component
        Implements ValleRo.IDataAware
        '-------------------------------------------
        ' Instance data
        '-------------------------------------------
        Private _clientSideControl As ValleRo.IDataAwareClientControl
        ''' <summary>
        ''' While frozen, OnForceUpdate only records in _updateRequired that an update was
        ''' requested.
        ''' </summary>
        Private _updatesFrozen As Boolean
        Private _updateRequired As Boolean
        ''' <summary>
        ''' Starts at construction time, so a new object reports its creation time as the last
        ''' source change.
        ''' </summary>
        Private _SourceDataChangedTimeStamp As DateTime = DateTime.Now

#Region "Constructors & Disposal"

        ''' <summary>
        '''     Creates an instance of the DataAwareBase class.</summary>
        Public Sub New()
            System.Console.WriteLine("Created: " + Me.ToString + " - " + DateTime.Now.ToLongTimeString)
        End Sub

        ''' <summary>
        '''     Overridden Dispose method which do the common work and then calls the baseclass
        ''' .Dispose method.</summary>
        ''' <param name="disposing">
        '''     The boolean value determining if instance is disposing.</param>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                System.Console.WriteLine("Disposed: " + Me.ToString + " - " + DateTime.Now.ToLongTimeString)
            End If

            ' This cleanup runs whether or not disposing is True, so a Dispose(False) also
            ' unregisters from the session.
            If Not _session Is Nothing Then
                ' Clean up from session and forms session specific data
                _session.UnRegisterObject(Me)
                ' Handlers must be removed with the same delegates the Session setter added.
                ' Otherwise the session keeps referencing and calling this object.
                RemoveHandler _session.TransactionStarted, AddressOf Session_TransactionStarted
                RemoveHandler _session.TransactionCommitted, AddressOf Session_TransactionEnded
                RemoveHandler _session.TransactionRollback, AddressOf Session_TransactionEnded
                ' With the session cleared, later OnForceUpdate calls never reach the client.
                _session = Nothing
            End If

            ' Must always be called when inheriting from Component 
            MyBase.Dispose(disposing)

        End Sub

#End Region

#Region "Data Awareness"

        ''' <summary>
        '''     Registers a client side counterpart to this object.</summary>
        ''' <param name="clientSideControl">
        '''     The interface expected to be implemented by the client side counterpart.</param>
        Public Sub RegisterClient(ByVal clientSideControl As ValleRo.IDataAwareClientControl) Implements ValleRo.IDataAware.RegisterClient
            ' Only one client is kept: a second registration replaces the first, and Nothing
            ' detaches it.
            _clientSideControl = clientSideControl
        End Sub

        ''' <summary>
        '''     Forces an update of the client side counterpart.</summary>
        Public Sub SignalUpdate() Implements ValleRo.IDataAware.SignalUpdate
            OnForceUpdate()
        End Sub

        ''' <summary>
        '''     When called, freezes all updates to the client.</summary>
        ''' <remarks>
        '''     When calling FreezeUpdates, the object most automatically ensure that any old
        '''     update requess after a call to the AllowUpdates method also calls this method
        '''     when the AllowUpwith the doOldUpdates set to TRUE.</remarks>
        Public Sub FreezeUpdates() Implements ValleRo.IDataAware.FreezeUpdates
            ' Freezing does not nest. A single AllowUpdates call unfreezes, however many
            ' FreezeUpdates calls came before it.
            _updatesFrozen = True
        End Sub

        ''' <summary>
        '''     If updates was previously not allowed (after FreezeUpdates has been called)
        '''     If updates has been stopped after calling FreezeUpdates, it should be initiated
        '''     by calling this method.</summary>
        ''' <param name = "doOldUpdates">
        ''' Determines if old updates should be forced immediately. If set to FALSE the
        ''' flagging of old updates are muted.</param>
        Public Sub AllowUpdates(ByVal doOldUpdates As Boolean) Implements ValleRo.IDataAware.AllowUpdates
            ' The pending flag is cleared in every case. With doOldUpdates False, a request made
            ' while frozen is dropped.
            _updatesFrozen = False
            If _updateRequired And doOldUpdates Then
                OnForceUpdate()
            End If
            _updateRequired = False
        End Sub

#End Region

        ''' <summary>
        ''' A transaction start freezes updates. Commit and rollback both resume and deliver any
        ''' pending update once, so a transaction causes at most one client refresh.
        ''' </summary>
        Private Sub Session_TransactionStarted(ByVal sender As Object, ByVal e As EventArgs)
            FreezeUpdates()
        End Sub

        Private Sub Session_TransactionEnded(ByVal sender As Object, ByVal e As EventArgs)
            AllowUpdates(True)
        End Sub

        ''' <summary>
        '''     Gets the current servertimestamp.</summary>
        ''' <returns>
        '''     Returns the servertimestamp.</returns>
        ''' <remarks>
        '''     This method must be overridden to deliver true servertimestamp (instead of just
        '''     using DateTime.Now). Serial number of requests to the server uses to prevent
        '''     updating data fielda from old requested results must use true servertimestamp in
        '''     the calculation, preferabley synchronized with the true time at the databaseserver.</remarks>
        Public Overridable Function GetServerTimeStamp() As DateTime Implements ValleRo.IDataAware.GetServerTimeStamp
            ' Returns the local clock of the process running this object.
            Return DateTime.Now
        End Function

        ''' <summary>
        '''     Updates the timestamp of source data changed.
        ''' </summary>
        Public Property SourceDataChangedTimeStamp() As DateTime Implements ValleRo.IDataAware.SourceDataChangedTimeStamp
            Get
                Return _SourceDataChangedTimeStamp
            End Get
            Set(ByVal Value As DateTime)
                ' Only update the timestamp
                _SourceDataChangedTimeStamp = Value
            End Set
        End Property

        ''' <summary>
        '''     Signals to active clients that source data has changed.</summary>
        ''' <remarks>
        '''     Only updates the SourceDataChangedTimeStamp property. If the client takes notice
        '''     of this change is up to the client.</remarks>
        Protected Sub OnSourceDataChanged()
            System.Console.WriteLine(Me.ToString + " -> SourceDataChanged()")
            ' Only the timestamp changes; the client is not called. Use OnForceUpdate to push a
            ' refresh.
            _SourceDataChangedTimeStamp = DateTime.Now
        End Sub

        ''' <summary>
        '''     Signals to the client side conterpart to update.</summary>
        Protected Overridable Sub OnForceUpdate()
            ' Requests made while frozen are remembered. Without a client or session, a request is
            ' dropped and not marked pending.
            If _updatesFrozen Then
                _updateRequired = True
            ElseIf Not _clientSideControl Is Nothing AndAlso Not _session Is Nothing Then
                ' When server callbacks are not allowed, the request is discarded and is not kept
                ' as pending.
                If _session.IsServerCallBacksAllowed Then
                    _clientSideControl.ForceUpdate()
                Else
                    ' Do not call client which may be on the client browser or in a client thread
                End If
            End If
        End Sub

#Region "Session controll"

        ''' <summary>
        '''     Session object that this object should work in.</summary>
        <Browsable(False)> _
        Public Overridable Property Session() As DataAwareSession
            Get
                Return _session
            End Get
            Set(ByVal Value As DataAwareSession)

                'hindra att session nollas..
                If Value Is Nothing Then
                    ' Assigning Nothing leaves the object unchanged, with the session already set.
                    Exit Property
                End If

                If Value.SessionState <> BrideLia.Session.SessionStates.LOGGED_IN Then
                End If

                ' Registration and transaction subscriptions happen only in this setter. Code that
                ' assigns _session directly skips both.
                _session = Value
                _session.RegisterObject(Me)

                AddHandler _session.TransactionStarted, AddressOf Session_TransactionStarted
                AddHandler _session.TransactionCommitted, AddressOf Session_TransactionEnded
                AddHandler _session.TransactionRollback, AddressOf Session_TransactionEnded
            End Set
        End Property

#End Region

#Region "Member data"

        ''' <summary>
        '''     Session object that this object should work in.</summary>
        Protected _session As DataAwareSession

#End Region

#Region "Lifetimeservice handling"

        ''' <summary>
        '''     Initializes lifetimeservice for dataaware objects.</summary>
        ''' <returns>
        '''     Returns the lifetimeservice as an object.</returns>
        ''' <remarks>
        '''     Call this from a derived class to properly initialize the lifetimeservice
        '''     when marshalled objects need long lifetime without activity.
        '''     
        '''     The MSDN documentation for the Initialize method on a ILease object says:
        '''     InitialLeaseTime Parameter
        '''     Type: System.TimeSpan
        '''     A TimeSpan that indicates the initial lease time for a new remote object lifetime.
        '''     The default value is five minutes. A value of zero results in a lease with an infinite
        '''     lifetime. Use InfiniteTimeSpan to implement an infinite lease time within a TimeSpan
        '''     variable.</remarks>
        Public Overrides Function InitializeLifetimeService() As Object
            Dim ilease As System.Runtime.Remoting.Lifetime.ILease = CType(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)
            ' Lease properties can only be changed while the lease is still in the Initial state.
            ' They are therefore set once, on first activation.
            If ilease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
                ' An idle object expires 240 s after activation. Each call extends the remaining
                ' lease to at least 360 s, so a call at 100 s keeps it alive until at least 460 s.
                ' Sponsors get 60 s to answer a renewal request.
                ilease.InitialLeaseTime = TimeSpan.FromSeconds(240)
                ilease.SponsorshipTimeout = TimeSpan.FromSeconds(60)
                ilease.RenewOnCallTime = TimeSpan.FromSeconds(360)
            End If
            Return ilease
        End Function

#End Region

    End Class

End Namespace
