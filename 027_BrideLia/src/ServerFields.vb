' The fields and helpers that the partial classes below use and that no other piece holds:
' the session each service object is created for, and the settings store of AppSettings.

Partial Public Class InstrumentServices
    Private _session As DataAware.DataAwareSession
End Class

Partial Public Class AppSettings
    Private _session As DataAware.DataAwareSession
    ''' <summary>
    ''' The session whose user has the settings open for editing; one at a time for the whole server.
    ''' </summary>
    Private Shared editOwner As DataAware.DataAwareSession

    Private Shared Function LoadObject(ByVal objType As Type, ByVal dbConnection As System.Data.OleDb.OleDbConnection) As Object
        Return Config.LoadObject(objType, dbConnection)
    End Function

    Private Shared Sub SaveGlobalData(ByVal objSave As Object, ByVal dbConnection As System.Data.OleDb.OleDbConnection)
        Config.SaveGlobalData(objSave, dbConnection)
    End Sub
End Class

Partial Public Class ReportLayout
    Private _session As DataAware.DataAwareSession
End Class

Partial Public Class UIChangesToAT
    Private _session As Session
End Class
