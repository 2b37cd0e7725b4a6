' Reads and maintains calibration result events kept in EVENTHISTORY and its related history
' tables over OleDb. GetResultsByFunc turns the event rows of a position or device function into
' Result objects, each with a display title, an icon and a lock status. The join methods attach a
' device function's latest unjoined calibration event to a position: they rewrite EVENTHISTORY and
' snapshot the current POSITION row into POSITIONHISTORY. The delete methods first write an audit
' record whose text ObjectKeyFieldValue builds, then remove the event's rows child-first across
' many tables. The designer-built commands are instance fields, and each method sets their
' Connection, Transaction and parameters again before running them, so calls on one instance share
' that command state.
Imports System.Text
Imports ValleRo
Imports ValleRo.DateTimeHandler
Imports ValleRo.RenleRo
Imports ValleRo.AuditTrail
Imports System.Data
Imports System.Data.OleDb

Imports AldeNex
Imports ValleRo.Helpers
Imports ElreTix


''' <summary>
''' A designer component: the parameterless constructor builds the shared OleDb commands, and the
''' other constructors chain to it before storing their collaborators.
''' </summary>
Public Class DbhResult
    Inherits DbhBase

    Dim dbhPlant As DbhPlant
    ''' <summary>
    ''' Supplies the localized "As Left" and "As Found" captions used in the repeat-level key text.
    ''' </summary>
    Dim uiText As IUIText
    ''' <summary>
    ''' Maps a plant code to the readable plant path that is written into
    ''' POSITIONHISTORY.PLANTSTRUCTURE when a calibration is joined to a position.
    ''' </summary>
    Dim getFriendlyPlantPathByPlantCode As GetFriendlyPlantPathByPlantCodeDelegate
    Protected WithEvents cmdIsEventResultApproved As OleDbCommand
    Protected WithEvents cmdGetProcCodesForEvent As OleDbCommand
    ''' <summary>
    ''' Receives one record per deleted event, written before any rows are removed.
    ''' </summary>
    Dim auditTrailLog As IAuditTrailEmbedder
    ''' <summary>
    ''' Invoked each time a timestamp is formatted, so the current show-UTC-offset setting is read
    ''' on every call rather than stored once.
    ''' </summary>
    Dim _getShowUtcOffset As GetShowUtcOffsetDelegate

    ''' <summary>
    ''' Chains through New(dataConnection) and then New(), so InitializeComponent has already
    ''' created the command objects before these collaborators are stored.
    ''' </summary>
    Public Sub New(ByVal getFriendlyPlantPathByPlantCode As GetFriendlyPlantPathByPlantCodeDelegate, dataConnection As IDataConnection, auditTrailLog As IAuditTrailEmbedder, uiText As IUIText, showUtcOffset As GetShowUtcOffsetDelegate)
        MyClass.New(dataConnection)
        dbhPlant = dbhPlant
        Me.uiText = uiText
        Me.auditTrailLog = auditTrailLog
        Me.getFriendlyPlantPathByPlantCode = getFriendlyPlantPathByPlantCode
        _getShowUtcOffset = showUtcOffset
    End Sub

    ''' <summary>
    ''' Runs the designer initialization first and then sets DataConnection, which the
    ''' single-argument query methods use for their connection and transaction.
    ''' </summary>
    Public Sub New(dataConnection As IDataConnection)
        Me.New
        Me.DataConnection = dataConnection
    End Sub

    Public Property UserCode As Integer

    ''' <summary>
    ''' Lets the designer host own the component; Container must not be Nothing, because Add is
    ''' called on it directly.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose(True), not when the
        ' finalizer runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    Protected WithEvents cmdGetResultsByPosFunc As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Serves only as the initial connection of the designer commands; each method that runs one of
    ''' them sets Connection and Transaction first.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdGetResultsByDevFunc As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertPosHistory As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdSelectOrigPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUnreferencedEvents As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCertificateNumber As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetLinkedPosFunc As System.Data.OleDb.OleDbCommand
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhResult))
        Me.cmdGetResultsByPosFunc = New System.Data.OleDb.OleDbCommand()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetResultsByDevFunc = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertPosHistory = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectOrigPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetUnreferencedEvents = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCertificateNumber = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLinkedPosFunc = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsEventResultApproved = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetProcCodesForEvent = New System.Data.OleDb.OleDbCommand()
        '
        'cmdGetResultsByPosFunc
        '
        Me.cmdGetResultsByPosFunc.CommandText = resources.GetString("cmdGetResultsByPosFunc.CommandText")
        Me.cmdGetResultsByPosFunc.Connection = Me.OleDbConnection1
        Me.cmdGetResultsByPosFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\CMXSQLEXPRESS12;Persist Security Info=Tru" &
    "e;User ID=sa;Initial Catalog=ELVILIX_Demo_Database"
        '
        'cmdGetResultsByDevFunc
        '
        Me.cmdGetResultsByDevFunc.CommandText = resources.GetString("cmdGetResultsByDevFunc.CommandText")
        Me.cmdGetResultsByDevFunc.Connection = Me.OleDbConnection1
        Me.cmdGetResultsByDevFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdInsertPosHistory
        '
        Me.cmdInsertPosHistory.CommandText = resources.GetString("cmdInsertPosHistory.CommandText")
        Me.cmdInsertPosHistory.Connection = Me.OleDbConnection1
        Me.cmdInsertPosHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"), New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"), New System.Data.OleDb.OleDbParameter("LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, "LOCATION"), New System.Data.OleDb.OleDbParameter("PRIMMODEL", System.Data.OleDb.OleDbType.VarWChar, 100, "PRIMMODEL"), New System.Data.OleDb.OleDbParameter("SECNDMODEL", System.Data.OleDb.OleDbType.VarWChar, 100, "SECNDMODEL"), New System.Data.OleDb.OleDbParameter("TERTMODEL", System.Data.OleDb.OleDbType.VarWChar, 100, "TERTMODEL"), New System.Data.OleDb.OleDbParameter("PMEDCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PMEDCODE"), New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"), New System.Data.OleDb.OleDbParameter("WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDER"), New System.Data.OleDb.OleDbParameter("PLANTSTRUCTURE", System.Data.OleDb.OleDbType.VarWChar, 1000, "PLANTSTRUCTURE"), New System.Data.OleDb.OleDbParameter("OWNERPERSON", System.Data.OleDb.OleDbType.VarWChar, 64, "OWNERPERSON"), New System.Data.OleDb.OleDbParameter("OWNERGROUP", System.Data.OleDb.OleDbType.VarWChar, 64, "OWNERGROUP"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"), New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"), New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"), New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"), New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"), New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5")})
        '
        'cmdSelectOrigPosition
        '
        Me.cmdSelectOrigPosition.CommandText = resources.GetString("cmdSelectOrigPosition.CommandText")
        Me.cmdSelectOrigPosition.Connection = Me.OleDbConnection1
        Me.cmdSelectOrigPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetUnreferencedEvents
        '
        Me.cmdGetUnreferencedEvents.CommandText = "SELECT EVENTCODE, DEVFUNCCODE, POSFUNCCODE FROM EVENTHISTORY WHERE (DEVFUNCCODE IS" &
    " NULL) AND (POSFUNCCODE IS NULL)"
        Me.cmdGetUnreferencedEvents.Connection = Me.OleDbConnection1
        '
        'cmdGetCertificateNumber
        '
        Me.cmdGetCertificateNumber.CommandText = "SELECT CERTIFICATENO FROM EVENTHISTORY WHERE (EVENTCODE = ?)"
        Me.cmdGetCertificateNumber.Connection = Me.OleDbConnection1
        Me.cmdGetCertificateNumber.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetLinkedPosFunc
        '
        Me.cmdGetLinkedPosFunc.CommandText = "SELECT POSFUNCCODE FROM JOINT WHERE (DEVFUNCCODE = ?) AND (POSCODE = ?)"
        Me.cmdGetLinkedPosFunc.Connection = Me.OleDbConnection1
        Me.cmdGetLinkedPosFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdIsEventResultApproved
        '
        Me.cmdIsEventResultApproved.CommandText = "SELECT        SIGNSTATUSCODE FROM            SIGNATURE WHERE        (EVENTCODE = ?) A" &
    "ND (ISAPPROVED = 1)"
        Me.cmdIsEventResultApproved.Connection = Me.OleDbConnection1
        Me.cmdIsEventResultApproved.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetProcCodesForEvent
        '
        Me.cmdGetProcCodesForEvent.CommandText = resources.GetString("cmdGetProcCodesForEvent.CommandText")
        Me.cmdGetProcCodesForEvent.Connection = Me.OleDbConnection1
        Me.cmdGetProcCodesForEvent.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})

    End Sub

    ''' <summary>
    ''' Runs on this object's own DataConnection and its current transaction.
    ''' </summary>
    Public Overloads Function GetResultsByFunc(ByVal funcObj As FuncBase, ByVal includeCalHistory As Boolean) As Result()
        Return GetResultsByFunc(funcObj, includeCalHistory, Me.DataConnection.DbConnection, Me.DataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' funcObj must be a PosFunc or a DevFunc. For any other type no command runs, Reader stays
    ''' Nothing, and Reader.Read fails.
    ''' </summary>
    Public Overloads Function GetResultsByFunc(ByVal funcObj As FuncBase, ByVal includeCalHistory As Boolean, ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction) As Result()
        Dim results As New ArrayList()
        Dim Reader As IDataReader = Nothing
        Try

            If TypeOf funcObj Is PosFunc Then
                cmdGetResultsByPosFunc.Connection = dbConn
                cmdGetResultsByPosFunc.Transaction = dbTrans
                ' FuncCode fills the single POSFUNCCODE parameter; the command text comes from the
                ' resource file.
                cmdGetResultsByPosFunc.Parameters("POSFUNCCODE").Value = funcObj.FuncCode
                If includeCalHistory Then
                    ' SingleResult returns every row of the query, so all events of the function
                    ' are listed.
                    Reader = cmdGetResultsByPosFunc.ExecuteReader(CommandBehavior.SingleResult)
                Else
                    Try
                        ' Without history, SingleRow limits the result to the first row of the
                        ' query. An OleDbException while opening the reader yields an empty array
                        ' instead of an error.
                        Reader = cmdGetResultsByPosFunc.ExecuteReader(CommandBehavior.SingleRow)
                    Catch ex As OleDbException
                        Return CType(results.ToArray(GetType(Result)), Result())
                    End Try
                End If
            ElseIf TypeOf funcObj Is DevFunc Then
                cmdGetResultsByDevFunc.Connection = dbConn
                cmdGetResultsByDevFunc.Transaction = dbTrans
                cmdGetResultsByDevFunc.Parameters("DEVFUNCCODE").Value = funcObj.FuncCode
                If includeCalHistory Then
                    Reader = cmdGetResultsByDevFunc.ExecuteReader(CommandBehavior.SingleResult)
                Else
                    Try
                        ' Same rule as the position branch: at most one row, and an empty array if
                        ' opening the reader throws.
                        Reader = cmdGetResultsByDevFunc.ExecuteReader(CommandBehavior.SingleRow)
                    Catch ex As OleDbException
                        Return CType(results.ToArray(GetType(Result)), Result())
                    End Try
                End If
            End If

            While Reader.Read()
                Dim resultObj As Result = Nothing

                ' Builds the node title from EVENTTIME together with UTCTIME, the current
                ' show-offset setting, and the row's SHOWDATEONLY flag.
                Dim resultTitle As String = DateTimeHandler.ShowDateTimeWithUTCOffset(ReadDb.GetDateTime(Reader, "EVENTTIME"), New Nullable(Of DateTime)(ReadDb.GetDateTime(Reader, "UTCTIME")), _getShowUtcOffset.Invoke(), ReadDb.GetBool(Reader, "SHOWDATEONLY"))

                resultObj = New Result(resultTitle, 0, ReadDb.GetInt32(Reader, "EVENTCODE"))
                If TypeOf funcObj Is PosFunc Then
                    ' The prefix column depends on the function type: POSID for position functions
                    ' and DEVID for device functions. The query for each type must return that
                    ' column.
                    resultObj.NamePrefix = Reader("POSID").ToString()
                ElseIf TypeOf funcObj Is DevFunc Then
                    resultObj.NamePrefix = Reader("DEVID").ToString()
                End If
                resultObj.IsValid = ReadDb.GetBool(Reader, "ISVALIDEVENT")
                ' The first icon choice depends only on validity; the lock and approval checks
                ' below may replace it.
                If resultObj.IsValid Then
                    resultObj.SetVisibleType(ImageIndexes.RESULT)
                Else
                    resultObj.SetVisibleType(ImageIndexes.INACTIVE_RESULT)
                End If
                ' LOCKED takes precedence over everything else. An approved, valid event gets the
                ' approve icon. An approved but invalid event keeps the inactive icon, yet its
                ' status is still approved. A row that is neither locked nor approved is a draft.
                ' For example, LOCKED=0, ISAPPROVED=1, ISVALIDEVENT=0 gives INACTIVE_RESULT with
                ' status approved.
                If ReadDb.GetBool(Reader, "LOCKED") Then
                    resultObj.SetVisibleType(ImageIndexes.RESULT_LOCK)
                    resultObj.ResultLockedStatus = ResultLockedStatus.LOCKED
                Else
                    If ReadDb.GetBool(Reader, "ISAPPROVED") Then
                        If ReadDb.GetBool(Reader, "ISVALIDEVENT") Then
                            resultObj.SetVisibleType(ImageIndexes.RESULT_APPROVE)
                        End If
                        resultObj.ResultLockedStatus = ResultLockedStatus.approved
                    Else
                        resultObj.ResultLockedStatus = ResultLockedStatus.DRAFT
                    End If
                End If

                ' The certificate number becomes the tooltip; a NULL column becomes an empty
                ' string through ToString.
                resultObj.Tip = Reader("CERTIFICATENO").ToString()

                results.Add(resultObj)

            End While

        Catch ex As OleDbException
            Throw ex
        Finally
            ' Closes the reader on every path, including the early empty-array returns, so the
            ' shared command's connection is free for the next call.
            If Reader IsNot Nothing Then Reader.Close()
        End Try

        Return CType(results.ToArray(GetType(Result)), Result())
    End Function

    ''' <summary>
    ''' Gets the latest (max) EventCode of a device calibration, not yet installed at any position
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns>0 if no event code found</returns>
    ''' <remarks></remarks>
    Public Function GetDeviceCalibrationEvent(ByVal obj As Base) As Integer
        ' Builds the SQL text by appending the numeric code. A Dev filters on DEVCODE and a
        ' DevFunc filters on DEVFUNCCODE, and both also require JOINTSTATUS = 0.
        Dim sBuffer As New System.Text.StringBuilder
        With sBuffer
            .Append("SELECT MAX(EVENTCODE) AS EVENTCODE FROM EVENTHISTORY WHERE ")
            If TypeOf obj Is Dev Then
                .Append("(DEVCODE =")
                .Append(CType(obj, Dev).DevCode)
            ElseIf TypeOf obj Is DevFunc Then
                .Append("(DEVFUNCCODE =")
                .Append(CType(obj, DevFunc).FuncCode)
            End If
            .Append(" AND JOINTSTATUS = 0)")
        End With

        Dim oleComm As New OleDb.OleDbCommand(sBuffer.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
        Dim result As Object

        Dim eventCode As Integer = 0


        ' MAX over no rows returns one NULL row, so ExecuteScalar gives DBNull and eventCode stays
        ' 0. For example, unjoined events 41 and 57 give 57.
        result = oleComm.ExecuteScalar
        If Not result Is Nothing AndAlso Not result Is System.DBNull.Value AndAlso IsNumeric(result) Then
            eventCode = result
        End If

        oleComm.Dispose()

        Return eventCode
    End Function

    ''' <summary>
    ''' For each device function with an unjoined calibration at this position, the JOINT table is
    ''' used to find the position function it pairs with. Functions with no pair are skipped.
    ''' </summary>
    Public Sub JoinDeviceCalibrationForPosition(ByVal dataConnection As IDataConnection, ByVal dev As Dev, ByVal pos As Pos)
        Dim uninstalledFunc As DevFunc
        For Each uninstalledFunc In GetUninstalledDeviceCalibration(dev, pos)
            'Find posfunc that will be linked to the device calibration being installed
            cmdGetLinkedPosFunc.Connection = dataConnection.DbConnection
            ' Reuses the shared command for each device function, replacing its connection,
            ' transaction and both parameters on every iteration.
            cmdGetLinkedPosFunc.Transaction = dataConnection.DbTransaction
            cmdGetLinkedPosFunc.Parameters("DEVFUNCCODE").Value = uninstalledFunc.FuncCode
            cmdGetLinkedPosFunc.Parameters("POSCODE").Value = pos.PosCode
            Dim result As Object = cmdGetLinkedPosFunc.ExecuteScalar
            Dim linkedPosFunc As PosFunc
            If Not result Is Nothing AndAlso Not result Is System.DBNull.Value AndAlso IsNumeric(result) Then
                ' Only the code matters here: the PosFunc is built with an empty name so it can
                ' carry FuncCode into the join.
                linkedPosFunc = New PosFunc("", CInt(result), True)
            Else
                linkedPosFunc = Nothing
            End If

            If Not linkedPosFunc Is Nothing Then
                JoinDeviceFunctionCalibrationForPosition(dataConnection, uninstalledFunc, linkedPosFunc, pos)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the newest unjoined event of devFunc, links it to pos and posfunc in EVENTHISTORY, and
    ''' replaces its POSITIONHISTORY row with a snapshot of the current POSITION row. All steps run
    ''' on the caller's connection and transaction.
    ''' </summary>
    Public Sub JoinDeviceFunctionCalibrationForPosition(ByVal dataConnection As IDataConnection, ByVal devFunc As DevFunc, ByVal posfunc As PosFunc, ByVal pos As Pos)
        Dim cmd As System.Data.IDbCommand = Nothing
        ' Copy Position History record from POSITION table to the POSITIONHISTORY table

        'Find the max EventCode for the device calibration. 
        Dim eventCode As Integer = GetDeviceCalibrationEvent(devFunc)
        ' Any OleDbException from the update, delete or insert is rethrown wrapped in
        ' BxInvalidOperationExeption.
        Try
            '1.0 Link the EventCode to the position and position function

            Dim sBuffer As New System.Text.StringBuilder
            With sBuffer
                .Append("UPDATE EVENTHISTORY SET POSCODE = ")
                .Append(pos.PosCode)
                .Append(", POSFUNCCODE = ")
                .Append(posfunc.FuncCode)
                ' JOINTTIME is taken from the JOINT row of this device function. The subquery must
                ' yield at most one row, or the update fails.
                .Append(", JOINTTIME = (SELECT JOINTTIME FROM JOINT WHERE DEVFUNCCODE = ")
                .Append(devFunc.FuncCode)
                .Append(") WHERE EVENTHISTORY.EVENTCODE = ")
                .Append(eventCode)
            End With

            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()


            '2.0 Remove the EventCode from POSITIONHISTORY to prevent duplication. It will be later added when device is installed
            sBuffer.Length = 0
            ' The old POSITIONHISTORY row for the event is removed before the insert below, so the
            ' event is left with exactly the freshly copied snapshot.
            With sBuffer
                .Append("DELETE FROM POSITIONHISTORY WHERE EVENTCODE = ")
                .Append(eventCode)

            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            Dim selectOrigPositionCmd As OleDbCommand = Me.cmdSelectOrigPosition
            With selectOrigPositionCmd
                .Connection = dataConnection.DbConnection
                .Transaction = dataConnection.DbTransaction

                ' Selects the live POSITION record whose columns are copied into history; the
                ' query text comes from the resources.
                .Parameters("POSCODE").Value = pos.PosCode

                Dim positionReader As IDataReader = .ExecuteReader(CommandBehavior.SingleRow)
                ' Assumes the position row exists; if Read finds no row, the column reads below
                ' throw.
                positionReader.Read()

                Dim insertPosHistoryCmd As OleDbCommand = Me.cmdInsertPosHistory
                With insertPosHistoryCmd
                    .Connection = dataConnection.DbConnection
                    .Transaction = dataConnection.DbTransaction

                    .Parameters("EVENTCODE").Value = eventCode
                    .Parameters("POSID").Value = positionReader("POSID")
                    .Parameters("ISACTIVE").Value = positionReader("ISACTIVE")
                    .Parameters("NAME").Value = positionReader("NAME")
                    .Parameters("LOCATION").Value = positionReader("LOCATION")
                    .Parameters("PRIMMODEL").Value = positionReader("PRIMMODEL")
                    .Parameters("SECNDMODEL").Value = positionReader("SECNDMODEL")
                    .Parameters("TERTMODEL").Value = positionReader("TERTMODEL")
                    .Parameters("PMEDCODE").Value = positionReader("PMEDCODE")
                    .Parameters("PCONCODE").Value = positionReader("PCONCODE")
                    .Parameters("WORKORDER").Value = positionReader("WORKORDER")
                    ' POSITION's PERSON and PERSONGROUP columns map onto the history table's
                    ' OWNERPERSON and OWNERGROUP.
                    .Parameters("OWNERPERSON").Value = positionReader("PERSON")
                    .Parameters("OWNERGROUP").Value = positionReader("PERSONGROUP")
                    .Parameters("NOTE").Value = positionReader("NOTE")
                    .Parameters("UFTEXT1").Value = positionReader("UFTEXT1")
                    .Parameters("UFTEXT2").Value = positionReader("UFTEXT2")
                    .Parameters("UFTEXT3").Value = positionReader("UFTEXT3")
                    .Parameters("UFTEXT4").Value = positionReader("UFTEXT4")
                    .Parameters("UFTEXT5").Value = positionReader("UFTEXT5")
                    .Parameters("UFBOOLEAN1").Value = positionReader("UFBOOLEAN1")
                    .Parameters("UFBOOLEAN2").Value = positionReader("UFBOOLEAN2")
                    .Parameters("UFBOOLEAN3").Value = positionReader("UFBOOLEAN3")
                    .Parameters("UFBOOLEAN4").Value = positionReader("UFBOOLEAN4")
                    .Parameters("UFBOOLEAN5").Value = positionReader("UFBOOLEAN5")
                    ' Every column, including PLANTCODE, is read before positionReader closes, because a
                    ' closed reader cannot be read. The insert then runs on the same connection
                    ' with no reader open. A NULL plant code is passed as 0.
                    Dim plantCode As Integer = If(positionReader("PLANTCODE") IsNot System.DBNull.Value, CType(positionReader("PLANTCODE"), Integer), 0)
                    positionReader.Close()

                    ' The plant code is turned into a readable path by the injected delegate;
                    ' plant code 0 is what this delegate receives for a NULL plant.
                    .Parameters("PLANTSTRUCTURE").Value = getFriendlyPlantPathByPlantCode.Invoke(plantCode)
                    .ExecuteNonQuery()
                End With
            End With

        Catch ex As OleDb.OleDbException
            Throw New BxInvalidOperationExeption(ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Gets Device Function Calibration EventCodes that are not installed at specified position.
    ''' </summary>
    ''' <param name="dev"></param>
    ''' <param name="pos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUninstalledDeviceCalibration(ByVal dev As Dev, ByVal pos As Pos) As DevFunc()
        ' Returns one DevFunc per distinct device function code that the JOINT table binds to both
        ' this position and this device and that still has an event with JOINTSTATUS = 0. The
        ' DevFuncs carry only their codes.
        Dim sBuffer As New System.Text.StringBuilder

        'get all the the DEVFUNC EventCodes that haven't been joined with the device in the database

        With sBuffer
            .Append("SELECT DISTINCT JOINT.DEVFUNCCODE FROM EVENTHISTORY INNER JOIN JOINT ON EVENTHISTORY.DEVFUNCCODE = JOINT.DEVFUNCCODE")
            .Append(" WHERE     (JOINT.POSCODE =")
            .Append(pos.PosCode)
            .Append(") AND (JOINT.DEVCODE = ")
            .Append(dev.DevCode)
            .Append(") AND (EVENTHISTORY.JOINTSTATUS = 0)")
        End With

        Dim cmd As System.Data.IDbCommand = New OleDb.OleDbCommand(sBuffer.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
        ' Uses the instance DataConnection, not a parameter, so it joins whatever transaction that
        ' connection currently holds.
        Dim reader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)

        'Create array list to hold results
        Dim funcs As New ArrayList

        While reader.Read
            ' The DevFunc is built with an empty name; callers use only FuncCode.
            funcs.Add(New DevFunc("", CInt(reader("DEVFUNCCODE")), True))
        End While

        ' The reader is closed before the caller runs further commands on the same connection.
        reader.Close()

        cmd.Dispose()

        Return CType(funcs.ToArray(GetType(DevFunc)), DevFunc())
    End Function

    ''' <summary>
    ''' The audit entry is written first because ObjectKeyFieldValue reads EVENTHISTORY,
    ''' POSITIONHISTORY, DEVICEHISTORY and FUNCHISTORY, and the delete removes those rows.
    ''' </summary>
    Public Sub DeleteCalibration(ByVal resObj As Result, ByVal dataConnection As IDataConnection)
        Dim sBuffer As New System.Text.StringBuilder
        '1.0 Log the delete
        auditTrailLog.AddNewRecordToLog(resObj, ObjectKeyFieldValue(resObj, dataConnection), "", ActionNotes.Deleted, "", "", "", "", "")

        DeleteCalibrationFromDatabase(resObj.EventCode, dataConnection)
    End Sub

    ''' <summary>
    ''' Deletes every row tied to eventCode, children first. Each subquery reaches its rows through
    ''' CALREPEATHISTORY or CALREPEATAVERAGE, and those tables are emptied only later by
    ''' DeleteFromHistory. If that order changed, the subqueries would match nothing and leave rows
    ''' behind.
    ''' </summary>
    Private Sub DeleteCalibrationFromDatabase(ByVal eventCode As Integer, ByVal dataConnection As IDataConnection)
        Dim cmd As System.Data.IDbCommand = Nothing
        Dim sBuffer As New System.Text.StringBuilder

        Try

            'Reference REGULARRESULTPOINTREFERENCES - REGULARRESULTPOINT - CALREPEATHISTORY

            sBuffer.Length = 0
            With sBuffer
                ' Three levels deep: references belong to regular result points, the points belong
                ' to repeats, and the repeats belong to the event.
                .Append("DELETE FROM REGULARRESULTPOINTREFERENCES WHERE (REGULARRESULTPOINTCODE IN (SELECT CODE FROM ")
                .Append("REGULARRESULTPOINT WHERE (REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE =  ")
                .Append(eventCode)
                .Append("))))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'REGULARRESULTPOINT - CALREPEATHISTORY
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM REGULARRESULTPOINT WHERE (REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE = ")
                .Append(eventCode)
                .Append("))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'REGULARAVERAGERESULT - CALREPEATAVERAGE
            sBuffer.Length = 0
            With sBuffer
                ' Averaged results hang off CALREPEATAVERAGE rather than CALREPEATHISTORY.
                .Append("DELETE FROM REGULARAVERAGERESULT WHERE (AVERAGEREPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATAVERAGE WHERE EVENTCODE = ")
                .Append(eventCode)
                .Append("))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'SWITCHRESULTPOINTREFERENCES - SWITCHRESULTPOINT - CALREPEATHISTORY
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM SWITCHRESULTPOINTREFERENCES WHERE (SWITCHRESULTPOINTCODE IN (SELECT CODE FROM ")
                .Append("SWITCHRESULTPOINT WHERE (REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE =  ")
                .Append(eventCode)
                .Append("))))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'SWITCHRESULTPOINT - CALREPEATHISTORY
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM SWITCHRESULTPOINT WHERE (REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE = ")
                .Append(eventCode)
                .Append("))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'SWITCHAVERAGERESULT - CALREPEATAVERAGE
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM SWITCHAVERAGERESULT WHERE (AVERAGEREPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATAVERAGE WHERE EVENTCODE = ")
                .Append(eventCode)
                .Append("))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'SCALEWEIGHT - SCALERESULTPOINT - CALREPEATHISTORY
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM SCALEWEIGHT WHERE (SCALERESULTPOINTCODE IN (SELECT CODE FROM ")
                .Append("SCALERESULTPOINT WHERE (REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE =  ")
                .Append(eventCode)
                .Append("))))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'SCALERESULTPOINT - CALREPEATHISTORY
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM SCALERESULTPOINT WHERE (REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE = ")
                .Append(eventCode)
                .Append("))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'PARAMETERVALUEHISTORY- ENTITYHISTORY 
            sBuffer.Length = 0
            With sBuffer
                ' Parameter values go before their ENTITYHISTORY rows. An entity counts when it
                ' hangs off one of the event's repeats or references the event directly.
                .Append("DELETE FROM PARAMETERVALUEHISTORY WHERE (ENTITYHISTORYCODE IN (SELECT CODE FROM ")
                .Append("ENTITYHISTORY WHERE REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE = ")
                .Append(eventCode)
                .Append(") OR EVENTCODE = ")
                .Append(eventCode)
                .Append("))")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

            'ENTITYHISTORY - CALREPEATHISTORY. This is a very tricky one, since some records of Calibration points in other events in the chain
            'can be a part of the very complex calibration (for logistical reasons), and at other time it is only a part fo the standalone calibration
            'since the same repetition will always contain eentities of one type, we can delete all entities for all CalRepeatHistory entries of the given
            'eventCode as well as all the entities that still have the reference to the event directly
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM ENTITYHISTORY WHERE (REPEATCODE IN (SELECT CODE FROM ")
                .Append("CALREPEATHISTORY WHERE EVENTCODE = ")
                .Append(eventCode)
                .Append(") OR EVENTCODE = ")
                .Append(eventCode)
                .Append(")")
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            cmd.ExecuteNonQuery()


            'CHECKLISTITEMRESULT - CHECKLISTGROUPRESULT - CALREPEATHISTORY 

            If IsOracle Then
                ' Oracle takes the DELETE (SELECT ...) join-view form. The other branch uses the
                ' DELETE FROM table FROM join form. Both remove checklist item results, then group
                ' results, then item history.
                sBuffer.Length = 0
                With sBuffer
                    .Append("DELETE (SELECT CHECKLISTITEMRESULT.* FROM CALREPEATHISTORY INNER JOIN ")
                    .Append("CHECKLISTGROUPRESULT ON CALREPEATHISTORY.CODE = CHECKLISTGROUPRESULT.REPEATCODE INNER JOIN ")
                    .Append("CHECKLISTITEMRESULT ON CHECKLISTGROUPRESULT.CODE = CHECKLISTITEMRESULT.CHECKLISTGROUPRESULTCODE WHERE (CALREPEATHISTORY.EVENTCODE = ")
                    .Append(eventCode)
                    .Append("))")
                End With
                cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                cmd.ExecuteNonQuery()

                sBuffer.Length = 0
                With sBuffer
                    .Append("DELETE (SELECT CHECKLISTGROUPRESULT.* FROM CALREPEATHISTORY INNER JOIN ")
                    .Append("CHECKLISTGROUPRESULT ON CALREPEATHISTORY.CODE = CHECKLISTGROUPRESULT.REPEATCODE ")
                    .Append("WHERE (CALREPEATHISTORY.EVENTCODE = ")
                    .Append(eventCode)
                    .Append("))")
                End With
                cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                cmd.ExecuteNonQuery()

                sBuffer.Length = 0
                With sBuffer
                    .Append("DELETE (SELECT CHECKLISTITEMHISTORY.* FROM CHECKLISTGROUPHISTORY INNER JOIN ")
                    .Append("CHECKLISTITEMHISTORY ON CHECKLISTGROUPHISTORY.CODE = CHECKLISTITEMHISTORY.CHECKLISTGROUPHISTORYCODE WHERE (CHECKLISTGROUPHISTORY.EVENTCODE = ")
                    .Append(eventCode)
                    .Append("))")
                End With
                cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                cmd.ExecuteNonQuery()

                cmd.Dispose()
            Else
                ' Items are deleted before groups because the item delete joins through
                ' CHECKLISTGROUPRESULT to find its rows.
                sBuffer.Length = 0
                With sBuffer
                    .Append("DELETE FROM CHECKLISTITEMRESULT FROM CALREPEATHISTORY INNER JOIN ")
                    .Append("CHECKLISTGROUPRESULT ON CALREPEATHISTORY.CODE = CHECKLISTGROUPRESULT.REPEATCODE INNER JOIN ")
                    .Append("CHECKLISTITEMRESULT ON CHECKLISTGROUPRESULT.CODE = CHECKLISTITEMRESULT.CHECKLISTGROUPRESULTCODE WHERE (CALREPEATHISTORY.EVENTCODE = ")
                    .Append(eventCode)
                    .Append(")")
                End With
                cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                cmd.ExecuteNonQuery()

                sBuffer.Length = 0
                With sBuffer
                    .Append("DELETE FROM CHECKLISTGROUPRESULT FROM CALREPEATHISTORY INNER JOIN ")
                    .Append("CHECKLISTGROUPRESULT ON CALREPEATHISTORY.CODE = CHECKLISTGROUPRESULT.REPEATCODE ")
                    .Append("WHERE (CALREPEATHISTORY.EVENTCODE = ")
                    .Append(eventCode)
                    .Append(")")
                End With
                cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                cmd.ExecuteNonQuery()

                sBuffer.Length = 0
                With sBuffer
                    .Append("DELETE FROM CHECKLISTITEMHISTORY FROM CHECKLISTGROUPHISTORY INNER JOIN ")
                    .Append("CHECKLISTITEMHISTORY ON CHECKLISTGROUPHISTORY.CODE = CHECKLISTITEMHISTORY.CHECKLISTGROUPHISTORYCODE WHERE (CHECKLISTGROUPHISTORY.EVENTCODE = ")
                    .Append(eventCode)
                    .Append(")")
                End With
                cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                cmd.ExecuteNonQuery()

                cmd.Dispose()
            End If

            'Simply delete from History tables having the proper Event Code
            DeleteFromHistory("CHECKLISTGROUPHISTORY", eventCode)
            ' Repeats and averages are removed only here, after every delete that looks them up in
            ' a subquery has run.
            DeleteFromHistory("CALREPEATHISTORY", eventCode)
            DeleteFromHistory("CALREPEATAVERAGE", eventCode)
            ' DeleteFromHistory runs on this object's DataConnection, not on the dataConnection
            ' parameter, so both must refer to the same connection and transaction.
            DeleteFromHistory("POSITIONHISTORY", eventCode)
            DeleteFromHistory("DEVICEHISTORY", eventCode)
            DeleteFromHistory("FUNCHISTORY", eventCode)
            DeleteFromHistory("FUNCSCALEHISTORY", eventCode)
            DeleteFromHistory("TRANSFERTABLEHISTORY", eventCode)
            DeleteFromHistory("CALPROCEDUREHISTORY", eventCode)
            DeleteFromHistory("CALPOINTHISTORY", eventCode)
            DeleteFromHistory("SIGNATURE", eventCode)
            ' EVENTHISTORY is deleted last among the history tables.
            DeleteFromHistory("EVENTHISTORY", eventCode)

            'delete all TI, SC, WI, PO Documents that existed in EventCode
            DbhDocumentLink.DeleteAllDocumentsForParent(eventCode, ValtaRa.Constants.ParentTypes.EVENTHISTORY, dataConnection)
            ' Document links are removed per parent type, each keyed by the same event code.
            DbhDocumentLink.DeleteAllDocumentsForParent(eventCode, ValtaRa.Constants.ParentTypes.DEVICEHISTORY, dataConnection)
            DbhDocumentLink.DeleteAllDocumentsForParent(eventCode, ValtaRa.Constants.ParentTypes.FUNCHISTORY, dataConnection)
            DbhDocumentLink.DeleteAllDocumentsForParent(eventCode, ValtaRa.Constants.ParentTypes.POSITIONHISTORY, dataConnection)
            DbhDocumentLink.DeleteAllDocumentsForParent(eventCode, ValtaRa.Constants.ParentTypes.FUNCHISTORY, dataConnection)
        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex.Message)

            ' The message is written to the console, and the exception is then rethrown wrapped;
            ' nothing here rolls back the work already done.
            Throw New BxInvalidOperationExeption(ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows of one table that carry the event code; the table name is inserted into the
    ''' SQL as given, and the query runs on the instance DataConnection.
    ''' </summary>
    Private Sub DeleteFromHistory(ByVal sTable As String, ByVal EventCode As Integer)
        Dim cmd As System.Data.IDbCommand = Nothing
        Dim sBuffer As New System.Text.StringBuilder
        Try
            sBuffer.Length = 0
            With sBuffer
                .Append("DELETE FROM ")
                .Append(sTable)
                .Append(" WHERE EVENTCODE = ")
                .Append(EventCode)
            End With
            cmd = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
            cmd.ExecuteNonQuery()
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the audit key text for one calibration repeat. For prefix "P-01", function
    ''' abbreviation "PT", ASFOUND 1 and REPEATNO 2, the text is "P-01/PT/As Found (2) " followed by
    ''' the formatted repeat time.
    ''' </summary>
    Public Overloads Function ObjectKeyFieldValue(ByVal repeatCode As Integer, ResultObj As Result, ByVal funcAbbr As String, ByVal dataConnection As IDataConnection) As String
        ' Each column is fetched by its own lookup against CALREPEATHISTORY on CODE = repeatCode.
        Dim asFound As String = DbhGeneral.GetValueWhereX(repeatCode, "ASFOUND", "CALREPEATHISTORY", "CODE", dataConnection)
        Dim repeatNo As String = DbhGeneral.GetValueWhereX(repeatCode, "REPEATNO", "CALREPEATHISTORY", "CODE", dataConnection)
        Dim repeatTime As String = DbhGeneral.GetValueWhereX(repeatCode, "REPEATTIME", "CALREPEATHISTORY", "CODE", dataConnection)

        Dim sUtcTime As String = DbhGeneral.GetValueWhereX(repeatCode, "UTCTIME", "CALREPEATHISTORY", "CODE", dataConnection)
        ' When UTCTIME is empty, utcTime keeps DateTime's default value and is passed on as that.
        Dim utcTime As DateTime = Nothing
        If Not String.IsNullOrEmpty(sUtcTime) Then
            utcTime = CType(sUtcTime, DateTime)
        End If

        ' SHOWDATEONLY and REPEATTIME must hold values that CBool and CType can convert; an empty
        ' lookup result makes these conversions throw.
        Dim showDateOnly As Boolean = CBool(DbhGeneral.GetValueWhereX(repeatCode, "SHOWDATEONLY", "CALREPEATHISTORY", "CODE", dataConnection))
        repeatTime = ShowDateTimeWithUTCOffset(CType(repeatTime, DateTime), utcTime, _getShowUtcOffset.Invoke(), showDateOnly)


        ' Only the exact string "0" selects the As Left caption; any other value, including an
        ' empty one, selects As Found.
        If asFound = "0" Then
            asFound = uiText.GetUniversalText("grid_regular_asl_caption", "As Left")
        Else
            asFound = uiText.GetUniversalText("grid_regular_asf_caption", "As Found")
        End If

        Dim resultPrefix As String = ResultObj.NamePrefix
        Return resultPrefix & "/" & funcAbbr & "/" & asFound & " (" & repeatNo & ") " & repeatTime
    End Function

    ''' <summary>
    ''' Builds the audit key text for a whole event, such as "POSID/function name/formatted event
    ''' time". It falls back to resobj.ToString() when the event has no EVENTTIME.
    ''' </summary>
    Public Overloads Function ObjectKeyFieldValue(ByVal resobj As Result, ByVal dataConnection As IDataConnection) As String
        Dim posCode As String = Nothing
        Dim devCode As String = Nothing
        Dim funcName As String = Nothing
        Dim eventName As String = Nothing
        Dim result As String

        Dim sBuffer As New StringBuilder
        sBuffer.Append(" SELECT POSCODE, DEVCODE FROM EVENTHISTORY WHERE EVENTCODE = ")
        sBuffer.Append(resobj.EventCode)

        Dim cmd As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand(sBuffer.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)

        Dim reader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)

        ' If no EVENTHISTORY row exists, both codes stay Nothing.
        If reader.Read Then
            If Not IsDBNull(reader("POSCODE")) Then posCode = reader("POSCODE").ToString
            If Not IsDBNull(reader("DEVCODE")) Then devCode = reader("DEVCODE").ToString
        End If
        reader.Close()


        funcName = DbhGeneral.GetValueWhereX(resobj.EventCode, "NAME", "FUNCHISTORY", "EVENTCODE", dataConnection)


        ' VB compares Nothing as equal to "", so a missing or NULL POSCODE fails this test and the
        ' DEVCODE branch is tried next.
        If posCode <> "" Then
            eventName = DbhGeneral.GetValueWhereX(resobj.EventCode, "POSID", "POSITIONHISTORY", "EVENTCODE", dataConnection)
        ElseIf devCode <> "" Then
            eventName = DbhGeneral.GetValueWhereX(resobj.EventCode, "DEVID", "DEVICEHISTORY", "EVENTCODE", dataConnection)
        Else
            ' Neither code is set, so the position ID is tried first and the device ID is used
            ' only when POSITIONHISTORY yields an empty value.
            eventName = DbhGeneral.GetValueWhereX(resobj.EventCode, "POSID", "POSITIONHISTORY", "EVENTCODE", dataConnection)
            If eventName = "" Then
                eventName = DbhGeneral.GetValueWhereX(resobj.EventCode, "DEVID", "DEVICEHISTORY", "EVENTCODE", dataConnection)
            End If
        End If

        Dim eventTime As String = DbhGeneral.GetValueWhereX(resobj.EventCode, "EVENTTIME", "EVENTHISTORY", "EVENTCODE", dataConnection)
        Dim sUtcTime As String = DbhGeneral.GetValueWhereX(resobj.EventCode, "UTCTIME", "EVENTHISTORY", "EVENTCODE", dataConnection)
        Dim utcTime As DateTime = Nothing
        If Not String.IsNullOrEmpty(sUtcTime) Then
            utcTime = CType(sUtcTime, DateTime)
        End If

        Dim showDateOnly As Boolean = CBool(DbhGeneral.GetValueWhereX(resobj.EventCode, "SHOWDATEONLY", "EVENTHISTORY", "EVENTCODE", dataConnection))

        ' The formatted time is used only when EVENTTIME was found; otherwise the Result's own
        ' string form is returned.
        If Not String.IsNullOrEmpty(eventTime) Then
            result = eventName & "/" & funcName & "/" & ShowDateTimeWithUTCOffset(CType(eventTime, Date), utcTime, _getShowUtcOffset.Invoke(), showDateOnly)
        Else
            result = resobj.ToString()
        End If

        Return result
    End Function

    ''' <summary>
    ''' Delete Unreferenced Events (all events with DevFuncCode and PosFuncCode set to null)
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DeleteUnreferencedEvents(ByVal dataConnection As IDataConnection) As ArrayList
        ' Finds events whose DEVFUNCCODE and POSFUNCCODE are both NULL, deletes each one with its
        ' dependent rows, and returns the list of deleted event codes.
        Dim events As New ArrayList

        Dim reader As IDataReader = Nothing

        cmdGetUnreferencedEvents.Connection = dataConnection.DbConnection
        cmdGetUnreferencedEvents.Transaction = dataConnection.DbTransaction

        Try
            reader = cmdGetUnreferencedEvents.ExecuteReader(CommandBehavior.SingleResult)

            While reader.Read()
                events.Add(reader("EVENTCODE"))
            End While

            ' The reader is closed before the deletes run, because they execute on the same
            ' connection.
            reader.Close()

            If events.Count > 0 Then
                ' Each boxed EVENTCODE value is converted to Integer by the loop variable.
                For Each lEventCode As Integer In events
                    Try
                        Dim resultObj As New Result("", 0, lEventCode)
                        ' Any exception from building or writing the audit entry is swallowed, so
                        ' the event is deleted even when it cannot be logged.
                        auditTrailLog.AddNewRecordToLog(resultObj, ObjectKeyFieldValue(resultObj, dataConnection), "", ActionNotes.Deleted, "", "", "", "", "")
                    Catch
                    End Try
                    ' This delete still goes through DeleteFromHistory, which uses the instance
                    ' DataConnection, so that must match the dataConnection parameter.
                    DeleteCalibrationFromDatabase(lEventCode, dataConnection)
                Next
            End If

        Catch e As OleDbException
            Console.WriteLine(e)
            Throw New BxInvalidOperationExeption(e)
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try

        Return events
    End Function


    ''' <summary>
    ''' Returns "" when the event has no row or a NULL CERTIFICATENO.
    ''' </summary>
    Public Function GetCertificateNumber(ByRef lEventCode As Integer) As String
        Dim sCertificateNumber As String = ""

        cmdGetCertificateNumber.Connection = DataConnection.DbConnection
        cmdGetCertificateNumber.Transaction = DataConnection.DbTransaction
        cmdGetCertificateNumber.Parameters("EVENTCODE").Value = lEventCode

        Dim oTemp As Object = cmdGetCertificateNumber.ExecuteScalar()
        If oTemp IsNot Nothing AndAlso oTemp IsNot System.DBNull.Value Then
            sCertificateNumber = CStr(oTemp)
        End If
        Return sCertificateNumber
    End Function

    ''' <summary>
    ''' True when at least one approved SIGNATURE row exists for the event. A row with a NULL
    ''' SIGNSTATUSCODE also counts, because ExecuteScalar then returns DBNull, which is not Nothing.
    ''' </summary>
    Public Function IsEventResultApproved(ByVal eventCode As Integer) As Boolean
        With cmdIsEventResultApproved
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction

            .Parameters("EVENTCODE").Value = eventCode

            Dim someResult As Object = .ExecuteScalar
            If someResult IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' Reads the device and position procedure codes of an event from the first row of the resource
    ''' query. NULL columns become Nothing in the pair. If no row is found, the function ends
    ''' without a Return and yields ProcCodePair's default value.
    ''' </summary>
    Public Function GetProcCodesForEvent(eventCode As Integer) As ProcCodePair
        With cmdGetProcCodesForEvent
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction

            .Parameters("EVENTCODE").Value = eventCode

            Dim reader As OleDbDataReader = Nothing

            Try
                reader = .ExecuteReader
                If reader.Read Then
                    Dim cp As New ProcCodePair
                    If Not IsDBNull(reader("DEVPROCCODE")) Then
                        cp.DevProcCode = CInt(reader("DEVPROCCODE"))
                    Else
                        cp.DevProcCode = Nothing
                    End If

                    If Not IsDBNull(reader("POSPROCCODE")) Then
                        cp.PosProcCode = CInt(reader("POSPROCCODE"))
                    Else
                        cp.PosProcCode = Nothing
                    End If

                    Return cp
                End If

            Finally
                ' The reader is closed on both the found and the not-found paths, keeping the
                ' shared connection free.
                If reader IsNot Nothing Then reader.Close()
            End Try
        End With

    End Function

End Class
