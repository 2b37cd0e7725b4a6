' These interfaces set out the data-access contracts. IDbTblAdapBase holds the shared row
' operations that the device, leg-unit and production-line accessors all inherit. IFensaVikFacade
' brings together the authorization, system-table and enum access with transaction, concurrency,
' statistics and import-database members. The facade's partial class implements this interface and
' gives out accessors built against itself.
#Region "Imports"

Imports System.Data.Common
Imports ValtaRa
Imports ValleRo

#End Region 'Imports

#Region "Interfaces"

#Region "DAL-Level Interfaces"

#Region "IDbTblAdapBase"

''' <summary>
''' Delete and Update_Db take runOnImportDB and original_TID, while Insert and Update take only TID
''' and the new column values; every method returns an Integer.
''' </summary>
Public Interface IDbTblAdapBase
    Function Delete(ByVal runOnImportDB As Boolean, ByVal original_TID As Integer) As Integer

    ''' <summary>
    ''' MaxDuration_MIN is the only nullable parameter, so Nothing can be passed for it, while every
    ''' other integer value is required.
    ''' </summary>
    Function Insert(ByVal TID As Integer _
                    , ByVal Name As String _
                    , ByVal Code As String _
                    , ByVal Org_Group As Integer _
                    , ByVal Org_User As Integer _
                    , ByVal ActivityType As Integer _
                    , ByVal MaxDuration_MIN As Integer?) As Integer


    Function Update(ByVal TID As Integer _
                    , ByVal Name As String _
                    , ByVal Code As String _
                    , ByVal Org_Group As Integer _
                    , ByVal Org_User As Integer _
                    , ByVal ActivityType As Integer _
                    , ByVal MaxDuration_MIN As Integer?) As Integer


    ''' <summary>
    ''' Because it takes both original_TID and TID, a row can be matched by its old key while a new
    ''' TID is supplied among the values.
    ''' </summary>
    Function Update_Db(ByVal runOnImportDB As Boolean _
                      , ByVal original_TID As Integer _
                      , ByVal TID As Integer _
                      , ByVal Name As String _
                      , ByVal Code As String _
                      , ByVal Org_Group As Integer _
                      , ByVal Org_User As Integer _
                      , ByVal ActivityType As Integer _
                      , ByVal MaxDuration_MIN As Integer?) As Integer
End Interface

#End Region 'IDbTblAdapBase

#End Region 'DAL-Level Interfaces

#Region "DAL-Specific Interfaces"

#Region "DAXX"

''' <summary>
''' Because the interface inherits IDisposable, callers holding a facade are expected to dispose it.
''' </summary>
Public Interface IFensaVikFacade

#Region "Ensure Following Are In Sync!"

    ' >>>>>>>> These must be in sync!
    Inherits IFensaVikFacadeAuth
    Inherits IFensaVikFacadeSysTables
    ' >>>>>>>> ^^^^^^^^^^^^^^^^^^^^^^^

#End Region 'Ensure Following Are In Sync!

    Inherits IDisposable

#Region "System-Table Calls"

#Region " >>>>>>>> INTERFACES MUST BE KEPT IN SYNC! <<<<<<<< "

    Inherits IEnumDataAccessor

#End Region 'INTERFACES MUST BE KEPT IN SYNC!

#End Region 'System-Table Calls

    Function GetServerTimeZone() As UtcOffsetData

#Region "Import DB"

    ''' <summary>
    ''' This flag is set on the whole facade, whereas the IDbTblAdapBase methods take their own
    ''' runOnImportDB argument on each call.
    ''' </summary>
    Property UseImportDB As Boolean

#End Region 'Import DB

#Region "Query Execution Times"

    Function GetQueryStats() As IList(Of GenericQueryStats)
    Function GetAdapterStats() As IList(Of GenericAdapterStats)

#End Region 'Query Execution Times

#Region "Transaction Management"

    ''' <summary>
    ''' The isolation level is given when the transaction starts; CommitTrx or RollbackTrx ends it,
    ''' and InTrx reports whether one is open.
    ''' </summary>
    Sub BeginTrx(ByVal trxIsolationLevel As IsolationLevel)
    Sub CommitTrx()
    Sub RollbackTrx()

    Function InTrx() As Boolean

#End Region 'Transaction Management

#Region "Concurrency Management"

    Sub DoneEditing(ByVal originalUserName As String)
    Function UpdateClientRevisionNumbers() As Integer
    Sub ResetClientRevisionNumbers()

#End Region 'Concurrency Management

#Region "Traceability of privileged operations"

    Property ImpersonateUsername() As String

#End Region 'Traceability of privileged operations

End Interface

''' <summary>
''' The fill methods load rows into a DEVICEDataTable that the caller supplies and return an
''' Integer; ExecFillByGetByDevID narrows the fill by a string DEVID.
''' </summary>
Public Interface IDeviceDAX

    Inherits IDbTblAdapBase
    'ladataan kaikki ID osperjk laitteet 
    Function ExecFillByGetAllDEVsAndLines(ByVal dataTable As dsDevice.DEVICEDataTable) As Integer


    Function ExecFillByGetByDevID(ByVal dataTable As dsDevice.DEVICEDataTable _
                                    , ByVal DEVID As String) As Integer

End Interface

''' <summary>
''' This interface and IProdLineDAX add no members, so they expose only the shared row operations of
''' IDbTblAdapBase.
''' </summary>
Public Interface ILegUnitDAX

    Inherits IDbTblAdapBase

End Interface
Public Interface IProdLineDAX

    Inherits IDbTblAdapBase

End Interface
#End Region 'DAXX

#End Region 'DAL-Specific Interfaces

#End Region 'Interfaces
