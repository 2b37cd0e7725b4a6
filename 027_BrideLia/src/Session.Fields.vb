' The part of Session that Session.vb and DataAwareSession use and do not hold: the session
' states, the INFO lock columns, the delegates of its events, the connection object and the
' data-access handlers that DataAwareSession creates at login.
Partial Public MustInherit Class Session

    ''' <summary>
    ''' The version of the database that this server works with (INFO.VERSION); the last step of
    ''' DbhDBConversion.ConvertDatabase.
    ''' </summary>
    Public Const DATABASE_VERSION As String = "1.32"

    Public Enum SessionStates
        INITIAL_STATE
        LOGGED_IN
        LOGGED_OUT
    End Enum

    ''' <summary>
    ''' The lock columns of the INFO table; ReserveDataBase and ReleaseDataBase use the name as the
    ''' column name.
    ''' </summary>
    Public Enum dblocks
        DBLOCKFUNCTION
        DBLOCKPROCEDURE
        DBLOCKRESULT
        Locations
        InstrumentsAndCalibrators
        SP
        newfunc
        UDFunctTfnPointstable
    End Enum

    Protected Friend serverDbConnectionObject As ValleRo.Connection

    Private aliveTimer As System.Timers.Timer
    Private randNum As Integer
    Private randNumFunc As Integer
    Private randNumProc As Integer
    Private randNumRes As Integer

    Friend DbhGeneral As FensaVik.DbhGeneral
    Friend DbhDBConversion As FensaVik.DbhDBConversion
    Friend DbhAuditTrail As FensaVik.DbhAuditTrail
    Friend DbhCalProcedure As FensaVik.DbhCalProcedure
    Friend DbhFunction As FensaVik.DbhFunction
    Friend DbhDevice As FensaVik.DbhDevice
    Friend DbhPosition As FensaVik.DbhPosition
    Friend DbhPlant As FensaVik.DbhPlant
    Friend DbhModel As FensaVik.DbhModel
    Friend DbhUser As FensaVik.DbhUser
    Friend DbhSet As FensaVik.DbhSet
    Friend DbhResult As FensaVik.DbhResult
    Friend DbhCalibrator As FensaVik.DbhCalibrator
    Friend DbhSignature As FensaVik.DbhSignature
    Friend DbhWorkOrder As FensaVik.DbhWorkOrder
    Friend DbhHiddenFields As FensaVik.DbhHiddenFields

End Class

Public Delegate Sub SessionListChangedEventHandler(ByVal sessionList As ArrayList, ByVal session As Session, ByVal isLogin As Boolean)
Public Delegate Sub TransactionStartedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
Public Delegate Function SessionCreator(ByVal client As ValleRo.IClient) As Session

Namespace DataAware
    Partial Public NotInheritable Class DataAwareSession
        Private _instrumentServices As InstrumentServices
        Private _calibratorServices As CalibratorServices
    End Class
End Namespace
