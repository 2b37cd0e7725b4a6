' DbhDevice reads and changes device records in the DEVICE table and in the tables that hang off a
' device: JOINT links to positions, FUNC functions, accessibility groups, signatures, document
' links and pending work orders. Most methods bind a command to the connection and transaction
' exposed by DataConnection just before running it, so their work joins whatever transaction the
' caller has open. GetSubItemsForDev is the hub: it builds the list of functions and positions
' under a device, and DeleteDevice, CopyDevice, CheckOutDevice and CheckInDevice walk that list.
' Function work is handed to DbhFunction and position check-out and check-in to DbhPosition.
' SetdbhPosition must be called before any check-out or check-in that reaches a position, and
' changes are recorded through the audit trail logger given to the constructor.
Option Strict On
Option Explicit On 

Imports System.Data.OleDb
Imports ValleRo.AuditTrail
Imports ValtaRa

''' <summary>
''' DataConnection, used throughout, is not declared here and so comes from DbhBase.
''' </summary>
Public Class DbhDevice
    Inherits DbhBase
    '========================================================================================================
    'PRIVATE VARIABLES
    '========================================================================================================
    Private dbhFunction As DbhFunction
    ''' <summary>
    ''' Stays Nothing until SetdbhPosition runs, and is used only when check-out or check-in
    ''' cascades to positions.
    ''' </summary>
    Private dbhPosition As DbhPosition
    ''' <summary>
    ''' Supplies the localized captions written into audit records; each lookup passes a fallback
    ''' text as its second argument.
    ''' </summary>
    Private uiText As ValleRo.IUIText
    ''' <summary>
    ''' Receives one record for each device, function, link or work order change made by this class.
    ''' </summary>
    Private auditTrailLog As IAuditTrailEmbedder
    ''' <summary>
    ''' Positional parameters TODEVICEID then FROMDEVICEID, matching the SET and WHERE placeholders
    ''' in that order.
    ''' </summary>
    Protected WithEvents cmdRenameDeviceWorkorder As OleDbCommand
    ''' <summary>
    ''' Lists the numbers of pending work orders with status code 1 whose DEVICEID equals the
    ''' device's display string.
    ''' </summary>
    Protected WithEvents cmdGetPendingWoList As OleDbCommand
    ''' <summary>
    ''' Run through ExecuteScalar, so only the first column of the first row of its stored SQL is
    ''' read.
    ''' </summary>
    Protected WithEvents cmdDeviceHasProcedures As OleDbCommand
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Disposed in Dispose when it is set.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Designer-time connection; at run time each method rebinds its command to DataConnection or
    ''' to a connection passed in.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Its SQL is loaded from the component resources and takes the device code as its single
    ''' positional parameter.
    ''' </summary>
    Protected WithEvents cmdGetFreeActiveDeviceFunctions As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdIsActiveDevice As OleDbCommand
    ''' <summary>
    ''' Returns the spare positions of a device; GetSubItemsForDev reads POSID, POSCODE, NAME,
    ''' STATUS and ISACTIVE from its rows.
    ''' </summary>
    Protected WithEvents cmdSpareForPosition As OleDbCommand
    Protected WithEvents cmdGetNumberOfDevices As OleDbCommand
    ''' <summary>
    ''' Matches JOINT rows with JOINTSTATUS 1, which both IsInstalledDevice and InstalledInPosition
    ''' treat as an installation.
    ''' </summary>
    Protected WithEvents cmdIsInstalledDevice As OleDbCommand
    Protected WithEvents cmdGetFromDevice As OleDbCommand
    ''' <summary>
    ''' Parameters are bound by position, so they must stay in the same order as the placeholders of
    ''' the stored UPDATE, with DEVCODE last.
    ''' </summary>
    Protected WithEvents cmdUpdateDevice As OleDbCommand
    Protected WithEvents cmdGetModelByDevice As OleDbCommand
    Protected WithEvents cmdGetPositionCodeForDevice As OleDbCommand
    Protected WithEvents cmdClearAccessibility As OleDbCommand
    Protected WithEvents cmdInsertAccessibility As OleDbCommand
    Protected WithEvents cmdGetDeviceAccessibility As OleDbCommand
    Protected WithEvents cmdGetDevID As OleDbCommand
    ''' <summary>
    ''' The final STATUS_BEFORE parameter fills the STATUS &lt;&gt; ? guard, so the update changes
    ''' nothing when the device already holds the new status.
    ''' </summary>
    Protected WithEvents cmdUpdateDeviceStatus As OleDbCommand
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhDevice))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetFreeActiveDeviceFunctions = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsActiveDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdSpareForPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetNumberOfDevices = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsInstalledDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetFromDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModelByDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPositionCodeForDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdClearAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDeviceAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevID = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateDeviceStatus = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDeviceById = New System.Data.OleDb.OleDbCommand()
        Me.cmdRenameDeviceWorkorder = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPendingWoList = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeviceHasProcedures = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\CMXSQLEXPRESS12;Us" &
    "er ID=sa;Initial Catalog=ELVILIX_Database"
        '
        'cmdGetFreeActiveDeviceFunctions
        '
        Me.cmdGetFreeActiveDeviceFunctions.CommandText = resources.GetString("cmdGetFreeActiveDeviceFunctions.CommandText")
        Me.cmdGetFreeActiveDeviceFunctions.Connection = Me.OleDbConnection1
        Me.cmdGetFreeActiveDeviceFunctions.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdIsActiveDevice
        '
        Me.cmdIsActiveDevice.CommandText = "SELECT ISACTIVE FROM DEVICE WHERE (DEVCODE = ?)"
        Me.cmdIsActiveDevice.Connection = Me.OleDbConnection1
        Me.cmdIsActiveDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdSpareForPosition
        '
        Me.cmdSpareForPosition.CommandText = resources.GetString("cmdSpareForPosition.CommandText")
        Me.cmdSpareForPosition.Connection = Me.OleDbConnection1
        Me.cmdSpareForPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetNumberOfDevices
        '
        Me.cmdGetNumberOfDevices.CommandText = "SELECT COUNT(*) AS NDEV FROM DEVICE"
        Me.cmdGetNumberOfDevices.Connection = Me.OleDbConnection1
        '
        'cmdIsInstalledDevice
        '
        Me.cmdIsInstalledDevice.CommandText = "SELECT DEVCODE, POSCODE FROM JOINT WHERE (DEVCODE = ?) AND (JOINTSTATUS = 1)"
        Me.cmdIsInstalledDevice.Connection = Me.OleDbConnection1
        Me.cmdIsInstalledDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetFromDevice
        '
        Me.cmdGetFromDevice.CommandText = "SELECT * FROM DEVICE WHERE (DEVCODE = ?)"
        Me.cmdGetFromDevice.Connection = Me.OleDbConnection1
        Me.cmdGetFromDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdUpdateDevice
        '
        Me.cmdUpdateDevice.CommandText = resources.GetString("cmdUpdateDevice.CommandText")
        Me.cmdUpdateDevice.Connection = Me.OleDbConnection1
        Me.cmdUpdateDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"), New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"), New System.Data.OleDb.OleDbParameter("OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERGROUPCODE"), New System.Data.OleDb.OleDbParameter("OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERPERSONCODE"), New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"), New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"), New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"), New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"), New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"), New System.Data.OleDb.OleDbParameter("SENSORSERIALNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "SENSORSERIALNUMBER"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetModelByDevice
        '
        Me.cmdGetModelByDevice.CommandText = "SELECT MODELCODE FROM DEVICE WHERE (DEVCODE = ?)"
        Me.cmdGetModelByDevice.Connection = Me.OleDbConnection1
        Me.cmdGetModelByDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetPositionCodeForDevice
        '
        Me.cmdGetPositionCodeForDevice.CommandText = "SELECT DISTINCT POSCODE FROM JOINT WHERE (DEVCODE = ?) AND (JOINTSTATUS = 1)"
        Me.cmdGetPositionCodeForDevice.Connection = Me.OleDbConnection1
        Me.cmdGetPositionCodeForDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdClearAccessibility
        '
        Me.cmdClearAccessibility.CommandText = "DELETE FROM DEVICEACCESSIBILITY WHERE (DEVCODE = ?)"
        Me.cmdClearAccessibility.Connection = Me.OleDbConnection1
        Me.cmdClearAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdInsertAccessibility
        '
        Me.cmdInsertAccessibility.CommandText = "INSERT INTO DEVICEACCESSIBILITY (DEVCODE, PGRPCODE) VALUES (?, ?)"
        Me.cmdInsertAccessibility.Connection = Me.OleDbConnection1
        Me.cmdInsertAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdGetDeviceAccessibility
        '
        Me.cmdGetDeviceAccessibility.CommandText = resources.GetString("cmdGetDeviceAccessibility.CommandText")
        Me.cmdGetDeviceAccessibility.Connection = Me.OleDbConnection1
        Me.cmdGetDeviceAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetDevID
        '
        Me.cmdGetDevID.CommandText = "SELECT DEVID FROM DEVICE WHERE (DEVCODE = ?)"
        Me.cmdGetDevID.Connection = Me.OleDbConnection1
        Me.cmdGetDevID.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdUpdateDeviceStatus
        '
        Me.cmdUpdateDeviceStatus.CommandText = "UPDATE DEVICE SET STATUS = ?, STATUSUSER = ?, STATUSTIME = ?, STATUSLOCATION = ?," &
    " STATUSUTCTIME = ? WHERE (DEVCODE = ?) AND (STATUS <> ?)"
        Me.cmdUpdateDeviceStatus.Connection = Me.OleDbConnection1
        Me.cmdUpdateDeviceStatus.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"), New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"), New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"), New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("STATUS_BEFORE", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS")})
        '
        'cmdGetDeviceById
        '
        Me.cmdGetDeviceById.CommandText = resources.GetString("cmdGetDeviceById.CommandText")
        Me.cmdGetDeviceById.Connection = Me.OleDbConnection1
        Me.cmdGetDeviceById.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")})
        '
        'cmdRenameDeviceWorkorder
        '
        Me.cmdRenameDeviceWorkorder.CommandText = "UPDATE WORKORDERPENDING SET DEVICEID = ? WHERE (DEVICEID = ?)"
        Me.cmdRenameDeviceWorkorder.Connection = Me.OleDbConnection1
        Me.cmdRenameDeviceWorkorder.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TODEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID"), New System.Data.OleDb.OleDbParameter("FROMDEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVICEID", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetPendingWoList
        '
        Me.cmdGetPendingWoList.CommandText = "SELECT WORKORDERNUMBER FROM WORKORDERPENDING WHERE (WORKORDERSTATUSCODE = 1) AND " &
    "(DEVICEID = ?)"
        Me.cmdGetPendingWoList.Connection = Me.OleDbConnection1
        Me.cmdGetPendingWoList.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID")})
        '
        'cmdDeviceHasProcedures
        '
        Me.cmdDeviceHasProcedures.CommandText = resources.GetString("cmdDeviceHasProcedures.CommandText")
        Me.cmdDeviceHasProcedures.Connection = Me.OleDbConnection1
        Me.cmdDeviceHasProcedures.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})

    End Sub
    ''' <summary>
    ''' Looks a device up by its text DEVID, using one VarWChar parameter of length 65.
    ''' </summary>
    Protected WithEvents cmdGetDeviceById As System.Data.OleDb.OleDbCommand

