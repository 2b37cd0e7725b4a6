' Records and reads audit-trail rows in the DBLOG table through OleDb commands that run on the
' shared DataConnection and its current transaction. Writes enter through the ProcessAuditTrailLog
' overloads. These fill an AuditLogRow and wrap it in a collection. They then either store the
' rows with AddToTrail and StoreLogRow and hand them to a registered client, or, when there is no
' client and the save-now flag is off, only rewrite descriptions of existing rows. Rows stored
' while a transaction is pending are buffered and passed to the client on commit, or dropped on
' rollback, through handlers attached in the main constructor. Reads build SQL text for
' date-window or object-related queries, count rows to preset the date window, and mark rows
' reviewed. Delegates supplied at construction decide whether auditing is enabled, which clock
' stamps LOGTIME, and whether UTC offsets are shown.
Imports System.Data.OleDb
Imports System.Text
Imports ValleRo
Imports ValleRo.AuditTrail
Imports cFactory = System.ComponentModel
Imports ValtaRa.Constants

''' <summary>
''' Every query and command below runs on DataConnection.DbConnection and
''' DataConnection.DbTransaction from the base class, except the separate-connection overload, which
''' opens its own connection.
''' </summary>
Public Class DbhAuditTrail
    Inherits DbhBase
    Implements IAuditTrailServices

    ''' <summary>
    ''' Chooses the source of LOGTIME in StoreLogRow: UTC_DB_SERVER asks the database for its UTC
    ''' time, UTC_CLIENT converts the local clock to UTC, and CLIENT stores local time. LOGUTCTIME
    ''' is always the client's UTC time, whatever this setting is.
    ''' </summary>
    Public Enum TimeFormatStates
        UTC_DB_SERVER
        UTC_CLIENT
        CLIENT
    End Enum

    ''' <summary>
    ''' Holds rows stored inside a pending transaction until the commit handler passes them to the
    ''' client. The rollback handler clears it, and so does a failed description update, so queued
    ''' rows are never delivered after those events.
    ''' </summary>
    Private unprocessedAuditTrailRecords As New AuditLogRowCollection
    ''' <summary>
    ''' Written to APPLICATIONVERSION only when it is not empty; otherwise that parameter keeps the
    ''' value left by ClearParameters.
    ''' </summary>
    Private productVersion As String
    Private uiText As ValleRo.IUIText

    ''' <summary>
    ''' Only this constructor attaches the transaction handlers and sets uiText and the UTC-offset
    ''' delegate. Objects built through the other constructors have uiText Nothing, so calls that
    ''' read Me.uiText (friendly names, the save error message) throw a NullReferenceException on
    ''' them.
    ''' </summary>
    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection, ByVal uiText As IUIText, ByVal productVersion As String, ByVal getAuditTrailEnabled As GetAuditTrailEnabledDelegate, ByVal getAuditTrailTimeFormat As GetAuditTrailTimeFormatDelegate, ByVal showUtcOffset As GetShowUtcOffsetDelegate)
        ' Chains to the parameterless constructor first, so the OleDb commands exist before the
        ' connection and delegates are assigned.
        Me.New()
        Me.DataConnection = dataConnection
        ' Commit forwards the buffered rows to the client; rollback discards them. Without these
        ' handlers, rows stored in a transaction would never reach the client.
        AddHandler dataConnection.TransactionCommitted, AddressOf Session_TransactionCommitted
        AddHandler dataConnection.TransactionRollback, AddressOf Session_TransactionRollback
        Me.productVersion = productVersion
        Me.uiText = uiText
        _getAuditTrailEnabled = getAuditTrailEnabled
        _getAuditTrailTimeFormat = getAuditTrailTimeFormat
        _getShowUtcOffset = showUtcOffset
    End Sub

    ''' <summary>
    ''' Sets only the enabled and time-format delegates. No connection, transaction handlers or
    ''' uiText are set here.
    ''' </summary>
    Sub New(ByVal getAuditTrailEnabled As GetAuditTrailEnabledDelegate, ByVal getAuditTrailTimeFormat As GetAuditTrailTimeFormatDelegate)
        Me.new()
        _getAuditTrailEnabled = getAuditTrailEnabled
        _getAuditTrailTimeFormat = getAuditTrailTimeFormat
    End Sub

    ''' <summary>
    ''' Adding itself to the designer container means disposing the container also disposes this
    ''' component.
    ''' </summary>
    Protected Sub New(ByVal Container As cFactory.IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Every other constructor ends up here, so InitializeComponent builds all commands and their
    ''' parameter lists before anything else runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the designer container only on an explicit Dispose, then lets the base class
    ''' release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The commands used below get their Connection and Transaction reassigned right before they
    ''' run, so the connection set in InitializeComponent is only an initial value.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdSelectAuditTrail As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddLogRow As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdSetReviewed As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDescriptions As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdSetDescription As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateAuditTrailReference As System.Data.OleDb.OleDbCommand

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhAuditTrail))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdSelectAuditTrail = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddLogRow = New System.Data.OleDb.OleDbCommand()
        Me.cmdSetReviewed = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDescriptions = New System.Data.OleDb.OleDbCommand()
        Me.cmdSetDescription = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateAuditTrailReference = New System.Data.OleDb.OleDbCommand()
        Me.elvilixUpdateDescription = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLOLEDB;Data Source=dbhost.example\ELVILIX;User ID=sa;Initial Catalog=elvilixDemo21_new7"
        '
        'cmdSelectAuditTrail
        '
        Me.cmdSelectAuditTrail.CommandText = resources.GetString("cmdSelectAuditTrail.CommandText")
        Me.cmdSelectAuditTrail.Connection = Me.OleDbConnection1
        '
        'cmdAddLogRow
        '
        Me.cmdAddLogRow.CommandText = resources.GetString("cmdAddLogRow.CommandText")
        Me.cmdAddLogRow.Connection = Me.OleDbConnection1
        Me.cmdAddLogRow.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("APPLICATIONVERSION", System.Data.OleDb.OleDbType.VarWChar, 64, "APPLICATIONVERSION"), New System.Data.OleDb.OleDbParameter("LOGTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LOGTIME"), New System.Data.OleDb.OleDbParameter("OBJECT", System.Data.OleDb.OleDbType.VarWChar, 254, "OBJECT"), New System.Data.OleDb.OleDbParameter("OBJECTREF", System.Data.OleDb.OleDbType.VarWChar, 254, "OBJECTREF"), New System.Data.OleDb.OleDbParameter("PERSONID", System.Data.OleDb.OleDbType.VarWChar, 20, "PERSONID"), New System.Data.OleDb.OleDbParameter("PERSONNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "PERSONNAME"), New System.Data.OleDb.OleDbParameter("PERSONTITLE", System.Data.OleDb.OleDbType.VarWChar, 100, "PERSONTITLE"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("LOGACTION", System.Data.OleDb.OleDbType.VarWChar, 64, "LOGACTION"), New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, "TABLENAME"), New System.Data.OleDb.OleDbParameter("FIELDNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "FIELDNAME"), New System.Data.OleDb.OleDbParameter("FRIENDLYFIELDNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "FRIENDLYFIELDNAME"), New System.Data.OleDb.OleDbParameter("BEFOREVALUE", System.Data.OleDb.OleDbType.VarWChar, 2000, "BEFOREVALUE"), New System.Data.OleDb.OleDbParameter("AFTERVALUE", System.Data.OleDb.OleDbType.VarWChar, 2000, "AFTERVALUE"), New System.Data.OleDb.OleDbParameter("REVIEWED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REVIEWED"), New System.Data.OleDb.OleDbParameter("REVIEWTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "REVIEWTIME"), New System.Data.OleDb.OleDbParameter("REVIEWEDBY", System.Data.OleDb.OleDbType.VarWChar, 64, "REVIEWEDBY"), New System.Data.OleDb.OleDbParameter("LOGUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LOGUTCTIME"), New System.Data.OleDb.OleDbParameter("REVIEWUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "REVIEWUTCTIME")})

        '
        'cmdSetReviewed
        '
        Me.cmdSetReviewed.CommandText = "UPDATE DBLOG SET REVIEWED = 1, REVIEWTIME = ?, REVIEWEDBY = ?, REVIEWUTCTIME = ? W" & "HERE (CODE = ?) AND (REVIEWED = 0)"
        Me.cmdSetReviewed.Connection = Me.OleDbConnection1
        Me.cmdSetReviewed.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REVIEWTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "REVIEWTIME"), New System.Data.OleDb.OleDbParameter("REVIEWEDBY", System.Data.OleDb.OleDbType.VarWChar, 64, "REVIEWEDBY"), New System.Data.OleDb.OleDbParameter("REVIEWUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "REVIEWUTCTIME"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetDescriptions
        '
        Me.cmdGetDescriptions.CommandText = "SELECT VALUE FROM LOGDESCTEMPLATE WHERE (REMOVED = 0)"
        Me.cmdGetDescriptions.Connection = Me.OleDbConnection1
        '
        'cmdSetDescription
        '
        Me.cmdSetDescription.CommandText = "INSERT INTO LOGDESCTEMPLATE (VALUE, REMOVED) VALUES (?, 0)"
        Me.cmdSetDescription.Connection = Me.OleDbConnection1
        Me.cmdSetDescription.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("VALUE", System.Data.OleDb.OleDbType.VarWChar, 254, "VALUE")})
        '
        'cmdUpdateAuditTrailReference
        '
        Me.cmdUpdateAuditTrailReference.CommandText = "UPDATE SIGNATURE SET DBLOGCODE = ? WHERE (CODE = ?)"
        Me.cmdUpdateAuditTrailReference.Connection = Me.OleDbConnection1
        Me.cmdUpdateAuditTrailReference.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DBLOGCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DBLOGCODE"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'elvilixUpdateDescription
        '
        Me.elvilixUpdateDescription.CommandText = "UPDATE   " &
    " DBLOG SET DESCRIPTION = ? WHERE     (CODE = ?)"
        Me.elvilixUpdateDescription.Connection = Me.OleDbConnection1
        Me.elvilixUpdateDescription.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})

    End Sub


    ''' <summary>
    ''' Parameterized UPDATE of DBLOG.DESCRIPTION by CODE, used by updateDesc. Its second parameter
    ''' is named Original_CODE and takes its value from the original version of the CODE column.
    ''' </summary>
    Protected WithEvents elvilixUpdateDescription As System.Data.OleDb.OleDbCommand

    ''' <summary>
    ''' When this is Nothing and the save-now flag is off, ProcessAuditTrailLog stores nothing and
    ''' only rewrites descriptions.
    ''' </summary>
    Private atClient As IAuditTrailClient
    Private _userId As String
    ''' <summary>
    ''' Code of the row most recently inserted. StoreLogRow sets it through a follow-up MAX(CODE)
    ''' query, and AddToTrail copies it into each stored row's Code.
    ''' </summary>
    Private _LastLogRowsAdded As Integer
    ''' <summary>
    ''' Set by GetAuditTrail only when it is called with a nonzero selectedID; PosDevID returns it.
    ''' </summary>
    Private _pPosDevId As String
    ''' <summary>
    ''' Date window for GetAuditTrail when no row is selected. CountATRows presets both dates, and
    ''' the dated GetAuditTrail overload overwrites them.
    ''' </summary>
    Private _FromATDate As Date
    Private _ToATDate As Date
    ''' <summary>
    ''' When True, rows are inserted even without a client. Inside a pending transaction they are
    ''' then not buffered for the commit handler.
    ''' </summary>
    Private bsaveATNow As Boolean = False
    ''' <summary>
    ''' These delegates are called on every write rather than cached, so a change in the setting
    ''' applies to the next row stored.
    ''' </summary>
    Private _getAuditTrailEnabled As GetAuditTrailEnabledDelegate
    Private _getAuditTrailTimeFormat As GetAuditTrailTimeFormatDelegate
    Private _getShowUtcOffset As GetShowUtcOffsetDelegate

    Friend Property AuditTrailClient() As IAuditTrailClient Implements IAuditTrailServices.AuditTrailClient
        Get
            AuditTrailClient = atClient
        End Get
        Set(ByVal Value As IAuditTrailClient)
            atClient = Value
        End Set
    End Property
    Property UserId() As String Implements IAuditTrailServices.UserId
        Get
            UserId = _userId
        End Get
        Set(ByVal Value As String)
            _userId = Value
        End Set
    End Property
    ''' <summary>
    ''' Reflects the last code found by StoreLogRow. Assigning it from outside changes the Code that
    ''' AddToTrail gives the next row if StoreLogRow's follow-up query returns no number.
    ''' </summary>
    Property LastLogRowAdded() As Integer Implements IAuditTrailServices.LastLogRowAdded
        Get
            LastLogRowAdded = _LastLogRowsAdded
        End Get
        Set(ByVal Value As Integer)
            _LastLogRowsAdded = Value
        End Set
    End Property
    Property pPosDevId() As String Implements IAuditTrailServices.pPosDevId
        Get
            pPosDevId = _pPosDevId
        End Get
        Set(ByVal Value As String)
            _pPosDevId = Value
        End Set
    End Property

    Property FromATDate() As Date Implements IAuditTrailServices.FromATDate
        Get
            FromATDate = _FromATDate
        End Get
        Set(ByVal Value As Date)
            _FromATDate = Value
        End Set
    End Property

    Property ToATDate() As Date Implements IAuditTrailServices.ToATDate
        Get
            Return _ToATDate
        End Get
        Set(ByVal Value As Date)
            _ToATDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds one AuditLogRow from loose values and sends it through the collection overload. User
    ''' fields come from the PERSON row when iUserCode is nonzero. Otherwise they come from the
    ''' UserId property with a fixed display name. Otherwise they are left at their AuditLogRow
    ''' defaults.
    ''' </summary>
    Public Sub ProcessAuditTrailLog(ByVal sObject As String, ByVal sObjectRef As String,
                                    ByVal iUserCode As Integer, ByVal sDesc As String,
                                    ByVal Iaction As String, ByVal sTable As String,
                                    ByVal sField As String, ByVal sFriendField As String,
                                    ByVal valueBefore As Object, ByVal sValueAfter As String, Optional ByVal bReviewed As Boolean = False,
                                    Optional ByVal nElSignCode As Integer = 0,
                                    Optional ByVal bURights As Boolean = False) Implements IAuditTrailServices.ProcessAuditTrailLog

        ' When auditing is disabled nothing is built, stored or passed to the client.
        If _getAuditTrailEnabled() = True Then
            Try
                Dim logRow As New AuditLogRow
                logRow.ObjectName = sObject
                logRow.ObjectRef = sObjectRef
                ' With iUserCode = 17, three separate lookups read ID, NAME and TITLE from the
                ' PERSON row whose CODE is 17, and the UserId property is ignored.
                If iUserCode <> 0 Then
                    logRow.UserId = DbhGeneral.GetValueWhereX(iUserCode, "ID", "PERSON", "CODE", DataConnection)
                    logRow.UserName = DbhGeneral.GetValueWhereX(iUserCode, "NAME", "PERSON", "CODE", DataConnection)
                    logRow.UserTitle = DbhGeneral.GetValueWhereX(iUserCode, "TITLE", "PERSON", "CODE", DataConnection)
                ElseIf UserId IsNot Nothing AndAlso UserId.Length > 0 Then
                    logRow.UserId = UserId
                    logRow.UserName = "Master Supervisor"
                End If
                logRow.ChangeDescription = sDesc
                logRow.ChangeAction = Iaction
                logRow.Table = sTable
                logRow.Field = sField
                logRow.FriendField = sFriendField
                logRow.ValueBefore = valueBefore
                logRow.ValueAfter = sValueAfter
                logRow.Reviewed = bReviewed
                ' Zero means no electronic signature. A nonzero code makes AddToTrail copy this
                ' row's user onto every row in the batch and link the signature to the stored row.
                logRow.ElectronicSignature = nElSignCode
                ProcessAuditTrailLog(logRow, bURights)
            Catch ex As Exception
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uses False as the rights flag that is passed on to the client.
    ''' </summary>
    Public Sub ProcessAuditTrailLog(ByVal logRow As AuditLogRow) Implements IAuditTrailServices.ProcessAuditTrailLog
        ProcessAuditTrailLog(logRow, False)
    End Sub

    ''' <summary>
    ''' Wraps the row in a one-element collection, so all in-process writes follow the same path
    ''' through the collection overload.
    ''' </summary>
    Public Sub ProcessAuditTrailLog(ByVal logRow As AuditLogRow, ByVal bURights As Boolean)
        Dim logRows As New AuditLogRowCollection
        logRows.Add(logRow)
        ProcessAuditTrailLog(logRows, bURights)
    End Sub

    ''' <summary>
    ''' Writes one row on a new connection with no transaction, so it is kept even if
    ''' DataConnection's transaction rolls back. It skips AddToTrail, so there is no client
    ''' notification, no buffering, no signature linking, and logRow.Code is not set. StoreLogRow
    ''' still updates _LastLogRowsAdded and still checks the enabled delegate.
    ''' </summary>
    Public Sub ProcessAuditTrailLog(ByVal logRow As AuditLogRow, ByVal separateConnectionString As String) Implements IAuditTrailServices.ProcessAuditTrailLog
        Using separateConnection As New OleDbConnection(separateConnectionString)
            separateConnection.Open()
            StoreLogRow(separateConnection, Nothing, logRow.ObjectName, logRow.ObjectRef, logRow.UserId, logRow.UserName, logRow.UserTitle, logRow.ChangeDescription, logRow.ChangeAction, logRow.Table, logRow.Field, logRow.FriendField, logRow.ValueBefore, logRow.ValueAfter, logRow.Reviewed)
            separateConnection.Close()
        End Using
    End Sub

    Public Property saveAtNow() As Boolean Implements IAuditTrailServices.saveAtNow
        Get
            Return bsaveATNow
        End Get
        Set(ByVal Value As Boolean)
            bsaveATNow = Value
        End Set

    End Property

    ''' <summary>
    ''' Decides what happens to a batch. With a client or save-now inside a transaction, the rows
    ''' are stored now and delivered on commit. Outside a transaction they are stored and delivered
    ''' at once. With neither a client nor save-now, only descriptions are rewritten. An empty
    ''' collection does nothing.
    ''' </summary>
    Public Sub ProcessAuditTrailLog(ByVal logRows As AuditLogRowCollection, ByVal bURights As Boolean) Implements IAuditTrailServices.ProcessAuditTrailLog
        If logRows.Count > 0 Then
            ' Or evaluates both operands. Either a registered client or the save-now flag is
            ' enough to insert rows.
            If Not atClient Is Nothing Or bsaveATNow Then
                ' The inserts join the pending transaction, so a rollback removes them from DBLOG
                ' too, and the rollback handler drops the buffered copies.
                If DataConnection.IsTransactionPending Then
                    AddToTrail(logRows)
                    ' With save-now on, the rows are stored but not buffered, so the commit
                    ' handler never passes them to the client.
                    If Not bsaveATNow Then
                        unprocessedAuditTrailRecords.AddRange(logRows)
                    End If
                Else
                    ' No transaction is pending, so the rows are final as soon as they are
                    ' inserted, and the client is told immediately.
                    AddToTrail(logRows)
                    If Not atClient Is Nothing Then atClient.HandleLogRows(logRows, bURights)
                End If
            Else
                ' No insert happens on this path. Each row's existing Code selects the DBLOG row
                ' whose description is replaced.
                updateDescription(logRows)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tries each row's description update up to twice, and continues with the remaining rows after
    ''' a failure. For three rows where the second fails twice, rows one and three are still
    ''' updated, and then the exception is thrown.
    ''' </summary>
    Public Sub updateDescription(ByVal logRows As ValleRo.AuditTrail.AuditLogRowCollection) Implements ValleRo.AuditTrail.IAuditTrailServices.updateDescription
        Dim logrow As AuditLogRow
        Dim bValidDesc As Boolean = True

        For Each logrow In logRows
            If Not (Me.updateDesc(logRows, logrow.ChangeDescription, logrow.Code)) Then
                If Not (Me.updateDesc(logRows, logrow.ChangeDescription, logrow.Code)) Then
                    bValidDesc = False
                End If
            End If
        Next

        If Not bValidDesc Then
            ' Clearing the buffer first keeps rows queued earlier in this transaction from
            ' reaching the client on a later commit.
            unprocessedAuditTrailRecords.Clear()
            ' The exception carries the localized save-error text, with Source set to "cancelEdit"
            ' for the caller to recognise.
            Throw New ValleRo.BxErrorMessageException(Me.uiText.GetMessageText("AT_Save_Err", "Could not save to Audit Trail, see Event Log for more information!")) With {.Source = "cancelEdit"}
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the UPDATE runs without an exception. When the enabled delegate
    ''' returns False, nothing runs and rtn keeps its default False, so updateDescription counts the
    ''' row as failed.
    ''' </summary>
    Private Function updateDesc(ByVal logRows As AuditLogRowCollection, ByVal sDesc As String, ByVal code As Integer) As Boolean
        Dim rtn As Boolean
        If _getAuditTrailEnabled() = True Then
            Try
                ' Uses the shared connection and current transaction, so the update can reach rows
                ' inserted earlier in the same uncommitted transaction.
                elvilixUpdateDescription.Connection = DataConnection.DbConnection
                elvilixUpdateDescription.Transaction = DataConnection.DbTransaction
                elvilixUpdateDescription.Parameters.Item("DESCRIPTION").Value = sDesc
                ' The name here differs from the declared Original_CODE only in case; the
                ' collection's name lookup matches it regardless of case.
                elvilixUpdateDescription.Parameters.Item("original_CODE").Value = code
                ' Allows up to 40 seconds per update before the provider raises a timeout, which
                ' is then caught below.
                elvilixUpdateDescription.CommandTimeout = 40
                elvilixUpdateDescription.ExecuteNonQuery()
                rtn = True
            Catch ex As Exception
                ' The inner empty Catch keeps a failure to write the event log from replacing the
                ' False result.
                Try
                    EventLog.WriteEntry("ELVILIX", _
                    "dbhAudittrail-updateDescription" & ControlChars.CrLf & _
                    "Error occured when inserting description '" _
                    & sDesc & "' in Audit Trail row " & code & " " & ex.Message, EventLogEntryType.Warning)
                Catch
                End Try
                rtn = False
            End Try
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Delivers the buffered rows once per commit. The sender is converted with Convert.ToBoolean
    ''' and used as the rights flag, so a Nothing sender gives False.
    ''' </summary>
    Private Sub Session_TransactionCommitted(ByVal sender As Object, ByVal e As EventArgs)
        If Not atClient Is Nothing AndAlso unprocessedAuditTrailRecords.Count > 0 Then
            atClient.HandleLogRows(unprocessedAuditTrailRecords, Convert.ToBoolean(sender))
            ' The collection object itself was passed to the client, so clearing it here also
            ' empties it for any client that kept the reference.
            unprocessedAuditTrailRecords.Clear()
        End If
    End Sub

    Private Sub Session_TransactionRollback(ByVal sender As Object, ByVal e As EventArgs)
        ' The inserts of these rows were part of the rolled-back transaction, so their buffered
        ' copies are discarded as well.
        unprocessedAuditTrailRecords.Clear()
    End Sub

    ''' <summary>
    ''' Replaces any previously registered client; only one client receives rows.
    ''' </summary>
    Public Sub RegisterClient(ByVal client As IAuditTrailClient) Implements IAuditTrailServices.RegisterClient
        atClient = client
    End Sub

    ''' <summary>
    ''' Stores the dates in the fields rather than passing them along, so later calls without dates
    ''' reuse this window.
    ''' </summary>
    Public Function GetAuditTrail(ByVal state As AuditTrailStates, ByVal selectedID As Integer, ByVal fromDate As Date, ByVal todate As Date) As AuditLogRowCollection Implements IAuditTrailServices.GetAuditTrail
        _FromATDate = fromDate
        _ToATDate = todate
        Return GetAuditTrail(state, selectedID)
    End Function

    ''' <summary>
    ''' With selectedID 0, returns rows filtered by review state and by the stored date window. With
    ''' a selected row, it finds that row's object and a related position or device id, then returns
    ''' every row about that object or referring to that id, with no date filter. Results always
    ''' come newest first by CODE.
    ''' </summary>
    Public Function GetAuditTrail(ByVal state As AuditTrailStates, ByVal selectedID As Integer) As AuditLogRowCollection Implements IAuditTrailServices.GetAuditTrail
        Dim rows As New AuditLogRowCollection
        Dim selectedObj As String = Nothing
        Dim selectedObjRef As String = Nothing
        Dim posCode As String
        Dim funcCode As String
        Dim devCode As String
        Dim selectedPosDevId As String = Nothing
        Dim dataReader As IDataReader
        Dim sqlquery As New StringBuilder
        Dim dataReader_sub As IDataReader


        'For reviewed audit trail
        If selectedID <> 0 Then
            Dim sqlquery2 As New StringBuilder
            sqlquery2.Append(" SELECT OBJECT, OBJECTREF FROM DBLOG ")
            sqlquery2.Append(" WHERE CODE = " & selectedID)
            dataReader_sub = New OleDb.OleDbCommand(sqlquery2.ToString, DataConnection.DbConnection, DataConnection.DbTransaction).ExecuteReader()

            Do While dataReader_sub.Read
                'SYTD-299
                If Not dataReader_sub("OBJECT") Is DBNull.Value Then
                    selectedObj = CType(dataReader_sub("OBJECT"), String)
                Else
                    selectedObj = ""
                End If
                If Not dataReader_sub("OBJECTREF") Is DBNull.Value Then
                    selectedObjRef = CType(dataReader_sub("OBJECTREF"), String)
                Else
                    selectedObjRef = ""
                End If
            Loop
            dataReader_sub.Close()
            dataReader_sub.Dispose()

            ' Follows the SIGNATURE row linked to the selected log row: its POSCODE, or else
            ' DEVCODE, or else EVENTCODE. Codes never assigned stay Nothing, which VB string
            ' comparison treats as empty, so the tests below skip them.
            posCode = DbhGeneral.GetValueWhereX(selectedID, "POSCODE", "SIGNATURE", "DBLOGCODE", DataConnection)
            If posCode = "" Then
                devCode = DbhGeneral.GetValueWhereX(selectedID, "DEVCODE", "SIGNATURE", "DBLOGCODE", DataConnection)
                If devCode = "" Then
                    funcCode = DbhGeneral.GetValueWhereX(selectedID, "EVENTCODE", "SIGNATURE", "DBLOGCODE", DataConnection)
                End If
            End If

            ' A position code resolves to its POSID through the POSITION table.
            If posCode <> "" Then
                selectedPosDevId = DbhGeneral.GetValueWhereX(posCode, "POSID", "POSITION", "POSCODE", DataConnection)
            End If
            ' A device code resolves to its DEVID through the DEVICE table and overwrites any
            ' position id found above.
            If devCode <> "" Then
                selectedPosDevId = DbhGeneral.GetValueWhereX(devCode, "DEVID", "DEVICE", "DEVCODE", DataConnection)
            End If
            ' An event code goes through EVENTHISTORY. Its POSFUNCCODE leads to FUNC.POSCODE and
            ' then to POSITION.POSID; otherwise its DEVFUNCCODE leads to FUNC.DEVCODE and then to
            ' DEVICE.DEVID.
            If funcCode <> "" Then
                posCode = DbhGeneral.GetValueWhereX(funcCode, "POSFUNCCODE", "EVENTHISTORY", "EVENTCODE", DataConnection)
                If posCode <> "" Then
                    selectedPosDevId = DbhGeneral.GetValueWhereX(DbhGeneral.GetValueWhereX(posCode, "POSCODE", "FUNC", "FUNCCODE", DataConnection), "POSID", "POSITION", "POSCODE", DataConnection)
                Else 'try the Device Code
                    posCode = DbhGeneral.GetValueWhereX(funcCode, "DEVFUNCCODE", "EVENTHISTORY", "EVENTCODE", DataConnection)
                    selectedPosDevId = DbhGeneral.GetValueWhereX(DbhGeneral.GetValueWhereX(posCode, "DEVCODE", "FUNC", "FUNCCODE", DataConnection), "DEVID", "DEVICE", "DEVCODE", DataConnection)
                End If
            End If

            ' Saved so PosDevID can report which position or device the listed rows were matched
            ' against.
            _pPosDevId = selectedPosDevId
        End If

        sqlquery.Append(" SELECT REVIEWED, CODE, APPLICATIONVERSION, LOGTIME, OBJECT, OBJECTREF, PERSONID, ")
        sqlquery.Append(" PERSONNAME, PERSONTITLE, DESCRIPTION, LOGACTION, TABLENAME, FIELDNAME, BEFOREVALUE, ")
        sqlquery.Append(" AFTERVALUE, REVIEWTIME, REVIEWEDBY, FRIENDLYFIELDNAME, LOGUTCTIME, REVIEWUTCTIME FROM DBLOG ")
        ' NOTREVIEWED and Reviewed add a WHERE on REVIEWED; any other state adds none and lists
        ' all rows.
        If state = AuditTrailStates.NOTREVIEWED Then
            sqlquery.Append(" WHERE REVIEWED = 0 ")
        ElseIf state = AuditTrailStates.Reviewed Then
            sqlquery.Append(" WHERE REVIEWED <> 0 ")
        End If

        ' The next clause joins with AND when a state filter already opened the WHERE, and opens
        ' it otherwise.
        If selectedID = 0 Then
            If (state = AuditTrailStates.NOTREVIEWED) Or (state = AuditTrailStates.Reviewed) Then
                sqlquery.Append(" AND ")
            Else
                sqlquery.Append(" WHERE ")
            End If

            ' setValidDates swaps and extends the stored fields themselves, so they are saved
            ' here. For a stored window from the 10th to the 5th of a month, the query covers
            ' LOGTIME from the 5th up to but excluding the 11th. The time part is dropped by the
            ' format, so the window is always whole days.
            Dim storedFromATDate As Date = _FromATDate
            Dim storedToATDate As Date = _ToATDate
            setValidDates()
            ' SQL Server and Oracle need different date-conversion syntax. Both receive the date
            ' text in the same MM-dd-yyyy shape.
            If Not Helpers.IsOracle Then
                sqlquery.Append(" (LOGTIME < CONVERT(DATETIME,'")
                sqlquery.Append(Format(_ToATDate, "MM-dd-yyyy"))
                sqlquery.Append("', 102))")
                sqlquery.Append(" AND (LOGTIME >= CONVERT(DATETIME,'")
                sqlquery.Append(Format(_FromATDate, "MM-dd-yyyy"))
                sqlquery.Append("', 102))")
            Else
                sqlquery.Append(" (LOGTIME < TO_DATE('")
                sqlquery.Append(Format(_ToATDate, "MM-dd-yyyy"))
                sqlquery.Append("', 'MM-dd-yyyy'))")
                sqlquery.Append(" AND (LOGTIME >= TO_DATE('")
                sqlquery.Append(Format(_FromATDate, "MM-dd-yyyy"))
                sqlquery.Append("', 'MM-dd-yyyy'))")
            End If
            ' Restoring keeps the caller's dates unswapped and unextended, so repeated calls do
            ' not push the end date one more day each time.
            _FromATDate = storedFromATDate
            _ToATDate = storedToATDate
        Else
            ' With a state filter, the OR alternatives are wrapped in parentheses so that REVIEWED
            ' applies to all of them and not only to the first.
            If (state = AuditTrailStates.NOTREVIEWED) Or (state = AuditTrailStates.Reviewed) Then
                sqlquery.Append(" AND (")
            Else
                sqlquery.Append(" WHERE ")
            End If
            'SYTD-299
            sqlquery.Append(" OBJECT = N'" & Helpers.DuplicateApostrophe(selectedObj) & "' AND OBJECTREF = N'" & Helpers.DuplicateApostrophe(selectedObjRef) & "'")
            ' The alternatives match an OBJECTREF equal to the id, or the id as one side of an "a
            ' <> b" pair, or the id followed by ":" or "/". For id P1, "P1 <> X", "X <> P1:2" and
            ' "P1/A" all match. DuplicateApostrophe doubles quotes so the value stays inside the
            ' literal.
            sqlquery.Append(" OR OBJECTREF = N'" & Helpers.DuplicateApostrophe(selectedPosDevId) & "'")
            sqlquery.Append(" OR OBJECTREF LIKE N'" & Helpers.DuplicateApostrophe(selectedPosDevId) & " <> %'")
            sqlquery.Append(" OR OBJECTREF LIKE N'% <> " & Helpers.DuplicateApostrophe(selectedPosDevId) & "'")
            sqlquery.Append(" OR OBJECTREF LIKE N'" & Helpers.DuplicateApostrophe(selectedPosDevId) & ":%'")
            sqlquery.Append(" OR OBJECTREF LIKE N'% <> " & Helpers.DuplicateApostrophe(selectedPosDevId) & ":%'")
            sqlquery.Append(" OR OBJECTREF LIKE N'" & Helpers.DuplicateApostrophe(selectedPosDevId) & "/%'")
            If (state = AuditTrailStates.NOTREVIEWED) Or (state = AuditTrailStates.Reviewed) Then sqlquery.Append(")")
        End If

        ' Newest rows come first because codes grow with each insert.
        sqlquery.Append(" ORDER BY CODE DESC")


        ' Reads on the shared connection and transaction, so rows inserted but not yet committed
        ' in this session are listed too.
        dataReader = New OleDb.OleDbCommand(sqlquery.ToString, DataConnection.DbConnection, DataConnection.DbTransaction).ExecuteReader()

        Do While dataReader.Read
            ' Each record becomes one AuditLogRow. Null text columns become empty strings, and
            ' null review dates leave the row's date properties at their defaults.
            Dim logRow As New AuditLogRow(dataReader("CODE"))
            With logRow
                .Code = dataReader("CODE")
                .Date = dataReader("LOGTIME")
                If Not dataReader("LOGUTCTIME") Is DBNull.Value Then .UtcDate = dataReader("LOGUTCTIME")
                If Not dataReader("OBJECT") Is DBNull.Value Then
                    .ObjectName = CType(dataReader("OBJECT"), String)
                Else
                    .ObjectName = ""
                End If
                If Not dataReader("OBJECTREF") Is DBNull.Value Then
                    .ObjectRef = CType(dataReader("OBJECTREF"), String)
                Else
                    .ObjectRef = ""
                End If
                If Not dataReader("PERSONID") Is DBNull.Value Then
                    .UserId = CType(dataReader("PERSONID"), String)
                Else
                    .UserId = ""
                End If
                If Not dataReader("PERSONNAME") Is DBNull.Value Then
                    .UserName = CType(dataReader("PERSONNAME"), String)
                Else
                    .UserName = ""
                End If
                If Not dataReader("PERSONTITLE") Is DBNull.Value Then
                    .UserTitle = CType(dataReader("PERSONTITLE"), String)
                Else
                    .UserTitle = ""
                End If
                If Not dataReader("LOGACTION") Is DBNull.Value Then
                    .ChangeAction = CType(dataReader("LOGACTION"), String)
                Else
                    .ChangeAction = ""
                End If
                If Not dataReader("TABLENAME") Is DBNull.Value Then
                    .Table = CType(dataReader("TABLENAME"), String)
                Else
                    .Table = ""
                End If
                ' Field is filled from FRIENDLYFIELDNAME, so readers see the display name that
                ' StoreLogRow wrote from sFriendField.
                If Not dataReader("FRIENDLYFIELDNAME") Is DBNull.Value Then
                    .Field = CType(dataReader("FRIENDLYFIELDNAME"), String)
                Else
                    .Field = ""
                End If
                If Not dataReader("AFTERVALUE") Is DBNull.Value Then
                    .ValueAfter = CType(dataReader("AFTERVALUE"), String)
                Else
                    .ValueAfter = ""
                End If
                If Not dataReader("BEFOREVALUE") Is DBNull.Value Then
                    .ValueBefore = CType(dataReader("BEFOREVALUE"), String)
                Else
                    .ValueBefore = ""
                End If
                If Not dataReader("DESCRIPTION") Is DBNull.Value Then
                    .ChangeDescription = CType(dataReader("DESCRIPTION"), String)
                Else
                    .ChangeDescription = ""
                End If
                If Not dataReader("REVIEWED") Is DBNull.Value Then
                    .Reviewed = CType(dataReader("REVIEWED"), Boolean)
                Else
                    .Reviewed = False
                End If
                If Not dataReader("REVIEWTIME") Is DBNull.Value Then
                    .ReviewedDate = CType(dataReader("REVIEWTIME"), Date)
                End If
                If Not dataReader("REVIEWEDBY") Is DBNull.Value Then
                    ' ReviewedUserName combines the reviewer and the review time into one display
                    ' string; see GetReviewedUserName.
                    .ReviewedUserName = GetReviewedUserName(CType(dataReader("REVIEWEDBY"), String), CType(dataReader("REVIEWTIME"), Date), dataReader)
                Else
                    .ReviewedUserName = ""
                End If
                If Not dataReader("APPLICATIONVERSION") Is DBNull.Value Then
                    .ApplicationVersion = CType(dataReader("APPLICATIONVERSION"), String)
                Else
                    .ApplicationVersion = ""
                End If
                If Not dataReader("REVIEWUTCTIME") Is DBNull.Value Then
                    .ReviewedUtcTime = CType(dataReader("REVIEWUTCTIME"), Date)
                End If


            End With
            rows.Add(logRow)
        Loop
        dataReader.Close()

        Return rows
    End Function

    ''' <summary>
    ''' For reviewer QA1, the result is "QA1 " followed by the review time. When REVIEWUTCTIME is
    ''' stored, the time is formatted by DateTimeHandler using both local and UTC values and the
    ''' show-offset delegate; otherwise local ToString is used.
    ''' </summary>
    Private Function GetReviewedUserName(ByVal reviewedBy As String, ByVal reviewTime As Date, ByRef reader As IDataReader) As String
        If Not reader("REVIEWUTCTIME") Is DBNull.Value Then
            Return reviewedBy & " " & DateTimeHandler.ShowDateTimeWithUTCOffset(reviewTime, CType(reader("REVIEWUTCTIME"), Date), _getShowUtcOffset())
        Else
            Return reviewedBy & " " & reviewTime.ToString
        End If
    End Function

    ''' <summary>
    ''' Runs only when selectedID is 0; otherwise it returns 0 without a query. After counting, it
    ''' presets the date window: with 60000 rows, From is one month before today; with 200 rows,
    ''' From is the date of the lowest-coded row. To is always today.
    ''' </summary>
    Public Function CountATRows(ByVal state As AuditTrailStates, ByVal selectedID As Integer) As Integer Implements IAuditTrailServices.CountATRows
        Dim atRows As Integer
        Dim sqlquery As New StringBuilder

        If selectedID = 0 Then
            sqlquery.Append("SELECT COUNT(*) AS AT FROM DBLOG ")
            If state = AuditTrailStates.NOTREVIEWED Then
                sqlquery.Append(" WHERE REVIEWED = 0 ")
            ElseIf state = AuditTrailStates.Reviewed Then
                sqlquery.Append(" WHERE REVIEWED <> 0 ")
            End If

            ' ExecuteScalar's result is turned into text and then into an Integer, so COUNT(*)
            ' works whatever numeric type the provider returns.
            atRows = CType(New OleDb.OleDbCommand(sqlquery.ToString, _
                                                  DataConnection.DbConnection, DataConnection.DbTransaction).ExecuteScalar.ToString, Integer)

            'If there's too many database rows preset dates to less than a month.
            If atRows > 50000 Then
                _ToATDate = Now.Date
                _FromATDate = Now.Date.AddMonths(-1)
            Else
                _ToATDate = Now.Date
                ' On an empty table the minimum code is 0. GetRowDate finds no row for it and
                ' returns the default Date, so the window starts at that default.
                _FromATDate = GetRowDate(getMinMaxATCode(True))
            End If

        End If

        Return atRows
    End Function

    ''' <summary>
    ''' Applies the same state and whole-day filter as GetAuditTrail but uses the given dates,
    ''' leaving the stored window untouched. Returns 0 without a query when selectedID is nonzero.
    ''' </summary>
    Public Function CountATRowsWithDate(ByVal state As AuditTrailStates, ByVal selectedID As Integer, ByVal fromDate As Date, ByVal todate As Date) As Integer Implements IAuditTrailServices.CountATRowsWithDate
        Dim atRows As Integer
        Dim sqlquery As New StringBuilder
        If selectedID = 0 Then
            sqlquery.Append("SELECT COUNT(*) AS AT FROM DBLOG ")
            If state = AuditTrailStates.NOTREVIEWED Then
                sqlquery.Append(" WHERE REVIEWED = 0 ")
            ElseIf state = AuditTrailStates.Reviewed Then
                sqlquery.Append(" WHERE REVIEWED <> 0 ")
            End If

            If (state = AuditTrailStates.NOTREVIEWED) Or (state = AuditTrailStates.Reviewed) Then
                sqlquery.Append(" AND ")
            Else
                sqlquery.Append(" WHERE ")
            End If

            'swap if necessary
            Dim tempDate As Date
            ' The parameters are ByVal, so swapping and extending them changes only these local
            ' copies.
            If DateTime.Compare(fromDate, todate) > 0 Then
                tempDate = fromDate
                fromDate = todate
                todate = tempDate
            End If
            ' Moving the exclusive upper bound one day later makes the end date itself fully
            ' included.
            todate = todate.AddDays(1)

            If Not Helpers.IsOracle Then
                sqlquery.Append(" (LOGTIME < CONVERT(DATETIME,'")
                sqlquery.Append(Format(todate, "MM-dd-yyyy"))
                sqlquery.Append("', 102))")
                sqlquery.Append(" AND (LOGTIME >= CONVERT(DATETIME,'")
                sqlquery.Append(Format(fromDate, "MM-dd-yyyy"))
                sqlquery.Append("', 102))")
            Else
                sqlquery.Append(" (LOGTIME < TO_DATE('")
                sqlquery.Append(Format(todate, "MM-dd-yyyy"))
                sqlquery.Append("', 'MM-dd-yyyy'))")
                sqlquery.Append(" AND (LOGTIME >= TO_DATE('")
                sqlquery.Append(Format(fromDate, "MM-dd-yyyy"))
                sqlquery.Append("', 'MM-dd-yyyy'))")
            End If

            atRows = CType(New OleDb.OleDbCommand(sqlquery.ToString, _
                                                                  DataConnection.DbConnection, DataConnection.DbTransaction).ExecuteScalar.ToString, Integer)
        End If

        Return atRows

    End Function

    ''' <summary>
    ''' ExecuteScalar returns only the first column, LOGTIME; LOGUTCTIME is selected but not read.
    ''' The value is converted to text and back to Date, so a missing row gives the default Date.
    ''' </summary>
    Public Function GetRowDate(ByVal row As Integer) As Date Implements IAuditTrailServices.GetRowDate
        Dim dateString As String
        Dim rowDate As Date
        Dim sqlquery As New StringBuilder

        sqlquery.Append("SELECT LOGTIME, LOGUTCTIME FROM DBLOG ")
        sqlquery.Append(" WHERE CODE = " & row.ToString)
        dateString = CType(New OleDb.OleDbCommand(sqlquery.ToString, _
                                                                  DataConnection.DbConnection, DataConnection.DbTransaction).ExecuteScalar, String)
        If dateString <> "" Then
            rowDate = CType(dateString, Date)
        End If
        Return rowDate
    End Function

    ''' <summary>
    ''' On an empty table MIN and MAX return DBNull, whose ToString is empty, which maps to 0.
    ''' </summary>
    Public Function getMinMaxATCode(ByVal bMin As Boolean) As Integer Implements IAuditTrailServices.getMinMaxATCode
        Dim sqlquery As New StringBuilder
        Dim rowIndex As Integer
        Dim stringValue As String
        If bMin = True Then
            sqlquery.Append("SELECT MIN(CODE) FROM DBLOG ")
        Else
            sqlquery.Append("SELECT MAX(CODE) FROM DBLOG ")
        End If

        stringValue = New OleDb.OleDbCommand(sqlquery.ToString, DataConnection.DbConnection _
                                             , DataConnection.DbTransaction).ExecuteScalar.ToString
        If stringValue = "" Then
            rowIndex = 0
        Else
            rowIndex = CType(stringValue, Integer)
        End If

        Return rowIndex
    End Function

    ''' <summary>
    ''' Asks the database for its current UTC time in each dialect's syntax. Called only when the
    ''' time-format delegate selects UTC_DB_SERVER.
    ''' </summary>
    Private Function getAuditTrailServerTime() As DateTime
        Dim sqlquery As New StringBuilder

        If Helpers.IsOracle Then
            sqlquery.Append("SELECT sys_extract_utc(systimestamp) from dual ")
        Else
            sqlquery.Append("SELECT GETUTCDATE() ")
        End If

        Return Convert.ToDateTime(New OleDb.OleDbCommand(sqlquery.ToString, DataConnection.DbConnection, _
                                            DataConnection.DbTransaction).ExecuteScalar)
    End Function

    ''' <summary>
    ''' Changes the stored FromATDate and ToATDate, not a copy. GetAuditTrail restores the stored
    ''' dates after building its query.
    ''' </summary>
    Private Sub setValidDates()
        'swap if necessary
        If DateTime.Compare(FromATDate, ToATDate) > 0 Then
            Dim tempDate As New Date
            tempDate = FromATDate
            FromATDate = ToATDate
            ToATDate = tempDate
        End If
        ' Adding one day after the swap turns the To date into an exclusive bound that still
        ' includes the whole of that day.
        ToATDate = ToATDate.AddDays(1)
    End Sub

    ''' <summary>
    ''' A first pass finds the first row carrying an electronic signature. A second pass stores
    ''' every row under that row's user, gives each its new code, and links signed rows to their
    ''' SIGNATURE record. For three rows where the second has signature 55 by user B, all three are
    ''' stored as user B, and SIGNATURE 55 gets the second row's code.
    ''' </summary>
    Public Sub AddToTrail(ByVal logRows As AuditLogRowCollection) Implements IAuditTrailServices.AddToTrail
        Dim electronicSignatureRow As AuditLogRow = Nothing
        For Each logRow As AuditLogRow In logRows
            If logRow.ElectronicSignature <> 0 Then
                electronicSignatureRow = New AuditLogRow
                electronicSignatureRow.UserId = logRow.UserId
                electronicSignatureRow.UserName = logRow.UserName
                electronicSignatureRow.UserTitle = logRow.UserTitle
                ' Only the first signed row's user is used, even if later rows carry other
                ' signatures.
                Exit For
            End If
        Next
        For Each logRow As AuditLogRow In logRows
            If Not electronicSignatureRow Is Nothing Then
                logRow.UserId = electronicSignatureRow.UserId
                logRow.UserName = electronicSignatureRow.UserName
                logRow.UserTitle = electronicSignatureRow.UserTitle
            End If
            StoreLogRow(DataConnection.DbConnection, DataConnection.DbTransaction, _
                        logRow.ObjectName, logRow.ObjectRef, logRow.UserId, logRow.UserName, logRow.UserTitle, logRow.ChangeDescription, logRow.ChangeAction, logRow.Table, logRow.Field, logRow.FriendField, logRow.ValueBefore, logRow.ValueAfter, logRow.Reviewed)
            ' Skipped when auditing is disabled, because StoreLogRow then inserts nothing and
            ' _LastLogRowsAdded still holds an earlier row's code.
            If _getAuditTrailEnabled() = True Then
                logRow.Code = _LastLogRowsAdded
                If logRow.ElectronicSignature <> 0 Then
                    UpdateAuditTrailReference(logRow.ElectronicSignature, _LastLogRowsAdded)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills cmdAddLogRow's positional parameters and inserts one DBLOG row on the given connection
    ''' and transaction, then finds the new CODE. Empty text values are not assigned, so those
    ''' parameters keep what ClearParameters left. Any failure is logged and replaced by a localized
    ''' BxErrorMessageException.
    ''' </summary>
    Private Sub StoreLogRow(ByVal DbConnection As System.Data.OleDb.OleDbConnection, ByVal DbTransaction As System.Data.OleDb.OleDbTransaction, ByVal sObject As String, ByVal sObjectRef As String, ByVal UserId As String, ByVal UserName As String, ByVal UserTitle As String, ByVal sDesc As String, ByVal Iaction As String, ByVal sTable As String, ByVal sField As String, ByVal sFriendField As String, ByVal valueBefore As Object, ByVal valueAfter As Object, ByVal bReviewed As Boolean)
        If _getAuditTrailEnabled() = True Then
            Try
                AldeNex.Helpers.ClearParameters(cmdAddLogRow.Parameters)
                ' A row with no user falls back to the UserId property with the fixed name "Master
                ' Supervisor", the same fallback as the loose-value overload.
                If UserId = "" AndAlso Not Me.UserId Is Nothing AndAlso Me.UserId.Length > 0 Then
                    UserId = Me.UserId
                    UserName = "Master Supervisor"
                End If

                cmdAddLogRow.Connection = DbConnection
                cmdAddLogRow.Transaction = DbTransaction
                If productVersion <> "" Then cmdAddLogRow.Parameters("APPLICATIONVERSION").Value = productVersion

                ' A single clock reading feeds both LOGTIME and LOGUTCTIME, so in client modes the
                ' two columns describe the same instant.
                Dim currentdatetime As DateTime = DateTime.Now
                If _getAuditTrailTimeFormat() = TimeFormatStates.UTC_DB_SERVER Then
                    cmdAddLogRow.Parameters("LOGTIME").Value = getAuditTrailServerTime()
                ElseIf _getAuditTrailTimeFormat() = TimeFormatStates.UTC_CLIENT Then
                    cmdAddLogRow.Parameters("LOGTIME").Value = currentdatetime.ToUniversalTime
                Else
                    cmdAddLogRow.Parameters("LOGTIME").Value = currentdatetime
                End If
                cmdAddLogRow.Parameters("LOGUTCTIME").Value = currentdatetime.ToUniversalTime()

                ' Known table keys become localized display names; any other text, including a
                ' name that is already friendly, is stored unchanged.
                If GetFriendlyObjectName(sObject) <> "" Then cmdAddLogRow.Parameters("OBJECT").Value = GetFriendlyObjectName(sObject)
                If sObjectRef <> "" Then cmdAddLogRow.Parameters("OBJECTREF").Value = sObjectRef

                If UserId <> "" Then cmdAddLogRow.Parameters("PERSONID").Value = UserId
                If UserName <> "" Then cmdAddLogRow.Parameters("PERSONNAME").Value = UserName
                If UserTitle <> "" Then cmdAddLogRow.Parameters("PERSONTITLE").Value = UserTitle
                If sDesc <> "" Then cmdAddLogRow.Parameters("DESCRIPTION").Value = sDesc
                If Iaction <> "" Then cmdAddLogRow.Parameters("LOGACTION").Value = Iaction
                If sTable <> "" Then cmdAddLogRow.Parameters("TABLENAME").Value = sTable
                If sField <> "" Then cmdAddLogRow.Parameters("FIELDNAME").Value = sField
                If sFriendField <> "" Then cmdAddLogRow.Parameters("FRIENDLYFIELDNAME").Value = sFriendField
                ' Values longer than 1000 characters are cut to their first 1000 before being
                ' stored, so a 1500-character value keeps characters 1 to 1000.
                If Not valueBefore Is Nothing AndAlso valueBefore.ToString <> "" Then
                    If valueBefore.ToString.Length > 1000 Then
                        cmdAddLogRow.Parameters("BEFOREVALUE").Value = valueBefore.ToString.Substring(0, 1000)
                    Else
                        cmdAddLogRow.Parameters("BEFOREVALUE").Value = valueBefore.ToString
                    End If
                End If
                If Not valueAfter Is Nothing AndAlso valueAfter.ToString <> "" Then
                    If valueAfter.ToString.Length > 1000 Then
                        cmdAddLogRow.Parameters("AFTERVALUE").Value = valueAfter.ToString.Substring(0, 1000)
                    Else
                        cmdAddLogRow.Parameters("AFTERVALUE").Value = valueAfter.ToString
                    End If
                End If
                ' The Boolean goes into an unsigned tiny-int parameter. The review columns are set
                ' to DBNull explicitly so a new row always starts unreviewed in time and reviewer.
                cmdAddLogRow.Parameters("REVIEWED").Value = bReviewed
                cmdAddLogRow.Parameters("REVIEWTIME").Value = DBNull.Value
                cmdAddLogRow.Parameters("REVIEWUTCTIME").Value = DBNull.Value
                cmdAddLogRow.Parameters("REVIEWEDBY").Value = DBNull.Value
                cmdAddLogRow.CommandTimeout = 40
                Try
                    cmdAddLogRow.ExecuteNonQuery()
                Catch exDateField As Exception
                    ' When the provider rejects the UTC columns, the insert is retried without
                    ' them. The two parameters are removed so the remaining seventeen, bound by
                    ' position, line up with the seventeen placeholders of the shorter statement.
                    If TypeOf exDateField Is System.Data.OleDb.OleDbException AndAlso (exDateField.Message.Contains("LOGUTCTIME") Or exDateField.Message.Contains("REVIEWUTCTIME")) Then
                        Dim sInsert_log_row As String = cmdAddLogRow.CommandText
                        cmdAddLogRow.Parameters.RemoveAt("LOGUTCTIME")
                        cmdAddLogRow.Parameters.RemoveAt("REVIEWUTCTIME")

                        cmdAddLogRow.CommandText = "INSERT INTO DBLOG (APPLICATIONVERSION, LOGTIME, OBJECT, OBJECTREF, PERSONID, PERSONNAME, " _
                        & "PERSONTITLE, DESCRIPTION, LOGACTION, TABLENAME, FIELDNAME, FRIENDLYFIELDNAME, BEFOREVALUE, AFTERVALUE, REVIEWED, REVIEWTIME, REVIEWEDBY) VALUES " _
                        & "(?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"

                        cmdAddLogRow.ExecuteNonQuery()
                        cmdAddLogRow.CommandText = sInsert_log_row
                        ' The original text is restored and the two parameters are appended at the
                        ' end, the same positions they had before, so the next call binds in the
                        ' original order.
                        cmdAddLogRow.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("LOGUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LOGUTCTIME"), New System.Data.OleDb.OleDbParameter("REVIEWUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "REVIEWUTCTIME")})
                    Else
                        ' Any other failure goes to the outer Catch, which logs it and raises the
                        ' localized error.
                        Throw
                    End If
                End Try
                ' Read on the same connection and transaction right after the insert, so the new
                ' row is visible, among the rows of this row's user and object, so that a row another
                ' session adds meanwhile for another user or object is not taken. The value becomes
                ' _LastLogRowsAdded, which callers use as the new row's Code.
                Dim cmdLastCode As New OleDb.OleDbCommand("SELECT MAX(CODE) AS CODE FROM DBLOG WHERE (PERSONID = ? OR PERSONID IS NULL AND ? IS NULL) AND (OBJECTREF = ? OR OBJECTREF IS NULL AND ? IS NULL)", DbConnection, DbTransaction)
                ' Each positional placeholder needs its own parameter, so every value is bound
                ' twice: once for the equality test and once for the IS NULL test that matches
                ' rows stored with no user or reference.
                cmdLastCode.Parameters.Add("PERSONID", OleDb.OleDbType.VarWChar, 20).Value = cmdAddLogRow.Parameters("PERSONID").Value
                cmdLastCode.Parameters.Add("PERSONIDNULL", OleDb.OleDbType.VarWChar, 20).Value = cmdAddLogRow.Parameters("PERSONID").Value
                cmdLastCode.Parameters.Add("OBJECTREF", OleDb.OleDbType.VarWChar, 254).Value = cmdAddLogRow.Parameters("OBJECTREF").Value
                cmdLastCode.Parameters.Add("OBJECTREFNULL", OleDb.OleDbType.VarWChar, 254).Value = cmdAddLogRow.Parameters("OBJECTREF").Value
                Dim result As Object = cmdLastCode.ExecuteScalar()

                ' When the query gives no number, _LastLogRowsAdded keeps its previous value, and
                ' AddToTrail assigns that older code.
                If Not result Is Nothing AndAlso Not result Is DBNull.Value AndAlso IsNumeric(result) Then
                    Me._LastLogRowsAdded = CType(result, Integer)
                End If
            Catch e As Exception
                ' Only the event-log text differs by whether a user was known. Failures to write
                ' the log are ignored, and the original exception reaches callers only through the
                ' log.
                If UserId = "" Then
                    Try
                        EventLog.WriteEntry("ELVILIX", "dbhAudittrail-storeLogRow" & ControlChars.CrLf & "UserID = Nothing " & e.Message)
                    Catch
                    End Try
                Else
                    Try
                        EventLog.WriteEntry("ELVILIX", "dbhAudittrail-storeLogRow" & ControlChars.CrLf & e.Message)
                    Catch
                    End Try
                End If
                Throw New BxErrorMessageException(Me.uiText.GetMessageText("AT_Save_Err", "Could not save to Audit Trail, see Event Log for more information!"))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Maps an object's type to a table key and then to its display name. TypeOf also matches
    ''' derived types, so the first matching branch wins. Types not listed give Nothing.
    ''' </summary>
    Public Function GetFriendlyObjectName(ByVal renlero As ValleRo.RenleRo.Base) As String Implements IAuditTrailServices.GetFriendlyObjectName
        If TypeOf renlero Is ValleRo.RenleRo.Pos Then
            Return GetFriendlyObjectName("POSITION")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.PlantItem Then
            Return GetFriendlyObjectName("PLANTSTRUCTURE")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.Dev Then
            Return GetFriendlyObjectName("DEVICE")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.CalProcedure Then
            Return GetFriendlyObjectName("CALPROCEDURE")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.User Then
            Return GetFriendlyObjectName("PERSON")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.UserGroup Then
            Return GetFriendlyObjectName("PERSONGROUP")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.Manufacturer Then
            Return GetFriendlyObjectName("MANUFACTUR")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.Model Then
            Return GetFriendlyObjectName("MODEL")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.Calibrator Then
            Return GetFriendlyObjectName("CALIBRATOR")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.CalModule Then
            Return GetFriendlyObjectName("CALMODULE")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.CalModuleRange Then
            Return GetFriendlyObjectName("MODRANGE")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.CalibratorModel Then
            Return GetFriendlyObjectName("CALMODEL")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.CalModuleModel Then
            Return GetFriendlyObjectName("MODULEMODEL")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.Result Then
            Return GetFriendlyObjectName("CALREPEATHISTORY")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.SetObj Then
            Return GetFriendlyObjectName("SETDESCRIPTION")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.TemplFunc Then
            Return GetFriendlyObjectName("FUNCTEMPLATE")
        ElseIf TypeOf renlero Is ValleRo.RenleRo.FuncBase Or TypeOf renlero Is ValleRo.RenleRo.ListObj Then
            Return GetFriendlyObjectName("FUNC")
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns localized text for a table key, with an English default. Several keys share one
    ''' label, for example EVENTHISTORY and CALREPEATHISTORY both default to "Calibration Result",
    ''' and PROCEDURETEMPLATE looks up the text key "PROCEDURE_Template". Unknown keys are returned
    ''' as given.
    ''' </summary>
    Public Function GetFriendlyObjectName(ByVal objName As String) As String Implements IAuditTrailServices.GetFriendlyObjectName
        If objName = "POSITION" Then
            Return Me.uiText.GetUniversalText(objName, "Position")
        ElseIf objName = "PLANTSTRUCTURE" Then
            Return Me.uiText.GetUniversalText(objName, "Plant Node")
        ElseIf objName = "DEVICE" Then
            Return Me.uiText.GetUniversalText(objName, "Device")
        ElseIf objName = "FUNC" Or objName = "ENTITY" Or objName = "FUNCSCALE" Then
            Return Me.uiText.GetUniversalText(objName, "Function")
        ElseIf objName = "CALPROCEDURE" Then
            Return Me.uiText.GetUniversalText(objName, "Procedure")
        ElseIf objName = "PERSON" Then
            Return Me.uiText.GetUniversalText(objName, "User")
        ElseIf objName = "PERSONGROUP" Then
            Return Me.uiText.GetUniversalText(objName, "User Group")
        ElseIf objName = "MANUFACTUR" Then
            Return Me.uiText.GetUniversalText(objName, "Manufacturer")
        ElseIf objName = "MODEL" Then
            Return Me.uiText.GetUniversalText(objName, "Model")
        ElseIf objName = "CALIBRATOR" Then
            Return Me.uiText.GetUniversalText(objName, "Calibrator")
        ElseIf objName = "CALMODULE" Then
            Return Me.uiText.GetUniversalText(objName, "Calibrator Module")
        ElseIf objName = "MODRANGE" Then
            Return Me.uiText.GetUniversalText(objName, "Module Range")
        ElseIf objName = "CALMODEL" Then
            Return Me.uiText.GetUniversalText(objName, "Calibrator Model")
        ElseIf objName = "MODULEMODEL" Then
            Return Me.uiText.GetUniversalText(objName, "Module Model")
        ElseIf objName = "CALREPEATHISTORY" Or objName = "EVENTHISTORY" Then
            Return Me.uiText.GetUniversalText(objName, "Calibration Result")
        ElseIf objName = "SETDESCRIPTION" Then
            Return Me.uiText.GetUniversalText(objName, "Sets")
        ElseIf objName = "FUNCTEMPLATE" Or objName = "ENTITYTEMPLATE" Then
            Return Me.uiText.GetUniversalText(objName, "Function Template")
        ElseIf objName = "PROCEDURETEMPLATE" Then
            Return Me.uiText.GetUniversalText("PROCEDURE_Template", "Procedure Template")
        ElseIf objName = "MEASUNIT" Then
            Return Me.uiText.GetUniversalText(objName, "User Defined Unit")
        ElseIf objName = "CALIBHIER" Then
            Return Me.uiText.GetUniversalText("CALIBHIER", "Calibrator Hierarchy")
        ElseIf objName = "PCONNECT" Then
            Return Me.uiText.GetUniversalText("PCONNECT", "Process Connection")
        ElseIf objName = "PMEDIUM" Then
            Return Me.uiText.GetUniversalText("PMEDIUM", "Process Medium")
        ElseIf objName = "SIGNSTATUS" Then
            Return Me.uiText.GetUniversalText("SIGNSTATUS", "Signature Status")
        ElseIf objName = "LOGDESCTEMPLATE" Then
            Return Me.uiText.GetUniversalText("LOGDESCTEMPLATE", "Audit Trail Description")
        ElseIf objName = "SENSORTYPE" Then
            Return Me.uiText.GetUniversalText(objName, "Custom Sensor Type")
        Else
            Return objName
        End If
    End Function

    ''' <summary>
    ''' Marks the given codes reviewed, with one shared local time, UTC time and reviewer for the
    ''' whole call. The SQL touches only rows still unreviewed, so earlier reviews keep their
    ''' reviewer and time. For {0, 12, 12}, zero is skipped, 12 is updated once, the repeat changes
    ''' nothing, and the event is raised once.
    ''' </summary>
    Public Sub SetReviewed(ByVal logCodeArray() As Integer) Implements IAuditTrailServices.SetReviewed
        Dim pos As Integer
        Dim bSaved As Boolean = False
        Dim currentDate As DateTime = DateTime.Now

        cmdSetReviewed.Connection = DataConnection.DbConnection
        cmdSetReviewed.Transaction = DataConnection.DbTransaction
        cmdSetReviewed.Parameters("REVIEWTIME").Value = currentDate
        cmdSetReviewed.Parameters("REVIEWUTCTIME").Value = currentDate.ToUniversalTime()
        cmdSetReviewed.Parameters("REVIEWEDBY").Value = UserId

        For Each pos In logCodeArray
            If pos = 0 Then Continue For
            cmdSetReviewed.Parameters("CODE").Value = pos
            ' Running the UPDATE through ExecuteReader and closing the reader at once executes it
            ' for its effect only.
            cmdSetReviewed.ExecuteReader.Close()
            bSaved = True
        Next

        ' Raised when at least one nonzero code was sent, even if no row actually changed.
        If bSaved Then RaiseEvent AuditTrailReviewed(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Returns the texts of description templates not marked removed, with null values as empty
    ''' strings, in the order the database returns them.
    ''' </summary>
    Public Function GetDescriptions() As ArrayList Implements IAuditTrailServices.GetDescriptions
        Dim dataReader As IDataReader
        Dim al As New ArrayList

        cmdGetDescriptions.Connection = DataConnection.DbConnection
        cmdGetDescriptions.Transaction = DataConnection.DbTransaction

        dataReader = cmdGetDescriptions.ExecuteReader
        Do While dataReader.Read
            If dataReader("VALUE") Is DBNull.Value Then
                al.Add("")
            Else
                al.Add(CType(dataReader("VALUE"), String))
            End If
        Loop
        dataReader.Close()

        Return al
    End Function

    ''' <summary>
    ''' Inserts a new description template, then writes an audit row whose object is the template's
    ''' display name and whose reference is the description itself. It calls StoreLogRow directly,
    ''' so no client is notified and nothing is buffered.
    ''' </summary>
    Public Sub SetDescription(ByVal desc As String, ByVal sUserID As String, ByVal sUserName As String, ByVal sUserTitle As String) Implements IAuditTrailServices.SetDescription
        cmdSetDescription.Connection = DataConnection.DbConnection
        cmdSetDescription.Transaction = DataConnection.DbTransaction
        cmdSetDescription.Parameters("VALUE").Value = desc

        cmdSetDescription.ExecuteReader.Close()

        StoreLogRow(DataConnection.DbConnection, DataConnection.DbTransaction, GetFriendlyObjectName("LOGDESCTEMPLATE"), desc, sUserID, sUserName, sUserTitle, "", Me.uiText.GetUniversalText("CREATED", "Created"), "", "", "", "", "", False)
    End Sub

    ''' <summary>
    ''' Writes the new log code into SIGNATURE.DBLOGCODE for the given signature. OleDb errors are
    ''' caught and ignored, so a failed link does not stop the remaining rows from being stored.
    ''' </summary>
    Friend Sub UpdateAuditTrailReference(ByVal nElSignCode As Integer, ByVal nAuditTrailCode As Integer)
        cmdUpdateAuditTrailReference.Connection = DataConnection.DbConnection
        cmdUpdateAuditTrailReference.Transaction = DataConnection.DbTransaction
        Try
            cmdUpdateAuditTrailReference.Parameters("DBLOGCODE").Value = nAuditTrailCode
            cmdUpdateAuditTrailReference.Parameters("CODE").Value = nElSignCode
            cmdUpdateAuditTrailReference.ExecuteNonQuery()
        Catch exUKException As OleDb.OleDbException
        End Try
    End Sub

    ''' <summary>
    ''' Returns the id found by the last GetAuditTrail call that had a selected row.
    ''' </summary>
    Public Function PosDevID() As String Implements IAuditTrailServices.PosDevID
        Return pPosDevId
    End Function

    ''' <summary>
    ''' Raised by SetReviewed after it has sent at least one update.
    ''' </summary>
    Public Event AuditTrailReviewed As System.EventHandler Implements IAuditTrailServices.AuditTrailReviewed
End Class
