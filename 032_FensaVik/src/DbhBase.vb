Imports System.ComponentModel
Imports BwDbCache
Imports GallaVik
Imports AldeNex
Imports AldeNex.SqlHelper
Imports ValtaRa.Resources
Imports ValtaRa.Contracts.Enterprise
Imports SysEnt = ValtaRa.Contracts.Enterprise
Imports ValtaRa.Contracts.Person
Imports ValtaRa.Contracts.HumanResources
Imports SysHR = ValtaRa.Contracts.HumanResources
Imports ValtaRa.Contracts.Production
Imports ValtaRa.Contracts.Purchasing
Imports ValtaRa.Contracts.Sales
Imports ValtaRa.Objects
Imports ValtaRa.Objects.Person
Imports ValtaRa.Objects.HumanResources

''' <summary>
''' Base for the data access components, holding the shared data source connection and the remoting
''' lifetime of each instance.
''' </summary>
Public Class DbhBase
    Inherits System.ComponentModel.Component

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first so the component is built before the container
        ' takes ownership.
        MyClass.New()
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#Region " PROTECTED "
    Private _dataConnection As ValleRo.IDataConnection 'Conexión a la fuente de datos.
    Protected Property DataConnection() As ValleRo.IDataConnection
        Get
            Return _dataConnection
        End Get
        Set(ByVal Value As ValleRo.IDataConnection)
            _dataConnection = Value
        End Set
    End Property


    'Tiempo de vida de los DAL. Así sólo se destruyen pasado un tiempo.
    Public Overrides Function InitializeLifetimeService() As Object
        Dim lease As System.Runtime.Remoting.Lifetime.ILease = _
            CType(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)

        ' Lease values can only be set while the lease is still Initial; setting them later throws
        ' a RemotingException.
        If lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
            lease.InitialLeaseTime = TimeSpan.FromSeconds(4 * 60)   'Tiempo de vida
            ' Sponsors get 30 seconds to answer before an expiring lease is dropped.
            lease.SponsorshipTimeout = TimeSpan.FromSeconds(30)     'Tiempo de espera de patrocinadores
            ' Each call raises the remaining lease time to at least six minutes, never lowering
            ' it.
            lease.RenewOnCallTime = TimeSpan.FromSeconds(6 * 60)     'Tiempo que renueva el alquiler
        End If
        Return lease
    End Function
#End Region
End Class