#End Region
    ''' <summary>
    ''' Returns the date up to which a due date counts as due soon; CreateDevByReader calls it for
    ''' rows whose due date is not already past.
    ''' </summary>
    Private getDueLimitDate As GetDueLimitDateDelegate
    ''Class constructor to create a new instance of the DbhDevice class and receive the DataConnection
    Public Sub New(ByVal dbhFunction As DbhFunction, ByVal dataConnection As ValleRo.IDataConnection,
                   ByVal auditTrailLog As IAuditTrailEmbedder, ByVal uiText As ValleRo.IUIText, ByVal getDueLimitDate As GetDueLimitDateDelegate)
        ' Chains to the parameterless constructor so InitializeComponent creates every command
        ' before the collaborators are stored.
        MyClass.New()

        ' Every later call that relies on the shared connection and transaction reads them through
        ' this property.
        Me.DataConnection = dataConnection
        Me.uiText = uiText
        Me.auditTrailLog = auditTrailLog
        Me.dbhFunction = dbhFunction
        ' This delegate must be non-Nothing before any reader row with an active device, a due
        ' date and a date not earlier than today reaches CreateDevByReader.
        Me.getDueLimitDate = getDueLimitDate
    End Sub
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Adding the component to the container lets the container dispose it together with its
        ' other components.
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
    'Component overrides dispose to clean up component list
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the disposing path releases the component container; the base class is disposed on
        ' both paths.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Adds a reference to a Position for used by CheckIn and CheckOut methods
    Public Sub SetdbhPosition(ByVal dbhPosition As DbhPosition)
        ' CheckOutDevice and CheckInDevice call into this reference when they cascade to
        ' positions, so it has to be set before those calls.
        Me.dbhPosition = dbhPosition
    End Sub
    ''Retrieve a list of devices and return a collection of Dev: the retrieve list depend on: the QueryObj 
    ''whichi is a "query" object taken from de QueryDevice namespace; the User object, which holds user profile
    ''information and finally filter and order information stored in a Filter object
    Function GetDevicesByQuery(ByVal queryObj As ValleRo.RenleRo.QueryBase, ByVal User As ValleRo.RenleRo.User,
                               ByVal filter As ValleRo.RenleRo.Filter, ByVal ShownDeviceNumber As Integer) As ValleRo.RenleRo.Dev()
        Dim arlObjList As New ArrayList
        Dim myCmd As System.Data.IDbCommand
        Dim dbReader As System.Data.IDataReader = Nothing
        ' The query object must really be a QueryDevBase, or this cast throws InvalidCastException
        ' before any SQL runs.
        CType(queryObj, ElreTix.Device.QueryDevBase).SetUser(User)
        queryObj.SetShownNodes(ShownDeviceNumber)
        ' The SQL text comes entirely from the query object and the filter, so the columns
        ' CreateDevByReader reads must all be in its select list.
        myCmd = New System.Data.OleDb.OleDbCommand(queryObj.GetSQL(filter), DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            ' Each row becomes one Dev; no row gives an empty array rather than Nothing.
            dbReader = myCmd.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbReader.Read
                arlObjList.Add(CreateDevByReader(dbReader))
            Loop
        Catch ex As OleDb.OleDbException
            Throw ex
        Finally
            ' Runs on success and on error, so the reader is closed and the ad hoc command
            ' disposed either way.
            If Not dbReader Is Nothing Then dbReader.Close()
            If Not myCmd Is Nothing Then myCmd.Dispose()
        End Try
        ' Converts the untyped ArrayList into a typed Dev array, keeping the order of the SQL
        ' result.
        Return CType(arlObjList.ToArray(GetType(ValleRo.RenleRo.Dev)), ValleRo.RenleRo.Dev())
    End Function
    ''Create a new Dev object basing the creation only on the information in the current reader record
    Public Function CreateDevByReader(ByRef dbReader As System.Data.IDataReader) As ValleRo.RenleRo.Dev
        ' The function name doubles as the result variable, so every later assignment shapes the
        ' returned Dev; DEVID and DEVCODE must both be present and DEVCODE non-null.
        CreateDevByReader = New ValleRo.RenleRo.Dev(dbReader.Item("DEVID").ToString, CType(dbReader.Item("DEVCODE"), Integer))
        ' A NULL STATUS leaves the Dev's default check-out status in place.
        If Not IsDBNull(dbReader.Item("STATUS")) Then
            CreateDevByReader.CheckOutStatus = CType(dbReader.Item("STATUS"), ValleRo.RenleRo.CheckOutStatus)
        End If
        ' The icon is picked in three tiers: installed (NPOS above 0) before spare (NSPARE above
        ' 0) before stand-alone, then the inactive variant when ISACTIVE is present and false,
        ' then the check-out variant for USERLOCKED or SYSTEMLOCKED. For example NPOS 0, NSPARE 2,
        ' ISACTIVE 0 and STATUS SYSTEMLOCKED give INACTIVE_SPARE_CHECKOUT. A NULL ISACTIVE counts
        ' as active.
        If CType(dbReader.Item("NPOS"), Integer) > 0 Then
            If Not IsDBNull(dbReader.Item("ISACTIVE")) AndAlso Not CBool(dbReader.Item("ISACTIVE")) Then
                If CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED _
                Or CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV_POS_CHECKOUT)
                Else
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV_POS)
                End If
            Else
                If CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Or _
                   CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.DEV_POS_CHECKOUT)
                Else
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.DEV_POS)
                End If
            End If
        ElseIf CType(dbReader.Item("NSPARE"), Integer) > 0 Then
            If Not IsDBNull(dbReader.Item("ISACTIVE")) AndAlso Not CBool(dbReader.Item("ISACTIVE")) Then
                If CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED _
                Or CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_SPARE_CHECKOUT)
                Else
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_SPARE)
                End If
            Else
                If CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Or _
                   CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.SPARE_CHECKOUT)
                Else
                    CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.SPARE)
                End If
            End If
        ElseIf Not IsDBNull(dbReader.Item("ISACTIVE")) AndAlso Not CBool(dbReader.Item("ISACTIVE")) Then
            If CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED _
                Or CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV_CHECKOUT)
            Else
                CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV)
            End If
        Else
            If CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Or _
               CreateDevByReader.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.DEV_CHECKOUT)
            Else
                CreateDevByReader.SetVisibleType(ValleRo.RenleRo.ImageIndexes.DEV)
            End If
        End If
        ' The serial number starts the tooltip; a NULL SERNO turns into an empty string through
        ' ToString.
        CreateDevByReader.Tip = dbReader.Item("SERNO").ToString
        ' Due information is added only for devices that are not marked inactive and that have an
        ' earliest due date.
        If Not IsDBNull(dbReader.Item("EARLIESTDUEDATE")) AndAlso (IsDBNull(dbReader.Item("ISACTIVE")) OrElse CBool(dbReader.Item("ISACTIVE"))) Then
            CreateDevByReader.Tip = CreateDevByReader.Tip & " " & Format(dbReader.Item("EARLIESTDUEDATE"), "Short Date")
            ' Today is midnight of the local date, so a due date later today is not overdue; a due
            ' date of yesterday gives OVERDUED.
            If CDate(dbReader.Item("EARLIESTDUEDATE")) < Today Then
                CreateDevByReader.DueState = ValleRo.RenleRo.DueStatus.OVERDUED
            ElseIf CDate(dbReader.Item("EARLIESTDUEDATE")) <= getDueLimitDate() Then
                CreateDevByReader.DueState = ValleRo.RenleRo.DueStatus.DUEFOR
            End If
        End If
    End Function
    ''Return a list of pos and spare functions for a Dev object passed in as the first argument
    Function GetSubItemsForDev(ByVal devObj As ValleRo.RenleRo.Dev) As ValleRo.RenleRo.Base()
        ' Runs without a work order filter on the shared connection and transaction.
        Return GetSubItemsForDev(devObj, Nothing, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function
    ''Return a list of pos and spare functions for a Dev object passed in as the first argument
    Public Function GetSubItemsForDev(ByVal devObj As ValleRo.RenleRo.Dev, ByVal workOrderNumber As String,
                                      ByVal dbConn As System.Data.OleDb.OleDbConnection,
                                      ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.Base()
        Dim arlObjList As New ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim dbCmd As System.Data.OleDb.OleDbCommand
        Dim sbCmd As New System.Text.StringBuilder
        Dim posObj As ValleRo.RenleRo.Pos = Nothing

        Try
            ' The query returns one row per function of the device, joined to its position through
            ' JOINT when linked, with the earliest due date among its active CALPROCEDURE rows, a
            ' count of those rows and the approval flag of the latest signature.
            With sbCmd
                .Append("SELECT FUNC.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, FUNC.DEVCODE, JOINT.JOINTSTATUS, ")
                .Append("JOINT.POSFUNCCODE AS POSFUNCCODE, POSITION.POSCODE, POSITION.POSID, POSITION.NAME AS POSNAME, ")
                .Append("POSITION.STATUS, (SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE ")
                .Append("WHERE (FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, ")
                .Append("COUNT(CALPROCEDURE.CODE) AS CALPROCCOUNT, POSITION.ISACTIVE, SIGNATURE.ISAPPROVED, ")
                .Append("FUNC.STATUS AS FUNCSTATUS FROM CALPROCEDURE RIGHT OUTER JOIN JOINT INNER JOIN POSITION ON ")
                .Append("JOINT.POSCODE = POSITION.POSCODE RIGHT OUTER JOIN FUNC INNER JOIN DEVICE ON FUNC.DEVCODE = DEVICE.DEVCODE ")
                .Append("LEFT OUTER JOIN SIGNATURE ON DEVICE.DEVCODE = SIGNATURE.DEVCODE ON JOINT.DEVFUNCCODE = FUNC.FUNCCODE ")
                .Append("ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE ")
                .Append("WHERE (DEVICE.DEVCODE = ")
                ' The device code is an Integer, so it is written straight into the SQL text
                ' rather than bound as a parameter.
                .Append(devObj.DevCode)
                .Append(") ")
                If Not String.IsNullOrEmpty(workOrderNumber) Then
                    ' OLE DB binds ? placeholders by position; this is the only one, so it pairs
                    ' with the single parameter added below.
                    .Append("AND (CALPROCEDURE.WORKORDERNUMBER = ?) ")
                End If
                ' Keeps rows that carry the highest signature version for the device, and devices
                ' that have no signature at all.
                .Append("AND (SIGNATURE.SIGNVERSION = (SELECT MAX(SIGNATURE.SIGNVERSION) AS MAXSIGN ")
                .Append("FROM SIGNATURE WHERE DEVICE.DEVCODE = SIGNATURE.DEVCODE) OR SIGNATURE.SIGNVERSION IS NULL) ")
                .Append("GROUP BY FUNC.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, FUNC.DEVCODE, JOINT.JOINTSTATUS, ")
                .Append("POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, CALPROCEDURE.FUNCCODE, ")
                .Append("POSITION.ISACTIVE, JOINT.POSFUNCCODE, SIGNATURE.ISAPPROVED, FUNC.STATUS ")
                .Append("ORDER BY FUNC.NAME")
                ' On Oracle, NULLS LAST puts functions without a name at the end of the list.
                If ValleRo.Helpers.IsOracle Then
                    .Append(" NULLS LAST")
                End If
            End With
            dbCmd = New System.Data.OleDb.OleDbCommand(sbCmd.ToString, dbConn, dbTrans)
            If Not String.IsNullOrEmpty(workOrderNumber) Then
                dbCmd.Parameters.AddWithValue("WORKORDERNUMBER", workOrderNumber)
            End If
            dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            ' Functions are listed in name order, and each linked position is emitted after its
            ' function(s) once the next row changes position. For rows F1/P7, F2/P7, F3 with no
            ' position the list becomes F1, F2, P7, F3; only adjacent rows share a single Pos
            ' entry.
            Do While dbReader.Read
                If Not posObj Is Nothing Then
                    ' The AndAlso guard keeps the POSCODE cast from running on a NULL value even
                    ' though the outer test uses Or.
                    If IsDBNull(dbReader.Item("POSCODE")) Or (Not IsDBNull(dbReader.Item("POSCODE")) AndAlso
                    posObj.PosCode <> CType(dbReader.Item("POSCODE"), Integer)) Then
                        arlObjList.Add(posObj)
                    End If
                End If
                ' DbhFunction reads its own columns from the same current row, prefixing the
                ' function with the device's display string.
                arlObjList.Add(dbhFunction.CreateFuncByReader(False, devObj.ToString(), dbReader))
                ' A row without a position clears the pending Pos so nothing is emitted for it
                ' later.
                If IsDBNull(dbReader.Item("POSCODE")) Then
                    posObj = Nothing
                Else
                    posObj = New ValleRo.RenleRo.Pos(dbReader.Item("POSID").ToString, CType(dbReader.Item("POSCODE"), Integer))
                    posObj.Tip = dbReader.Item("POSNAME").ToString
                    If Not IsDBNull(dbReader.Item("STATUS")) Then posObj.CheckOutStatus = CType(dbReader.Item("STATUS"), ValleRo.RenleRo.CheckOutStatus)
                    ' Position icons follow the same inactive and check-out rules as device icons.
                    If Not IsDBNull(dbReader.Item("ISACTIVE")) AndAlso Not CBool(dbReader.Item("ISACTIVE")) Then
                        If posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Or posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                            posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_CHECKOUT)
                        Else
                            posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_POS)
                        End If
                    Else
                        If posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Or posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                            posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.POS_CHECKOUT)
                        Else
                            posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.POS)
                        End If
                    End If
                    ' Positions listed under a device are shown as leaves.
                    posObj.MayHaveChildren = False
                End If
            Loop
            ' Emits the position of the last row, which no following row could flush.
            If Not posObj Is Nothing Then arlObjList.Add(posObj)
        Finally
            ' The first reader must be closed before the spare position query runs on the same
            ' connection.
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try

        ' The shared command is rebound to whatever connection and transaction this overload
        ' received.
        cmdSpareForPosition.Connection = dbConn
        cmdSpareForPosition.Transaction = dbTrans
        cmdSpareForPosition.Parameters("DEVCODE").Value = devObj.DevCode
        Try
            dbReader = cmdSpareForPosition.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbReader.Read
                ' Spare positions are appended after all functions and linked positions, one Pos
                ' per row, with the same icon rules.
                posObj = New ValleRo.RenleRo.Pos(dbReader.Item("POSID").ToString, CType(dbReader.Item("POSCODE"), Integer))
                posObj.Tip = dbReader.Item("NAME").ToString
                If Not IsDBNull(dbReader.Item("STATUS")) Then posObj.CheckOutStatus = CType(dbReader.Item("STATUS"), ValleRo.RenleRo.CheckOutStatus)
                If Not IsDBNull(dbReader.Item("ISACTIVE")) AndAlso Not CBool(dbReader.Item("ISACTIVE")) Then
                    If posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Or posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                        posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_CHECKOUT)
                    Else
                        posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_POS)
                    End If
                Else
                    If posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Or posObj.CheckOutStatus = ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                        posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.POS_CHECKOUT)
                    Else
                        posObj.SetVisibleType(ValleRo.RenleRo.ImageIndexes.POS)
                    End If
                End If
                posObj.MayHaveChildren = False
                arlObjList.Add(posObj)
            Loop
        Finally
            dbReader.Close()
        End Try
        ' The result mixes function objects and Pos objects, so callers test each element's type.
        Return CType(arlObjList.ToArray(GetType(ValleRo.RenleRo.Base)), ValleRo.RenleRo.Base())
    End Function
    Public Sub DeleteDevice(ByVal devObj As ValleRo.RenleRo.Dev, ByVal dataConnection As ValleRo.IDataConnection)
        Dim itemList() As ValleRo.RenleRo.Base
        Dim myCmd As System.Data.IDbCommand
        Dim myTrans As OleDbTransaction = Nothing
        Dim workOrderNumberList() As String

        ' The sub-items and pending work order numbers are read before UnLink and the deletes
        ' remove the JOINT, DEVICE and work order rows they depend on; these reads and UnLink use
        ' the shared DataConnection, the deletes below use the dataConnection argument.
        itemList = GetSubItemsForDev(devObj)
        workOrderNumberList = GetDeviceWorkOrderList(devObj)
        ' Removes every JOINT row of the device, whatever its status.
        UnLink(devObj)
        If itemList.Length > 0 Then
            For I As Integer = 0 To itemList.Length - 1
                ' Functions are deleted through DbhFunction; positions are not deleted, only
                ' logged as going from Linked to UnLinked, since their link rows were removed by
                ' UnLink.
                If TypeOf (itemList(I)) Is ValleRo.RenleRo.DevFunc Then
                    dbhFunction.DeleteFunction(CType(itemList(I), ValleRo.RenleRo.DevFunc), dataConnection)
                ElseIf TypeOf (itemList(I)) Is ValleRo.RenleRo.Pos Then
                    auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("UnLink", "UnLink"),
                                                    CType(itemList(I), ValleRo.RenleRo.Pos).ToString & " <> " & devObj.ToString,
                                                    "", ActionNotes.Modified, "", "", "",
                                                    uiText.GetUniversalText("Linked", "Linked"),
                                                    uiText.GetUniversalText("UnLinked", "UnLinked"))
                End If
            Next
        End If
        myCmd = Nothing

        Try
            ' Accessibility rows and signatures are removed before the DEVICE row itself.
            myCmd = New OleDb.OleDbCommand("DELETE FROM DEVICEACCESSIBILITY WHERE DEVCODE = " & devObj.DevCode, dataConnection.DbConnection, dataConnection.DbTransaction)
            myCmd.ExecuteNonQuery()

            ' Signatures are cleared only when the count shows at least one.
            If DbhSignature.GetSignatureCount(ValleRo.BxConst.QSignatureTargets.DEVCODE, devObj.DevCode, dataConnection) > 0 Then
                DbhSignature.ClearSignatures(ValleRo.BxConst.QSignatureTargets.DEVCODE, devObj.DevCode, dataConnection)
            End If
            ' if fail constraint problems
            myCmd = New OleDb.OleDbCommand("DELETE FROM DEVICE WHERE DEVCODE = " & devObj.DevCode, dataConnection.DbConnection, dataConnection.DbTransaction)
            myCmd.ExecuteNonQuery()

            ' The deletion is logged only after the DEVICE row delete succeeds.
            auditTrailLog.AddNewRecordToLog(devObj, devObj.ToString(), "", ActionNotes.Deleted, "", "", "", "", "")
            DbhGeneral.UpdateFieldInTable(devObj.DevCode, Nothing, "EVENTHISTORY", "DEVCODE", dataConnection)
            If Not devObj Is Nothing Then
                ' Document links whose parent is this device are removed as well.
                DbhDocumentLink.DeleteAllDocumentsForParent(devObj.DevCode, ValtaRa.Constants.ParentTypes.Device, dataConnection)

                ' delete pending WOs 
                For Each workOrderNumber As String In workOrderNumberList
                    auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("FolderWorkOrders", "Work Orders"), workOrderNumber, "",
                                                ActionNotes.Deleted, "", "", devObj.ToString, Nothing, "")
                Next workOrderNumber
                ' Procedure rows of the pending work orders go first, then the work orders
                ' themselves; both are matched on the device's display string passed through
                ' DuplicateApostrophe inside an N'...' literal.
                myCmd = New OleDb.OleDbCommand("DELETE FROM WOPENDINGCALPROCEDURE WHERE WOCODE IN (SELECT CODE FROM WORKORDERPENDING " &
                                                     "WHERE DEVICEID =  N'" & ValleRo.Helpers.DuplicateApostrophe(devObj.ToString) & "')",
                                                     dataConnection.DbConnection, dataConnection.DbTransaction)
                myCmd.ExecuteNonQuery()
                myCmd = New OleDb.OleDbCommand("DELETE FROM WORKORDERPENDING WHERE DEVICEID =  N'" & ValleRo.Helpers.DuplicateApostrophe(devObj.ToString) & "'",
                                         dataConnection.DbConnection, dataConnection.DbTransaction)
                myCmd.ExecuteNonQuery()
            End If
        Catch exc As OleDb.OleDbException
            ' Database errors are rethrown wrapped in BxInvalidOperationExeption.
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            If Not myCmd Is Nothing Then myCmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Carries a plain message on top of ApplicationException.
    ''' </summary>
    Public Class DeleteDeviceException : Inherits ApplicationException
        Public Sub New(ByVal sMessage As String)
            MyBase.New(sMessage)
        End Sub
    End Class
    Private Function GetDeviceWorkOrderList(ByVal devObj As ValleRo.RenleRo.Dev) As String()
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim arrWorkOrderNumberList As List(Of String)

        cmdGetPendingWoList.Connection = DataConnection.DbConnection
        cmdGetPendingWoList.Transaction = DataConnection.DbTransaction
        ' The device is matched by its display string, the same value stored in
        ' WORKORDERPENDING.DEVICEID.
        cmdGetPendingWoList.Parameters("DEVICEID").Value = CType(devObj, ValleRo.RenleRo.Base).ToString

        Try
            dbReader = cmdGetPendingWoList.ExecuteReader(CommandBehavior.SingleResult)
            arrWorkOrderNumberList = New List(Of String)
            While dbReader.Read()
                arrWorkOrderNumberList.Add(dbReader.Item("WORKORDERNUMBER").ToString)
            End While
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try

        ' A device with no pending work orders gives an empty array.
        Return arrWorkOrderNumberList.ToArray
    End Function
    ''Returns the DEVID key value according to the Obj passed in as parameter
    Public Function ObjectKeyFieldValue(ByVal devobj As ValleRo.RenleRo.Dev, ByVal dataConnection As ValleRo.IDataConnection) _
                                        As String
        ' Reads DEVID from DEVICE for the device's DEVCODE through DbhGeneral.GetValueWhereX, on
        ' the connection passed in.
        Return DbhGeneral.GetValueWhereX(devobj.DevCode, "DEVID", "DEVICE", "DEVCODE", dataConnection)
    End Function
    ''Returns a True\False according to the fact that the device passed as argument is hinstalled
    Public Function IsInstalledDevice(ByVal devObj As ValleRo.RenleRo.Dev) As Boolean
        Dim dbReader As System.Data.IDataReader = Nothing

        ' Any row from the JOINT query counts as installed; a database error is swallowed and
        ' leaves the result False.
        IsInstalledDevice = False
        cmdIsInstalledDevice.Connection = DataConnection.DbConnection
        cmdIsInstalledDevice.Transaction = DataConnection.DbTransaction
        cmdIsInstalledDevice.Parameters("DEVCODE").Value = devObj.DevCode
        Try
            dbReader = cmdIsInstalledDevice.ExecuteReader(CommandBehavior.SingleResult)
            If dbReader.Read Then
                IsInstalledDevice = True
            End If
        Catch ex As OleDb.OleDbException

        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the POSCODE of the first JOINT row with JOINTSTATUS 1, or 0 when there is none or
    ''' the query fails; with several rows the first is whichever the database returns first.
    ''' </summary>
    Public Function InstalledInPosition(ByVal devObj As ValleRo.RenleRo.Dev) As Integer
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim nRetVal As Integer = 0

        cmdIsInstalledDevice.Connection = DataConnection.DbConnection
        cmdIsInstalledDevice.Transaction = DataConnection.DbTransaction
        cmdIsInstalledDevice.Parameters("DEVCODE").Value = devObj.DevCode
        Try
            dbReader = cmdIsInstalledDevice.ExecuteReader(CommandBehavior.SingleResult)
            If dbReader.Read Then
                nRetVal = CType(dbReader.Item("POSCODE"), Integer)
            End If
        Catch ex As OleDb.OleDbException
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return nRetVal
    End Function
    ''Returns a True\False according to the fact that the device passed as argument is active
    Public Function IsActiveDevice(ByVal devObj As ValleRo.RenleRo.Dev) As Boolean
        Dim objRetVal As Object

        cmdIsActiveDevice.Connection = DataConnection.DbConnection
        cmdIsActiveDevice.Transaction = DataConnection.DbTransaction
        cmdIsActiveDevice.Parameters("DEVCODE").Value = devObj.DevCode
        Try
            objRetVal = cmdIsActiveDevice.ExecuteScalar
            ' No row, a NULL ISACTIVE or a swallowed database error all leave the default result
            ' False.
            If Not objRetVal Is Nothing AndAlso Not objRetVal Is DBNull.Value Then
                IsActiveDevice = CBool(objRetVal)
            End If
        Catch ex As OleDb.OleDbException
        End Try
    End Function
    Public Function GetFreeActiveDeviceFunctions(ByVal devObj As ValleRo.RenleRo.Dev) As ValleRo.RenleRo.DevFunc()
        Dim arlObjList As New ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim newdevFuncObj As ValleRo.RenleRo.DevFunc

        cmdGetFreeActiveDeviceFunctions.Connection = DataConnection.DbConnection
        cmdGetFreeActiveDeviceFunctions.Transaction = DataConnection.DbTransaction
        cmdGetFreeActiveDeviceFunctions.Parameters("DEVCODE").Value = devObj.DevCode
        Try
            dbReader = cmdGetFreeActiveDeviceFunctions.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbReader.Read
                ' Rows must carry NAME and FUNCCODE; each function gets the device's display
                ' string as its name prefix.
                newdevFuncObj = New ValleRo.RenleRo.DevFunc(dbReader.Item("NAME").ToString, CType(dbReader.Item("FUNCCODE"), Integer), False)
                newdevFuncObj.NamePrefix = devObj.ToString
                arlObjList.Add(newdevFuncObj)
            Loop
        Catch ex As OleDb.OleDbException
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        ' After a database error the functions read before the failure are still returned.
        Return CType(arlObjList.ToArray(GetType(ValleRo.RenleRo.DevFunc)), ValleRo.RenleRo.DevFunc())
    End Function
    '' Returns the number of functions assigned to a device
    Function GetNumberOfFunctionsForDevice(ByVal devObj As ValleRo.RenleRo.Dev) As Integer
        Dim objRetVal As Object
        Dim sbCmd As New System.Text.StringBuilder
        Dim myCmd As OleDbCommand

        With sbCmd
            .Append("SELECT COUNT(*) AS NFUNC FROM DEVICE INNER JOIN FUNC")
            .Append(" ON DEVICE.DEVCODE = FUNC.DEVCODE WHERE FUNC.DEVCODE = ")
            .Append(devObj.DevCode)
        End With
        myCmd = New OleDbCommand(sbCmd.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
        objRetVal = myCmd.ExecuteScalar()
        ' A NULL or non-numeric count gives 0; database errors are not caught here and reach the
        ' caller.
        GetNumberOfFunctionsForDevice = 0
        If Not objRetVal Is Nothing AndAlso Not objRetVal Is DBNull.Value Then
            If IsNumeric(objRetVal) Then GetNumberOfFunctionsForDevice = CInt(objRetVal)
        End If
        myCmd.Dispose()
    End Function
    Private Sub UnLink(ByVal dev As ValleRo.RenleRo.Dev)
        Dim myCmd As System.Data.IDbCommand
        Dim sbCmd As New System.Text.StringBuilder

        With sbCmd
            .Append("DELETE FROM JOINT WHERE DEVCODE = ")
            .Append(dev.DevCode.ToString)
        End With
        myCmd = New OleDbCommand(sbCmd.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            Dim out As Integer = myCmd.ExecuteNonQuery()
            ' The number of removed JOINT rows is written to the console.
            Console.WriteLine("Device unlinked. Affected rows = " & out)
        Catch exc As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exc)
        Finally
            myCmd.Dispose()
        End Try
    End Sub
    Public Function GetNumberOfDevices() As Integer
        cmdGetNumberOfDevices.Connection = DataConnection.DbConnection
        cmdGetNumberOfDevices.Transaction = DataConnection.DbTransaction
        ' COUNT(*) returns one row, so the scalar is never empty.
        Return CInt(cmdGetNumberOfDevices.ExecuteScalar)
    End Function
    Public Sub CopyDevice(ByVal fromDevCode As Integer, ByVal toDevCode As Integer, ByVal posCode As Integer,
                          ByVal connection As IDbConnection, ByVal transaction As IDbTransaction,
                          ByVal separateConnectionString As String, ByVal sLinkObject As String)
        Dim itemList() As ValleRo.RenleRo.Base
        Dim devObj As ValleRo.RenleRo.Dev
        Dim nFuncCode, nPosFuncCode As Integer
        Dim funObj As ValleRo.RenleRo.DevFunc
        Dim PosFuncObj As ValleRo.RenleRo.PosFunc

        ' Column values are copied first, then the functions and their links.
        CopyDeviceTableData(fromDevCode, toDevCode, connection, transaction, separateConnectionString)

        ' The empty ID only gives the Dev a code to query with; it becomes the name prefix of the
        ' listed functions.
        devObj = New ValleRo.RenleRo.Dev("", fromDevCode)
        itemList = GetSubItemsForDev(devObj)
        If itemList.Length > 0 Then
            For I As Integer = 0 To itemList.Length - 1
                If TypeOf (itemList(I)) Is ValleRo.RenleRo.DevFunc Then
                    ' Each source function is recreated on the target device and its new code
                    ' returned.
                    nFuncCode = dbhFunction.CreateFunctionForDevice(CType(itemList(I), ValleRo.RenleRo.DevFunc).FuncCode,
                                                                    toDevCode, connection, transaction)
                    funObj = New ValleRo.RenleRo.DevFunc("", nFuncCode, False)
                    auditTrailLog.AddNewRecordToLog(funObj, dbhFunction.ObjectKeyFieldValue(funObj, DataConnection), "", AuditTrail.ActionNotes.Created, "", "", "", Nothing, "")
                    'copy link object
                    If posCode <> 0 AndAlso CType(itemList(I), ValleRo.RenleRo.DevFunc).IsLinked = True Then
                        nPosFuncCode = dbhFunction.CreateFunctionForPosition(nFuncCode, posCode, connection, transaction)
                        PosFuncObj = New ValleRo.RenleRo.PosFunc("", nPosFuncCode, False)
                        auditTrailLog.AddNewRecordToLog(PosFuncObj, dbhFunction.ObjectKeyFieldValue(PosFuncObj, DataConnection), "", AuditTrail.ActionNotes.Created, "", "", "", Nothing, "")
                        ' copy only the relationship at db level 
                        dbhFunction.Link(False, New ValleRo.RenleRo.PosFunc("", nPosFuncCode, False), _
                                   New ValleRo.RenleRo.DevFunc("", nFuncCode, False), _
                                   connection, transaction)
                        ' sLinkObject labels the link record, which shows both key values joined
                        ' by " <> ".
                        auditTrailLog.AddNewRecordToLog(sLinkObject, dbhFunction.ObjectKeyFieldValue(PosFuncObj, DataConnection) & " <> " & _
                                                         dbhFunction.ObjectKeyFieldValue(funObj, DataConnection), "", AuditTrail.ActionNotes.Created, "", "", "", Nothing, "")
                    End If
                End If
            Next I
        End If
    End Sub
    Public Sub CopyDeviceTableData(ByVal fromDevCode As Integer, ByVal toDevCode As Integer, ByVal connection As IDbConnection,
                      ByVal transaction As IDbTransaction, ByVal separateConnectionString As String)
        Dim sepConnection As System.Data.OleDb.OleDbConnection
        Dim sepTrans As System.Data.IDbTransaction
        Dim dbReader As System.Data.IDataReader

        ' The source row is read through its own connection built from separateConnectionString,
        ' apart from the caller's transaction.
        sepConnection = New OleDbConnection(separateConnectionString)
        sepConnection.Open()
        ' The separate transaction only wraps the read; nothing is written through it.
        sepTrans = sepConnection.BeginTransaction()
        ' retrieve function data in separate connection and transaction
        cmdGetFromDevice.Connection = sepConnection
        cmdGetFromDevice.Transaction = CType(sepTrans, OleDb.OleDbTransaction)
        cmdGetFromDevice.Parameters("DEVCODE").Value = fromDevCode
        dbReader = cmdGetFromDevice.ExecuteReader(CommandBehavior.SingleResult)
        ' When the source row is missing, the parameter values stay as they were, and the update
        ' below still runs for toDevCode.
        If dbReader.Read() Then
            cmdUpdateDevice.Connection = CType(connection, OleDb.OleDbConnection)
            cmdUpdateDevice.Transaction = CType(transaction, OleDb.OleDbTransaction)
            ' Values are copied as raw objects, so NULL columns go through as DBNull.
            cmdUpdateDevice.Parameters("ISACTIVE").Value = dbReader.Item("ISACTIVE")
            cmdUpdateDevice.Parameters("PURCHDATE").Value = dbReader.Item("PURCHDATE")
            cmdUpdateDevice.Parameters("OWNERGROUPCODE").Value = dbReader.Item("OWNERGROUPCODE")
            cmdUpdateDevice.Parameters("OWNERPERSONCODE").Value = dbReader.Item("OWNERPERSONCODE")
            cmdUpdateDevice.Parameters("UFTEXT1").Value = dbReader.Item("UFTEXT1")
            cmdUpdateDevice.Parameters("UFTEXT2").Value = dbReader.Item("UFTEXT2")
            cmdUpdateDevice.Parameters("UFTEXT3").Value = dbReader.Item("UFTEXT3")
            cmdUpdateDevice.Parameters("UFTEXT4").Value = dbReader.Item("UFTEXT4")
            cmdUpdateDevice.Parameters("UFTEXT5").Value = dbReader.Item("UFTEXT5")
            cmdUpdateDevice.Parameters("UFBOOLEAN1").Value = dbReader.Item("UFBOOLEAN1")
            cmdUpdateDevice.Parameters("UFBOOLEAN2").Value = dbReader.Item("UFBOOLEAN2")
            cmdUpdateDevice.Parameters("UFBOOLEAN3").Value = dbReader.Item("UFBOOLEAN3")
            cmdUpdateDevice.Parameters("UFBOOLEAN4").Value = dbReader.Item("UFBOOLEAN4")
            cmdUpdateDevice.Parameters("UFBOOLEAN5").Value = dbReader.Item("UFBOOLEAN5")
            cmdUpdateDevice.Parameters("NOTE").Value = dbReader.Item("NOTE")
            cmdUpdateDevice.Parameters("SENSORSERIALNUMBER").Value = dbReader.Item("SENSORSERIALNUMBER")
        End If
        ' The reader is closed before its connection is closed.
        dbReader.Close()
        sepTrans = Nothing
        sepConnection.Close()

        ' The target device is addressed by code in the caller's connection and transaction.
        cmdUpdateDevice.Parameters("DEVCODE").Value = toDevCode
        cmdUpdateDevice.ExecuteNonQuery()
        ' Document links of the source device are copied to the target in the same transaction.
        DbhDocumentLink.CopyDocumentList(fromDevCode, toDevCode, ValtaRa.Constants.ParentTypes.Device, connection, transaction)
    End Sub
    Public Function GetModelByDevice(ByVal devCode As Integer) As Integer
        Dim retModelCode As Integer = 0
        Dim objModel As Object

        cmdGetModelByDevice.Connection = DataConnection.DbConnection
        cmdGetModelByDevice.Transaction = DataConnection.DbTransaction
        cmdGetModelByDevice.Parameters("DEVCODE").Value = devCode
        objModel = cmdGetModelByDevice.ExecuteScalar()
        ' A missing row, NULL or non-numeric model code gives 0.
        If Not objModel Is Nothing AndAlso Not objModel Is DBNull.Value Then
            If IsNumeric(objModel) Then retModelCode = CInt(objModel)
        End If
        Return retModelCode
    End Function
    Public Function GetPositionCodesForDevice(ByVal devCode As Integer) As ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim arlPosCodes As New ArrayList

        cmdGetPositionCodeForDevice.Connection = DataConnection.DbConnection
        cmdGetPositionCodeForDevice.Transaction = DataConnection.DbTransaction
        cmdGetPositionCodeForDevice.Parameters("DEVCODE").Value = devCode
        Try
            ' DISTINCT returns each linked position once; NULL codes are skipped and the list
            ' holds boxed Integers.
            dbReader = cmdGetPositionCodeForDevice.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbReader.Read
                If Not IsDBNull(dbReader.Item("POSCODE")) Then
                    arlPosCodes.Add(CType(dbReader.Item("POSCODE"), Integer))
                End If
            Loop
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return arlPosCodes
    End Function
    Public Function GetDeviceAccessibility(ByVal devCode As Integer, ByVal User As ValleRo.RenleRo.User,
                                           ByVal bOnlySiteGroups As Boolean) As String
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim myCmd As System.Data.IDbCommand = Nothing
        Dim sRetAccessibility As String = ""
        Dim sExpressionPrefix As String = ""

        Try
            ' Non-supervisors limited to site groups get SQL built by
            ' DbhUser.BuildSiteAccessibilityQuery; everyone else uses the stored accessibility
            ' query. Both must return a NAME column.
            If bOnlySiteGroups AndAlso Not User.Supervisor Then
                myCmd = New System.Data.OleDb.OleDbCommand(DbhUser.BuildSiteAccessibilityQuery("DEVICEACCESSIBILITY", "DEVCODE", devCode, User), DataConnection.DbConnection, DataConnection.DbTransaction)
                dbReader = myCmd.ExecuteReader(CommandBehavior.SingleResult)
            Else
                cmdGetDeviceAccessibility.Connection = DataConnection.DbConnection
                cmdGetDeviceAccessibility.Transaction = DataConnection.DbTransaction
                cmdGetDeviceAccessibility.Parameters("DEVCODE").Value = devCode
                dbReader = cmdGetDeviceAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            End If
            ' Names are joined with ", ", so rows A, B and C give "A, B, C" and no rows give "".
            Do While dbReader.Read
                sRetAccessibility = sRetAccessibility & sExpressionPrefix & dbReader.Item("NAME").ToString
                sExpressionPrefix = ", "
            Loop
        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
            ' A database error also gives "", so callers cannot tell it apart from a device
            ' without groups.
            Return ""
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
            ' Only the ad hoc command from the site group branch is disposed; the shared command
            ' is kept for reuse.
            If Not myCmd Is Nothing Then myCmd.Dispose()
        End Try
        Return sRetAccessibility
    End Function
    Public Function GetDeviceAccessibilityCodes(ByVal devCode As Integer) As ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim arlRet As New ArrayList

        Try
            cmdGetDeviceAccessibility.Connection = DataConnection.DbConnection
            cmdGetDeviceAccessibility.Transaction = DataConnection.DbTransaction
            cmdGetDeviceAccessibility.Parameters("DEVCODE").Value = devCode
            dbReader = cmdGetDeviceAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbReader.Read
                ' Reads the CODE column of the same stored query that supplies names to
                ' GetDeviceAccessibility.
                arlRet.Add(CType(dbReader.Item("CODE"), Integer))
            Loop
        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
            ' Nothing signals a database error, while a device without groups gives an empty list.
            Return Nothing
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
        Return arlRet
    End Function
    Public Sub SaveDeviceAccessibility(ByVal al As ArrayList, ByVal bSiteGroupEnabled As Boolean,
                                       ByVal devCode As Integer, ByVal user As ValleRo.RenleRo.User)
        Dim nPGrpCode As Integer
        Dim hiddenUsersGroupsInUse() As ValleRo.RenleRo.UserGroup
        Dim bFound As Boolean

        Try
            hiddenUsersGroupsInUse = Nothing
            If bSiteGroupEnabled Then
                ' Hidden groups must be read before the DELETE below, because they are taken from
                ' the rows about to be removed.
                hiddenUsersGroupsInUse = DbhUser.GetHiddenUsersGroupsInUse("DEVICEACCESSIBILITY", "DEVCODE", devCode, user, DataConnection)
            End If

            cmdClearAccessibility.Connection = DataConnection.DbConnection
            cmdClearAccessibility.Transaction = DataConnection.DbTransaction
            cmdClearAccessibility.Parameters("DEVCODE").Value = devCode
            ' Saving replaces the set: all rows of the device are deleted, then the chosen codes
            ' are inserted.
            cmdClearAccessibility.ExecuteNonQuery()

            If al.Count > 0 Then
                ' Each element of al is used as a group code; a code that appears twice is
                ' inserted twice.
                For Each nPGrpCode In al
                    cmdInsertAccessibility.Connection = DataConnection.DbConnection
                    cmdInsertAccessibility.Transaction = DataConnection.DbTransaction
                    cmdInsertAccessibility.Parameters("DEVCODE").Value = devCode
                    cmdInsertAccessibility.Parameters("PGRPCODE").Value = nPGrpCode
                    cmdInsertAccessibility.ExecuteNonQuery()
                Next
            End If

            If bSiteGroupEnabled AndAlso hiddenUsersGroupsInUse IsNot Nothing Then
                For Each hiddenGroupInUse As ValleRo.RenleRo.UserGroup In hiddenUsersGroupsInUse
                    ' bFound stays True while the hidden group is absent from al. For al {3, 5}
                    ' and hidden groups {5, 9}, 3 and 5 are inserted above and only 9 here.
                    bFound = True
                    If al.Count > 0 Then
                        For Each nPGrpCode In al
                            If nPGrpCode = hiddenGroupInUse.DbCode Then bFound = False
                        Next nPGrpCode
                    End If
                    If bFound Then
                        cmdInsertAccessibility.Connection = DataConnection.DbConnection
                        cmdInsertAccessibility.Transaction = DataConnection.DbTransaction
                        cmdInsertAccessibility.Parameters("DEVCODE").Value = devCode
                        cmdInsertAccessibility.Parameters("PGRPCODE").Value = hiddenGroupInUse.DbCode
                        cmdInsertAccessibility.ExecuteNonQuery()
                    End If
                Next
            End If

        Catch exc As OleDb.OleDbException
            ' A database error stops the remaining inserts, is written to the console, and is
            ' passed on to the caller.
            Console.WriteLine(exc)
            Throw
        End Try
    End Sub
    Public Function GetDevID(ByVal devCode As Integer) As String
        Dim objVal As Object

        Try
            cmdGetDevID.Connection = DataConnection.DbConnection
            cmdGetDevID.Transaction = DataConnection.DbTransaction
            cmdGetDevID.Parameters("DEVCODE").Value = devCode
            objVal = cmdGetDevID.ExecuteScalar()
            ' A missing row or NULL DEVID gives "", while a database error gives Nothing.
            If Not objVal Is Nothing AndAlso Not objVal Is DBNull.Value Then
                Return CStr(objVal)
            Else
                Return ""
            End If
        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
            Return Nothing
        End Try
    End Function
    Public Function GetDeviceObjectByID(ByVal devID As String) As ValleRo.RenleRo.Dev
        Dim dbReader As System.Data.IDataReader = Nothing

        Try
            cmdGetDeviceById.Connection = DataConnection.DbConnection
            cmdGetDeviceById.Transaction = DataConnection.DbTransaction
            cmdGetDeviceById.Parameters("DEVID").Value = devID

            cmdGetDeviceById.ExecuteNonQuery()

            ' Only the first matching row is read, through CreateDevByReader, so the stored SQL
            ' must provide all the columns it expects.
            dbReader = cmdGetDeviceById.ExecuteReader(CommandBehavior.SingleResult)
            If dbReader.Read Then
                ' The Finally block still closes the reader after this Return.
                Return CreateDevByReader(dbReader)
            Else
                Return Nothing
            End If

        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
            Return Nothing
        Finally
            If Not dbReader Is Nothing Then dbReader.Close()
        End Try
    End Function
    Public Sub CheckOutDevice(ByVal bUpdateSubItems As Boolean, ByVal devObj As ValleRo.RenleRo.Dev,
                              ByVal nChannelID As Integer, ByVal user As ValleRo.RenleRo.User, ByVal sCheckOutBy As String)
        Dim items() As ValleRo.RenleRo.Base
        Dim I As Integer
        Dim dtCheckOutDate As Date

        Try
            ' One timestamp feeds both the local and the UTC status time, so the two agree.
            dtCheckOutDate = Date.Now

            cmdUpdateDeviceStatus.Connection = DataConnection.DbConnection
            cmdUpdateDeviceStatus.Transaction = DataConnection.DbTransaction
            cmdUpdateDeviceStatus.Parameters("DEVCODE").Value = devObj.DevCode
            ' Both STATUS and STATUS_BEFORE are USERLOCKED, so only a device not already
            ' user-locked is changed and logged; an already locked device updates 0 rows and logs
            ' nothing, yet its sub-items are still processed.
            cmdUpdateDeviceStatus.Parameters("STATUS").Value = ValleRo.RenleRo.CheckOutStatus.USERLOCKED
            cmdUpdateDeviceStatus.Parameters("STATUSUSER").Value = user.UserID
            cmdUpdateDeviceStatus.Parameters("STATUSTIME").Value = dtCheckOutDate
            cmdUpdateDeviceStatus.Parameters("STATUSUTCTIME").Value = dtCheckOutDate.ToUniversalTime
            cmdUpdateDeviceStatus.Parameters("STATUSLOCATION").Value = sCheckOutBy
            cmdUpdateDeviceStatus.Parameters("STATUS_BEFORE").Value = ValleRo.RenleRo.CheckOutStatus.USERLOCKED

            If cmdUpdateDeviceStatus.ExecuteNonQuery() > 0 Then
                auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("Check_Out_Device", "Check Out Device"), devObj.ToString(),
                                                "", uiText.GetUniversalText("MODIFIED", "Modified"))

            End If

            ' update all of those items which may be affected by the check-out of the object
            items = GetSubItemsForDev(devObj)
            If items.Length > 0 Then
                For I = 0 To items.Length - 1
                    ' With channel 0 every function is locked, USERLOCKED when bUpdateSubItems is
                    ' set and SYSTEMLOCKED otherwise; with a channel, functions on it become
                    ' USERLOCKED and the rest go through ChangeFunctionStatus2 with SYSTEMLOCKED
                    ' and FREE.
                    If TypeOf (items(I)) Is ValleRo.RenleRo.FuncBase Then
                        If nChannelID = 0 Then
                            If bUpdateSubItems = True Then
                                dbhFunction.ChangeFunctionStatus(CType(items(I), ValleRo.RenleRo.FuncBase), ValleRo.RenleRo.CheckOutStatus.USERLOCKED)
                            Else
                                dbhFunction.ChangeFunctionStatus(CType(items(I), ValleRo.RenleRo.FuncBase), ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED)
                            End If
                        ElseIf nChannelID = dbhFunction.GetFunctionChannel(CType(items(I), ValleRo.RenleRo.DevFunc).FuncCode) Then
                            dbhFunction.ChangeFunctionStatus(CType(items(I), ValleRo.RenleRo.FuncBase), ValleRo.RenleRo.CheckOutStatus.USERLOCKED)
                        Else
                            dbhFunction.ChangeFunctionStatus2(CType(items(I), ValleRo.RenleRo.FuncBase), ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED, ValleRo.RenleRo.CheckOutStatus.FREE)
                        End If
                    ElseIf Not devObj.ImageIndex = ValleRo.RenleRo.ImageIndexes.SPARE _
                        AndAlso Not devObj.ImageIndex = ValleRo.RenleRo.ImageIndexes.SPARE_CHECKOUT _
                        AndAlso Not devObj.ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_SPARE _
                        AndAlso TypeOf (items(I)) Is ValleRo.RenleRo.Pos Then
                        ' Only positions showing a not-checked-out icon are checked out, with
                        ' channel 0 and False so the call does not cascade back into devices.
                        If CType(items(I), ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.POS _
                        Or CType(items(I), ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS Then
                            If bUpdateSubItems = True Then
                                dbhPosition.CheckOutPosition(False, CType(items(I), ValleRo.RenleRo.Pos), 0, user, sCheckOutBy)
                            End If
                        End If

                    End If
                Next I
            End If
        Catch exc As OleDb.OleDbException
            ' Database errors are written to the console and rethrown; other exceptions pass
            ' straight through.
            Console.WriteLine(exc)
            Throw exc
        End Try
    End Sub
    Public Sub CheckInDevice(ByVal bUpdateSubItems As Boolean, ByVal devObj As ValleRo.RenleRo.Dev,
                             ByVal nChannelID As Integer)
        Dim items() As ValleRo.RenleRo.Base
        Dim I As Integer

        Try
            ' Sub-items are read once and reused by each loop below.
            items = GetSubItemsForDev(devObj)
            '' changes all function and eventually positions according on the switch on the bubbleupupdate property
            If items.Length > 0 Then
                For I = 0 To items.Length - 1
                    ' Channel 0 frees every function; with a channel, only functions on that
                    ' channel become SYSTEMLOCKED and the others are left as they are.
                    If TypeOf (items(I)) Is ValleRo.RenleRo.FuncBase Then
                        If nChannelID = 0 Then
                            dbhFunction.ChangeFunctionStatus(CType(items(I), ValleRo.RenleRo.FuncBase), ValleRo.RenleRo.CheckOutStatus.FREE)
                        ElseIf nChannelID = dbhFunction.GetFunctionChannel(CType(items(I), ValleRo.RenleRo.DevFunc).FuncCode) Then
                            dbhFunction.ChangeFunctionStatus(CType(items(I), ValleRo.RenleRo.FuncBase), ValleRo.RenleRo.CheckOutStatus.SYSTEMLOCKED)
                        End If
                    End If
                Next I
            End If
            '' check to see if I have to update the Dev Check status
            '' on channel 0 it means to look at all the functions belonging to the channel
            '' if all of them are not check-out this mean that all the stuff need to be set 
            '' as not check-out and not local check-out
            Dim bFound As Boolean
            ' bFound True means the device may be released; with channel 0 it stays True and the
            ' device is released at once.
            bFound = True
            If Not nChannelID = 0 Then
                ''' if the channel is specified look if all the function for the channel 
                ''' are all unchecked
                For I = 0 To items.Length - 1
                    If TypeOf (items(I)) Is ValleRo.RenleRo.FuncBase Then
                        ' Status is read fresh from the database, so the SYSTEMLOCKED values
                        ' written above count as unlocked. For channel 2 with A on channel 2 and B
                        ' on channel 1 still USERLOCKED, the device stays checked out.
                        If dbhFunction.GetFunctionStatus(CType(items(I), ValleRo.RenleRo.FuncBase).FuncCode) = ValleRo.RenleRo.CheckOutStatus.USERLOCKED Then
                            bFound = False
                            Exit For
                        End If
                    End If
                Next
            End If
            If bFound = True Then
                ' When a channel was given and nothing is user-locked, every function is freed,
                ' including those just set to SYSTEMLOCKED.
                If Not nChannelID = 0 Then
                    For I = 0 To items.Length - 1
                        If TypeOf (items(I)) Is ValleRo.RenleRo.FuncBase Then
                            dbhFunction.ChangeFunctionStatus(CType(items(I), ValleRo.RenleRo.FuncBase), ValleRo.RenleRo.CheckOutStatus.FREE)
                        End If
                    Next
                End If


                ' STATUS becomes FREE and the user, time and location columns are cleared; the
                ' STATUS <> FREE guard means the audit record is written only when the status
                ' really changed.
                cmdUpdateDeviceStatus.Connection = DataConnection.DbConnection
                cmdUpdateDeviceStatus.Transaction = DataConnection.DbTransaction
                cmdUpdateDeviceStatus.Parameters("DEVCODE").Value = devObj.DevCode
                cmdUpdateDeviceStatus.Parameters("STATUS").Value = ValleRo.RenleRo.CheckOutStatus.FREE
                cmdUpdateDeviceStatus.Parameters("STATUSUSER").Value = DBNull.Value
                cmdUpdateDeviceStatus.Parameters("STATUSTIME").Value = DBNull.Value
                cmdUpdateDeviceStatus.Parameters("STATUSUTCTIME").Value = DBNull.Value
                cmdUpdateDeviceStatus.Parameters("STATUSLOCATION").Value = DBNull.Value
                cmdUpdateDeviceStatus.Parameters("STATUS_BEFORE").Value = ValleRo.RenleRo.CheckOutStatus.FREE

                If cmdUpdateDeviceStatus.ExecuteNonQuery() > 0 Then
                    auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("Check_In_Device", "Check In Device"),
                                                    devObj.ToString(), "", uiText.GetUniversalText("MODIFIED", "Modified"))
                End If

                If bUpdateSubItems Then
                    For I = 0 To items.Length - 1
                        ' Positions are checked in only when the Dev's icon is not a spare
                        ' check-out icon and the position shows a check-out icon; channel 0 and
                        ' False keep the call from cascading.
                        If Not devObj.ImageIndex = ValleRo.RenleRo.ImageIndexes.SPARE_CHECKOUT _
                            AndAlso Not devObj.ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_SPARE_CHECKOUT Then
                            If TypeOf (items(I)) Is ValleRo.RenleRo.Pos Then
                                If CType(items(I), ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_CHECKOUT _
                                Or CType(items(I), ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_CHECKOUT _
                                Then
                                    dbhPosition.CheckInPosition(False, CType(items(I), ValleRo.RenleRo.Pos), 0)
                                End If
                            End If
                        End If
                    Next I
                End If
            End If
        Catch exc As OleDb.OleDbException
            ' Database errors are written to the console and rethrown to the caller.
            Console.WriteLine(exc)
            Throw exc
        End Try
    End Sub

    Public Sub RenameDevicePendingWorkOrder(ByVal fromDevID As String, ByVal toDevID As String)
        ' Every pending work order whose DEVICEID equals fromDevID is moved to toDevID, which
        ' keeps them attached after a device is renamed.
        cmdRenameDeviceWorkorder.Connection = DataConnection.DbConnection
        cmdRenameDeviceWorkorder.Transaction = DataConnection.DbTransaction
        cmdRenameDeviceWorkorder.Parameters("TODEVICEID").Value = toDevID
        cmdRenameDeviceWorkorder.Parameters("FROMDEVICEID").Value = fromDevID
        cmdRenameDeviceWorkorder.ExecuteNonQuery()
    End Sub
    Public Function DeviceHasProcedures(ByVal devItem As ValleRo.RenleRo.Dev) As Boolean
        Dim objRetVal As Object
        ' A missing device is rejected before any database work.
        If devItem Is Nothing Then Throw New NullReferenceException("devItem cannot be null.")
        cmdDeviceHasProcedures.Connection = DataConnection.DbConnection
        cmdDeviceHasProcedures.Transaction = DataConnection.DbTransaction
        cmdDeviceHasProcedures.Parameters("DEVCODE").Value = devItem.DevCode
        objRetVal = cmdDeviceHasProcedures.ExecuteScalar()
        ' No row gives False; any nonzero number, such as 3, gives True.
        Return (Not objRetVal Is Nothing AndAlso CInt(objRetVal) <> 0)
    End Function
End Class
