Imports System.Data.OleDb
Imports FensaVik
Imports HarmonyLib
Imports ValleRo
Imports ValleRo.AuditTrail

''' <summary>
''' A database step that fails reaches the caller of the data handler, so the caller rolls back
''' instead of going on as if the step had been done. No database answers here (Mono has no
''' OleDb), which is the failure the tests use.
''' </summary>
Public Class SwallowedDatabaseErrorTests

    ''' <summary>A session with no transaction pending.</summary>
    Private Class NoTransactionConnection
        Implements IDataConnection
        ''' <summary>
        ''' Returns Nothing, so a handler given this session has no OleDb connection to work with.
        ''' </summary>
        Public ReadOnly Property DbConnection As OleDbConnection Implements IDataConnection.DbConnection
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Nothing as well, which matches IsTransactionPending reporting False.
        ''' </summary>
        Public ReadOnly Property DbTransaction As OleDbTransaction Implements IDataConnection.DbTransaction
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Always False, so the session never appears to be inside a transaction.
        ''' </summary>
        Public Function IsTransactionPending() As Boolean Implements IDataConnection.IsTransactionPending
            Return False
        End Function
        ''' <summary>
        ''' Declared only because the interface requires them; nothing in this class ever raises
        ''' either event.
        ''' </summary>
        Public Event TransactionCommitted As EventHandler Implements IDataConnection.TransactionCommitted
        Public Event TransactionRollback As EventHandler Implements IDataConnection.TransactionRollback
        ''' <summary>
        ''' Commit and rollback do nothing. A failed step can therefore only show up as an exception
        ''' out of the handler, not as a rollback call.
        ''' </summary>
        Public Sub CommitTransaction() Implements IDataConnection.CommitTransaction
        End Sub
        Public Sub RollbackTransaction() Implements IDataConnection.RollbackTransaction
        End Sub
        ''' <summary>
        ''' Empty, so a login check returns without error.
        ''' </summary>
        Public Sub TestLogin() Implements IDataConnection.TestLogin
        End Sub
        ''' <summary>
        ''' Each of the three services getters returns Nothing.
        ''' </summary>
        Public Function GetInstrumentservices() As IInstrumentServices Implements IDataConnection.GetInstrumentservices
            Return Nothing
        End Function
        Public Function GetCalibratorServices() As ICalibratorServices Implements IDataConnection.GetCalibratorServices
            Return Nothing
        End Function
        Public Function GetHiddenFieldServices() As IHiddenFieldServices Implements IDataConnection.GetHiddenFieldServices
            Return Nothing
        End Function
    End Class

    ''' <summary>Every text is its default.</summary>
    Private Class DefaultTexts
        Implements IUIText
        ''' <summary>
        ''' Every overload returns sDefault for any key, so any text a handler builds from this
        ''' source is its own default string.
        ''' </summary>
        Public Function GetUniversalText(sKey As String, sDefault As String) As String Implements IUIText.GetUniversalText
            Return sDefault
        End Function
        Public Function GetUniversalText(sKey As String, sDefault As String, sClientSide As Boolean) As String Implements IUIText.GetUniversalText
            Return sDefault
        End Function
        Public Function GetMessageText(sKey As String, sDefault As String) As String Implements IUIText.GetMessageText
            Return sDefault
        End Function
        Public Function GetReportText(sKey As String, sDefault As String) As String Implements IUIText.GetReportText
            Return sDefault
        End Function
        Public Function GetMessageText(sKey As String, sDefault As String, arg1 As String) As String Implements IUIText.GetMessageText
            Return sDefault
        End Function
        Public Function GetDialogText(sKey As String, sDefault As String) As String Implements IUIText.GetDialogText
            Return sDefault
        End Function
        Public Function GetExistingFormText(sGroup As String, sKey As String, sDefault As String) As String Implements IUIText.GetExistingFormText
            Return sDefault
        End Function
    End Class

    ''' <summary>
    ''' Adds up the audit log rows handed to a registered client. The audit test expects the total
    ''' to stay at zero when the save fails.
    ''' </summary>
    Private Class RowsHandedToClient
        Implements IAuditTrailClient
        ''' <summary>
        ''' Running total summed over all HandleLogRows calls. It starts at zero.
        ''' </summary>
        Public Rows As Integer
        Public Sub HandleLogRows(logRows As AuditLogRowCollection, bURights As Boolean) Implements IAuditTrailClient.HandleLogRows
            Rows += logRows.Count
        End Sub
    End Class

    ''' <summary>
    ''' Mono cannot build the OleDb commands of the handlers' designer code. Without them every
    ''' database step of the handler fails, as with a lost connection.
    ''' </summary>
    Private Shared Function SkipDesignerCommands() As Boolean
        ' Used as a Harmony prefix. Returning False skips the patched original method, so the
        ' designer's command setup never runs.
        Return False
    End Function

    ''' <summary>
    ''' Installs SkipDesignerCommands as a prefix on each named method of handler, all under one
    ''' Harmony id. The caller must call UnpatchAll with that same id in a Finally block, because a
    ''' Harmony patch stays in force for every later test in the process.
    ''' </summary>
    Private Shared Function PatchDesignerCommands(ByVal handler As Type, ByVal ParamArray methods As String()) As Harmony
        Dim harmony As New Harmony("SwallowedDatabaseErrorTests")
        For Each method In methods
            harmony.Patch(AccessTools.Method(handler, method), New HarmonyMethod(GetType(SwallowedDatabaseErrorTests), "SkipDesignerCommands"))
        Next
        Return harmony
    End Function

    <Fact>
    Public Sub AuditEntryThatCannotBeSavedStopsTheChange()
        ' Only InitializeComponent is skipped, so DbhAuditTrail is constructed without its OleDb
        ' commands.
        Dim harmony As Harmony = PatchDesignerCommands(GetType(DbhAuditTrail), "InitializeComponent")
        Try
            Dim client As New RowsHandedToClient
            Using auditTrail As New DbhAuditTrail(New NoTransactionConnection, New DefaultTexts, "1.0",
                                                  Function() True, Function() DbhAuditTrail.TimeFormatStates.CLIENT, Function() False)
                ' The client is registered before the call, so any rows the handler passed on to
                ' clients would be counted.
                auditTrail.RegisterClient(client)

                ' The failed save must come out of ProcessAuditTrailLog as a
                ' BxErrorMessageException rather than as a normal return.
                Dim ex = Assert.Throws(Of BxErrorMessageException)(
                    Sub() auditTrail.ProcessAuditTrailLog("Device", "D-100", 0, "", "Created", "", "", "", "", "", False))
                Assert.Equal("Could not save to Audit Trail, see Event Log for more information!", ex.Message)
                ' Zero rows reached the client, so a save that failed is not passed on to clients
                ' as logged.
                Assert.Equal(0, client.Rows)
            End Using
        Finally
            ' Runs even when an assertion fails, so later tests see the original methods.
            harmony.UnpatchAll("SwallowedDatabaseErrorTests")
        End Try
    End Sub

    <Fact>
    Public Sub HiddenFieldsThatCannotBeSavedAreNotReportedSaved()
        ' Both InitializeComponent and InitializeCachedComponent are skipped before
        ' DbhHiddenFields is constructed.
        Dim harmony As Harmony = PatchDesignerCommands(GetType(DbhHiddenFields), "InitializeComponent", "InitializeCachedComponent")
        Try
            Using hiddenFields As New DbhHiddenFields(New NoTransactionConnection)
                ' Any exception type passes. The test only requires that the failure reaches the
                ' caller instead of the save being reported as done.
                Assert.ThrowsAny(Of Exception)(
                    Sub() hiddenFields.SetHiddenFieldsListForTable("DEVICE", New ArrayList From {"SERNO", "STATUS"}))
            End Using
        Finally
            harmony.UnpatchAll("SwallowedDatabaseErrorTests")
        End Try
    End Sub

    <Fact>
    Public Sub SensorNameThatCannotBeLookedUpIsNotReportedFree()
        ' No patch is needed here. The lookup against a session with no connection must throw
        ' rather than return an answer, so a lookup that never happened is not read as the name
        ' being free.
        Assert.ThrowsAny(Of Exception)(
            Function() DbhFunction.CVDSensorNameExists("Pt100 custom", 0, New NoTransactionConnection))
    End Sub

End Class
