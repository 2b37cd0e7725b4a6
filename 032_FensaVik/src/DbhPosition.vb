' Reads and changes position records and their links to plants, functions, devices, pending work
' orders and access groups through OleDb commands. Fixed queries sit in command fields built by
' InitializeComponent. Before each use, a method points the command at the current connection and
' transaction from DataConnection, so most calls run inside the caller's transaction; list queries
' are assembled as SQL text and run as new commands instead. Rows become RenleRo.Pos and
' RenleRo.Dev items whose image index encodes device presence, activity and check-out state.
' DeletePosition, CheckOutPosition and CheckInPosition later branch on those image indexes.
' Function and device work is handed to the DbhFunction and DbhDevice helpers given to the
' constructor, and changes are written to the audit trail object.
Imports ValleRo
Imports ValtaRa
Imports System.Text
Imports System.Data.OleDb
Imports ElreTix
Imports ElreTix.Position
Imports System.IO


''' <summary>
''' One instance holds reusable command objects, so parameter values and the connection set by one
''' call stay on the command until the next call overwrites them.
''' </summary>
Public Class DbhPosition
    Inherits DbhBase ' Database helper for Position
    Private dbhFunction As DbhFunction ' Database helper for Functions
    Private dbhDevice As DbhDevice ' Database helper for Devices
    Private auditTrailLog As AuditTrail.IAuditTrailEmbedder  'AuditTrail log object to save the changes made in the Positions
    Private uiText As IUIText ' UI Text object for log entries.
#Region " Command Objects "
    ''' <summary>
    ''' Like the command fields declared further down, these are created in InitializeComponent and
    ''' reused across calls, so each method sets Connection, Transaction and every parameter value
    ''' before executing.
    ''' </summary>
    Protected WithEvents cmdUpdatePositionStatus As OleDb.OleDbCommand
    Protected WithEvents cmdGetPosition As OleDb.OleDbCommand
    Protected WithEvents cmdGetPositionById As OleDb.OleDbCommand
    Protected WithEvents cmdRenamePositionWorkorder As OleDb.OleDbCommand
    Protected WithEvents cmdGetPendingWoList As OleDb.OleDbCommand
    Protected WithEvents cmdDoesPositionHasProcedures As OleDb.OleDbCommand
#End Region
    ''' <summary>
    ''' Invoked once per row in CreatePosByReader: an earliest due date not before today but on or
    ''' before this date marks the position DUEFOR.
    ''' </summary>
    Private getDueLimitDate As GetDueLimitDateDelegate ' Delegate to get the Due limit Date

    ''' <summary>
    ''' Main runtime constructor. The helpers and the delegate passed here are used by the linking,
    ''' deleting, copying and check-out methods, and by CreatePosByReader for the due-date limit.
    ''' </summary>
    Public Sub New(ByVal dbhFunction As DbhFunction, ByVal dbhDevice As DbhDevice, _
                    ByVal dataConnection As IDataConnection, ByVal auditTrailLog As AuditTrail.IAuditTrailEmbedder, _
                    ByVal uiText As IUIText, ByVal getDueLimitDate As GetDueLimitDateDelegate)
        ' Chaining to the parameterless constructor runs InitializeComponent first, so every
        ' command field exists before the collaborators are stored.
        MyClass.New()
        ' DataConnection is read again on each call to take its current DbConnection and
        ' DbTransaction; the commands aren't bound to it here.
        Me.DataConnection = dataConnection
        Me.auditTrailLog = auditTrailLog
        Me.dbhFunction = dbhFunction
        Me.dbhDevice = dbhDevice
        Me.uiText = uiText
        Me.getDueLimitDate = getDueLimitDate
    End Sub

    ''' <summary>
    ''' Designer path: the commands are built, but dbhFunction, dbhDevice, auditTrailLog, uiText and
    ''' getDueLimitDate stay Nothing, so methods that use them need the other constructor.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Every constructor ends up here, which builds all command objects with their SQL text and
    ''' parameter lists.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is True (an explicit Dispose), the designer container is released before
        ' the base class cleans up; on the finalizer path only the base class runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Each command is given its SQL and parameters in InitializeComponent and starts on
    ''' OleDbConnection1, but the methods below replace Connection and Transaction before every
    ''' execution.
    ''' </summary>
    Protected WithEvents cmdGetPlantByPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdGetNumberOfDevicesForPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetNumberOfFunctionsForPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPositionsLinkedToPlant As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetEmptyPositionFunctions As System.Data.OleDb.OleDbCommand
    Protected WithEvents CmdInstallAsSpare As OleDb.OleDbCommand
    Protected WithEvents cmdGetPositionsNotLinkedToPlant As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUnderLyingPositions As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetNumberOfPositions As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdatePosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetFromPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDeviceCodeForPosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDeviceAsSpareForPositions As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetIsSpareDevice As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdIsActivePosition As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPositionAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdClearAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosID As System.Data.OleDb.OleDbCommand
    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhPosition))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetPlantByPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetNumberOfDevicesForPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetNumberOfFunctionsForPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPositionsLinkedToPlant = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetEmptyPositionFunctions = New System.Data.OleDb.OleDbCommand()
        Me.CmdInstallAsSpare = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPositionsNotLinkedToPlant = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetUnderLyingPositions = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetNumberOfPositions = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdatePosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetFromPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDeviceCodeForPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDeviceAsSpareForPositions = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetIsSpareDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsActivePosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPositionAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdClearAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosID = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdatePositionStatus = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPositionById = New System.Data.OleDb.OleDbCommand()
        Me.cmdRenamePositionWorkorder = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPendingWoList = New System.Data.OleDb.OleDbCommand()
        Me.cmdDoesPositionHasProcedures = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\CMXSQLEXPRESS12;Integrated Security=SSPI;" & _
            "Initial Catalog=ELVILIX_Demo_Database"
        '
        'cmdGetPlantByPosition
        '
        Me.cmdGetPlantByPosition.CommandText = resources.GetString("cmdGetPlantByPosition.CommandText")
        Me.cmdGetPlantByPosition.Connection = Me.OleDbConnection1
        Me.cmdGetPlantByPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetNumberOfDevicesForPosition
        '
        Me.cmdGetNumberOfDevicesForPosition.CommandText = "SELECT COUNT(DISTINCT DEVCODE) AS NDEV FROM JOINT WHERE (POSCODE = ?) AND (JOINTST" & _
            "ATUS = 1)"
        Me.cmdGetNumberOfDevicesForPosition.Connection = Me.OleDbConnection1
        Me.cmdGetNumberOfDevicesForPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetNumberOfFunctionsForPosition
        '
        Me.cmdGetNumberOfFunctionsForPosition.CommandText = "SELECT COUNT(*) AS NFUNC FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC." & _
            "POSCODE WHERE (POSITION.POSCODE = ?)"
        Me.cmdGetNumberOfFunctionsForPosition.Connection = Me.OleDbConnection1
        Me.cmdGetNumberOfFunctionsForPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetPositionsLinkedToPlant
        '
        Me.cmdGetPositionsLinkedToPlant.CommandText = resources.GetString("cmdGetPositionsLinkedToPlant.CommandText")
        Me.cmdGetPositionsLinkedToPlant.Connection = Me.OleDbConnection1
        Me.cmdGetPositionsLinkedToPlant.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PLANTCODE")})
        '
        'cmdGetEmptyPositionFunctions
        '
        Me.cmdGetEmptyPositionFunctions.CommandText = resources.GetString("cmdGetEmptyPositionFunctions.CommandText")
        Me.cmdGetEmptyPositionFunctions.Connection = Me.OleDbConnection1
        Me.cmdGetEmptyPositionFunctions.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'CmdInstallAsSpare
        '
        Me.CmdInstallAsSpare.CommandText = "INSERT INTO JOINT (POSCODE, JOINTTIME, JOINTSTATUS, DEVCODE) VALUES (?, ?, ?, ?)"
        Me.CmdInstallAsSpare.Connection = Me.OleDbConnection1
        Me.CmdInstallAsSpare.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("JOINTTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "JOINTTIME"), New System.Data.OleDb.OleDbParameter("JOINTSTATUS", System.Data.OleDb.OleDbType.[Integer], 4, "JOINTSTATUS"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetPositionsNotLinkedToPlant
        '
        Me.cmdGetPositionsNotLinkedToPlant.CommandText = resources.GetString("cmdGetPositionsNotLinkedToPlant.CommandText")
        Me.cmdGetPositionsNotLinkedToPlant.Connection = Me.OleDbConnection1
        '
        'cmdGetUnderLyingPositions
        '
        Me.cmdGetUnderLyingPositions.CommandText = "SELECT POSITION.POSCODE, POSITION.POSID FROM POSITION INNER JOIN PLANTSTRUCTURE O" & _
            "N POSITION.PLANTCODE = PLANTSTRUCTURE.CODE WHERE (PLANTSTRUCTURE.PATH LIKE ?)"
        Me.cmdGetUnderLyingPositions.Connection = Me.OleDbConnection1
        Me.cmdGetUnderLyingPositions.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PATH", System.Data.OleDb.OleDbType.VarWChar, 255, "PATH")})
        '
        'cmdGetNumberOfPositions
        '
        Me.cmdGetNumberOfPositions.CommandText = "SELECT COUNT(*) AS NPOS FROM POSITION"
        Me.cmdGetNumberOfPositions.Connection = Me.OleDbConnection1
        '
        'cmdUpdatePosition
        '
        Me.cmdUpdatePosition.CommandText = resources.GetString("cmdUpdatePosition.CommandText")
        Me.cmdUpdatePosition.Connection = Me.OleDbConnection1
        Me.cmdUpdatePosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"), New System.Data.OleDb.OleDbParameter("LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, "LOCATION"), New System.Data.OleDb.OleDbParameter("PRIMMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PRIMMODELCODE"), New System.Data.OleDb.OleDbParameter("SECNDMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SECNDMODELCODE"), New System.Data.OleDb.OleDbParameter("TERTMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TERTMODELCODE"), New System.Data.OleDb.OleDbParameter("PMEDCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PMEDCODE"), New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"), New System.Data.OleDb.OleDbParameter("WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDER"), New System.Data.OleDb.OleDbParameter("OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERGROUPCODE"), New System.Data.OleDb.OleDbParameter("OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERPERSONCODE"), New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"), New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"), New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"), New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"), New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"), New System.Data.OleDb.OleDbParameter("Original_POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetFromPosition
        '
        Me.cmdGetFromPosition.CommandText = "SELECT * FROM POSITION WHERE (POSCODE = ?)"
        Me.cmdGetFromPosition.Connection = Me.OleDbConnection1
        Me.cmdGetFromPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetDeviceCodeForPosition
        '
        Me.cmdGetDeviceCodeForPosition.CommandText = "SELECT DISTINCT DEVICE.DEVCODE, DEVICE.DEVID FROM DEVICE INNER JOIN JOINT ON DEVIC" & _
            "E.DEVCODE = JOINT.DEVCODE WHERE (JOINT.POSCODE = ?) ORDER BY DEVICE.DEVID DESC"
        Me.cmdGetDeviceCodeForPosition.Connection = Me.OleDbConnection1
        Me.cmdGetDeviceCodeForPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetDeviceAsSpareForPositions
        '
        Me.cmdGetDeviceAsSpareForPositions.CommandText = "SELECT POSCODE FROM JOINT WHERE (DEVCODE = ?) AND (JOINTSTATUS = 2)"
        Me.cmdGetDeviceAsSpareForPositions.Connection = Me.OleDbConnection1
        Me.cmdGetDeviceAsSpareForPositions.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetIsSpareDevice
        '
        Me.cmdGetIsSpareDevice.CommandText = "SELECT POSCODE FROM JOINT WHERE (POSCODE = ?) AND (DEVCODE = ?) AND (JOINTSTATUS " & _
            "= 2)"
        Me.cmdGetIsSpareDevice.Connection = Me.OleDbConnection1
        Me.cmdGetIsSpareDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdIsActivePosition
        '
        Me.cmdIsActivePosition.CommandText = "SELECT ISACTIVE FROM POSITION WHERE (POSCODE = ?)"
        Me.cmdIsActivePosition.Connection = Me.OleDbConnection1
        Me.cmdIsActivePosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetPositionAccessibility
        '
        Me.cmdGetPositionAccessibility.CommandText = resources.GetString("cmdGetPositionAccessibility.CommandText")
        Me.cmdGetPositionAccessibility.Connection = Me.OleDbConnection1
        Me.cmdGetPositionAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdClearAccessibility
        '
        Me.cmdClearAccessibility.CommandText = "DELETE FROM POSITIONACCESSIBILITY WHERE (POSCODE = ?)"
        Me.cmdClearAccessibility.Connection = Me.OleDbConnection1
        Me.cmdClearAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdInsertAccessibility
        '
        Me.cmdInsertAccessibility.CommandText = "INSERT INTO POSITIONACCESSIBILITY (POSCODE, PGRPCODE) VALUES (?, ?)"
        Me.cmdInsertAccessibility.Connection = Me.OleDbConnection1
        Me.cmdInsertAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdGetPosID
        '
        Me.cmdGetPosID.CommandText = "SELECT POSID FROM POSITION WHERE (POSCODE = ?)"
        Me.cmdGetPosID.Connection = Me.OleDbConnection1
        Me.cmdGetPosID.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdUpdatePositionStatus
        '
        Me.cmdUpdatePositionStatus.CommandText = "UPDATE POSITION SET STATUS = ?, STATUSUSER = ?, STATUSTIME = ?, STATUSLOCATION = " & _
            "?, STATUSUTCTIME = ? WHERE (POSCODE = ?) AND (STATUS <> ?)"
        Me.cmdUpdatePositionStatus.Connection = Me.OleDbConnection1
        Me.cmdUpdatePositionStatus.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"), New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"), New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"), New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("STATUS_BEFORE", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS")})
        '
        'cmdGetPosition
        '
        Me.cmdGetPosition.CommandText = resources.GetString("cmdGetPosition.CommandText")
        Me.cmdGetPosition.Connection = Me.OleDbConnection1
        Me.cmdGetPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetPositionById
        '
        Me.cmdGetPositionById.CommandText = "SELECT POSCODE FROM POSITION WHERE (POSID = ?)"
        Me.cmdGetPositionById.Connection = Me.OleDbConnection1
        Me.cmdGetPositionById.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdRenamePositionWorkorder
        '
        Me.cmdRenamePositionWorkorder.CommandText = "UPDATE WORKORDERPENDING SET POSITIONID = ? WHERE (POSITIONID = ?)"
        Me.cmdRenamePositionWorkorder.Connection = Me.OleDbConnection1
        Me.cmdRenamePositionWorkorder.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TOPOSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID"), New System.Data.OleDb.OleDbParameter("FROMPOSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSITIONID", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetPendingWoList
        '
        Me.cmdGetPendingWoList.CommandText = "SELECT WORKORDERNUMBER FROM WORKORDERPENDING WHERE (POSITIONID = ?) AND (WORKORDE" & _
            "RSTATUSCODE = 1)"
        Me.cmdGetPendingWoList.Connection = Me.OleDbConnection1
        Me.cmdGetPendingWoList.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID")})
        '
        'cmdDoesPositionHasProcedures
        '
        Me.cmdDoesPositionHasProcedures.CommandText = resources.GetString("cmdDoesPositionHasProcedures.CommandText")
        Me.cmdDoesPositionHasProcedures.Connection = Me.OleDbConnection1
        Me.cmdDoesPositionHasProcedures.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})

    End Sub
    'Loads the Plant item of a selected position
    Public Function GetPlantByPosition(ByVal posCode As Integer) As RenleRo.PlantItem
        ' The command is repointed at the caller's live connection and transaction, so the lookup
        ' sees uncommitted changes made in the same transaction.
        cmdGetPlantByPosition.Connection = DataConnection.DbConnection
        cmdGetPlantByPosition.Transaction = DataConnection.DbTransaction
        Dim DRplant As System.Data.IDataReader = Nothing

        Try
            cmdGetPlantByPosition.Parameters("POSCODE").Value = posCode
            ' SingleRow asks the provider for at most one row, so the first plant found for the
            ' position decides the result.
            DRplant = cmdGetPlantByPosition.ExecuteReader(CommandBehavior.SingleRow)
            If DRplant.Read Then
                ' The plant item is built from the TAG, PATH and CODE columns; CODE must be
                ' non-null or CInt throws.
                Return New RenleRo.PlantItem(DRplant("TAG").ToString, DRplant("PATH").ToString, CInt(DRplant("CODE")))
            Else
                ' A position with no matching plant row yields Nothing rather than an empty item.
                Return Nothing
            End If
        Catch ex As OleDbException
            ' Database errors are written to the console and reported as Nothing, so a caller
            ' can't tell a failure from a position without a plant.
            System.Console.WriteLine(ex)
            Return Nothing
        Finally
            If DRplant IsNot Nothing Then DRplant.Close()
        End Try
    End Function
    'Returns the positions accordingly to the specific plant and filter selected
    Public Function GetPositionsByQueryFilterAndPlant(ByVal queryObj As RenleRo.QueryBase, ByVal User As RenleRo.User, ByVal filter As RenleRo.Filter, ByVal plantItem As RenleRo.PlantItem, ByVal ShownPositionsNumber As Integer) As RenleRo.Pos()
        ' Convenience overload that runs the query on the helper's current connection and
        ' transaction.
        Return GetPositionsByQueryFilterAndPlant(queryObj, User, filter, plantItem, DataConnection.DbConnection, DataConnection.DbTransaction, ShownPositionsNumber)
    End Function
    'Returns the positions accordingly to the specific plant and filter selected
    Public Function GetPositionsByQueryFilterAndPlant(ByVal queryObj As RenleRo.QueryBase, ByVal User As RenleRo.User, ByVal filter As RenleRo.Filter, _
        ByVal plantItem As RenleRo.PlantItem, ByVal dbConn As OleDb.OleDbConnection, ByVal dbTrans As OleDb.OleDbTransaction, ByVal ShownPositionNumber As Integer) As RenleRo.Pos()

        ' Prepares the position query object with plant path, user and shown-node limit, asks it
        ' for SQL under the filter, and turns each returned row into a Pos through
        ' CreatePosByReader.
        Dim alResults As New ArrayList
        Dim dbCmd As System.Data.IDbCommand
        Dim dbRdr As System.Data.IDataReader

        dbRdr = Nothing
        ' A missing plant, or one whose DbCode is 0, clears the path criterion, so the query is
        ' not restricted to any plant subtree.
        If plantItem IsNot Nothing AndAlso plantItem.DbCode <> 0 Then
            ' queryObj must actually be a QueryPosBase; otherwise the CType throws
            ' InvalidCastException before any SQL is built.
            CType(queryObj, QueryPosBase).SetPlantPathCriteria(plantItem.Path)
        Else
            CType(queryObj, QueryPosBase).SetPlantPathCriteria(Nothing)
        End If
        CType(queryObj, QueryPosBase).SetUser(User)
        queryObj.SetShownNodes(ShownPositionNumber)
        ' The generated SQL must return the columns CreatePosByReader reads: POSID, POSCODE,
        ' STATUS, NDEV, ISACTIVE, NAME and EARLIESTDUEDATE.
        dbCmd = New OleDbCommand(queryObj.GetSQL(filter), dbConn, dbTrans)
        Try
            dbRdr = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            While dbRdr.Read
                alResults.Add(CreatePosByReader(dbRdr))
            End While
        Catch ex As OleDbException
            Throw ex
        Finally
            ' Reader and command are released whether reading finished or failed; the reader is
            ' closed before the command is disposed.
            If dbRdr IsNot Nothing Then dbRdr.Close()
            If dbRdr IsNot Nothing Then dbRdr.Dispose()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try

        ' No rows give an empty array, not Nothing.
        Return CType(alResults.ToArray(GetType(RenleRo.Pos)), RenleRo.Pos())
    End Function


    ''' <summary>
    ''' Builds a Pos from the current reader row and picks its tree image from three facts: devices
    ''' present (NDEV above 0), activity (ISACTIVE, with NULL counted as active) and lock state
    ''' (USERLOCKED or SYSTEMLOCKED). For example, NDEV 2, ISACTIVE 0 and STATUS USERLOCKED give
    ''' INACTIVE_POS_DEV_CHECKOUT, while NDEV 0, ISACTIVE NULL and no lock give POS. The reader must
    ''' already be positioned on a row.
    ''' </summary>
    Public Function CreatePosByReader(ByRef dbReader As System.Data.IDataReader) As RenleRo.Pos
        Dim posItem As New RenleRo.Pos(dbReader("POSID").ToString, CInt(dbReader("POSCODE")))
        ' A NULL STATUS leaves CheckOutStatus at whatever the Pos constructor set.
        If Not IsDBNull(dbReader("STATUS")) Then
            posItem.CheckOutStatus = CType(CInt(dbReader("STATUS")), RenleRo.CheckOutStatus)
        End If
        ' NDEV must be non-null, because CInt of DBNull throws; the queries in this class produce
        ' it as a COUNT.
        If CInt(dbReader("NDEV")) > 0 Then
            If Not IsDBNull(dbReader("ISACTIVE")) Then
                If Not CBool(dbReader("ISACTIVE")) Then 'InActive position with devices.
                    ' Both lock kinds share the same checked-out image; Or evaluates both
                    ' comparisons, which is harmless here.
                    If posItem.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or posItem.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                        posItem.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_POS_DEV_CHECKOUT) 'Dev in position Checked out.- 53
                    Else
                        posItem.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_POS_DEV) ' device in inactive position -30
                    End If
                Else
                    If posItem.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or posItem.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                        posItem.SetVisibleType(RenleRo.ImageIndexes.POS_DEV_CHECKOUT) 'Dev in position Checked out  - 48
                    Else
                        posItem.SetVisibleType(RenleRo.ImageIndexes.POS_DEV) 'BMDOV position with devices -4
                    End If
                End If
            Else
                ' An unknown ISACTIVE is shown like an active position.
                If posItem.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or posItem.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                    posItem.SetVisibleType(RenleRo.ImageIndexes.POS_DEV_CHECKOUT) 'Dev in position Checked out - 48
                Else
                    posItem.SetVisibleType(RenleRo.ImageIndexes.POS_DEV) '4
                End If
            End If
        Else
            If Not IsDBNull(dbReader("ISACTIVE")) Then
                If Not CBool(dbReader("ISACTIVE")) Then
                    If posItem.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or posItem.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                        posItem.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_POS_CHECKOUT) 'InActive Empty Position Checked out-57
                    Else
                        posItem.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_POS) 'InActive Empty Position-29
                    End If
                Else
                    If posItem.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or posItem.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                        posItem.SetVisibleType(RenleRo.ImageIndexes.POS_CHECKOUT) 'Empty Position Checked out - 52
                    Else
                        posItem.SetVisibleType(RenleRo.ImageIndexes.POS) 'Default position with no device  -3
                    End If
                End If
            Else
                If posItem.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or posItem.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                    posItem.SetVisibleType(RenleRo.ImageIndexes.POS_CHECKOUT) 'Empty Position Checked out - 52
                Else
                    posItem.SetVisibleType(RenleRo.ImageIndexes.POS) 'Default position with no device  -3
                End If
            End If
        End If

        ' The tooltip starts as the position NAME; the earliest due date may be appended below.
        posItem.Tip = dbReader("NAME").ToString
        ' Due information is added only for positions that are active or of unknown activity, so
        ' an inactive position never shows a date or a due state.
        If IsDBNull(dbReader("EARLIESTDUEDATE")) = False _
             AndAlso (IsDBNull(dbReader("ISACTIVE")) OrElse CBool(dbReader("ISACTIVE"))) Then
            ' Formats with the current culture's short date pattern, for example "Name:
            ' 03/04/2025" under a US culture.
            posItem.Tip &= ": " & Format(dbReader("EARLIESTDUEDATE"), "Short Date")
            ' A date before today is OVERDUED. Otherwise, with today's date and a limit a week
            ' ahead, a due date three days out is DUEFOR, and a date beyond the limit leaves
            ' DueState unchanged.
            If CType(dbReader("EARLIESTDUEDATE"), Date) < Today Then
                posItem.DueState = Vallero.RenleRo.DueStatus.OVERDUED
            ElseIf CType(dbReader("EARLIESTDUEDATE"), Date) <= getDueLimitDate() Then
                posItem.DueState = Vallero.RenleRo.DueStatus.DUEFOR
            End If
        End If
        Return posItem
    End Function

    'Loads the positions of a color according to the specific plant item
    Public Function GetPositionsByPlant(ByVal User As RenleRo.User, _
                    ByVal plantItem As RenleRo.PlantItem) As RenleRo.Pos()
        ' Convenience overload on the helper's current connection and transaction.
        Return GetPositionsByPlant(User, plantItem, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function
    Public Function GetPositionsByPlant(ByVal User As RenleRo.User, _
                ByVal plantItem As RenleRo.PlantItem, ByVal dbConn As OleDb.OleDbConnection, ByVal dbTrans As OleDb.OleDbTransaction) As RenleRo.Pos()
        ' Lists the positions of one plant, with the earliest active procedure due date and the
        ' count of JOINT rows with status 1 as subquery columns, then turns each row into a Pos
        ' via CreatePosByReader. No catch is present, so database errors reach the caller after
        ' cleanup.
        Dim alPosList As New ArrayList
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim dbCmd As System.Data.IDbCommand = Nothing

        Dim sbSql As New System.Text.StringBuilder
        With sbSql
            .Append("SELECT DISTINCT POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, ")
            ' EARLIESTDUEDATE is the minimum DUEDATE among active CALPROCEDURE rows on the
            ' position's functions; it is NULL when there are none.
            .Append("(SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE RIGHT OUTER JOIN")
            .Append(" FUNC ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (POSITION.POSCODE = FUNC.POSCODE AND ")
            .Append("CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, ")
            .Append("(SELECT COUNT(*) FROM JOINT WHERE POSITION.POSCODE = JOINT.POSCODE AND JOINT.JOINTSTATUS = 1) AS NDEV ")
            .Append("FROM POSITION LEFT OUTER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE LEFT OUTER JOIN ")
            .Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
            ' Non-supervisors see a position when one of their person groups is listed in
            ' POSITIONACCESSIBILITY for it, or when the position has no accessibility rows at all.
            ' Supervisors see every position of the plant.
            If User.Supervisor = False Then
                .Append("LEFT OUTER JOIN POSITIONACCESSIBILITY ON POSITION.POSCODE = POSITIONACCESSIBILITY.POSCODE ")
                .Append("WHERE (POSITION.PLANTCODE =")
                ' The plant code is written into the SQL as a number; plantItem must not be
                ' Nothing.
                .Append(plantItem.DbCode)
                .Append(") AND (POSITION.POSCODE IN (SELECT POSCODE FROM POSITIONACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(User.DbCode)
                ' AND binds tighter than OR, so the WHERE reads as two alternatives, and each
                ' alternative repeats the plant condition.
                .Append("))) OR (POSITION.PLANTCODE = ")
                .Append(plantItem.DbCode)
                .Append(") AND (POSITIONACCESSIBILITY.POSCODE IS NULL) ")
            Else
                .Append("WHERE (POSITION.PLANTCODE = ")
                .Append(plantItem.DbCode)
                .Append(")")
            End If
            ' Grouping includes FUNC.FUNCCODE, which yields one group per function, and DISTINCT
            ' then collapses these because every selected column depends only on the position.
            .Append(" GROUP BY POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, FUNC.FUNCCODE ORDER BY POSITION.POSID")
        End With

        Try
            dbCmd = New OleDbCommand(sbSql.ToString, dbConn, dbTrans)
            dbRdr = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            While dbRdr.Read
                alPosList.Add(CreatePosByReader(dbRdr))
            End While
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
            If dbRdr IsNot Nothing Then dbRdr.Dispose()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try

        Return CType(alPosList.ToArray(GetType(RenleRo.Pos)), RenleRo.Pos())
    End Function
    'Returns the underlying positions of a specific Plant according to the User.
    Public Function GetUnderlyingPositionsInPlant(ByVal User As RenleRo.User, ByVal plantItem As RenleRo.PlantItem) As RenleRo.Pos()
        ' Finds positions whose plant PATH begins with the given plant's path, so positions in the
        ' plant and in every plant below it are returned, filtered by the same accessibility rule
        ' as GetPositionsByPlant. The Pos items carry only ID and code, with no image or due
        ' state.
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim alPosList As New ArrayList
        Dim dbCmd As System.Data.IDbCommand = Nothing

        Dim sbSql As New System.Text.StringBuilder
        Try
            With sbSql
                .Append("SELECT DISTINCT POSITION.POSCODE, POSITION.POSID FROM POSITION INNER JOIN PLANTSTRUCTURE ON ")
                .Append("POSITION.PLANTCODE = PLANTSTRUCTURE.CODE ")
                If User.Supervisor = False Then
                    .Append("LEFT OUTER JOIN POSITIONACCESSIBILITY ON POSITION.POSCODE = POSITIONACCESSIBILITY.POSCODE ")
                    .Append("WHERE (PLANTSTRUCTURE.PATH LIKE '")
                    ' The path passes through DuplicateApostrophe before it is placed between
                    ' quotes, and % makes LIKE match any continuation of the path.
                    .Append(DuplicateApostrophe(plantItem.Path) & "%")
                    .Append("') AND (POSITION.POSCODE IN (SELECT POSCODE FROM POSITIONACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    .Append(User.DbCode)
                    .Append("))) OR (PLANTSTRUCTURE.PATH LIKE '")
                    .Append(DuplicateApostrophe(plantItem.Path) & "%")
                    .Append("') AND (POSITIONACCESSIBILITY.POSCODE IS NULL) ")
                Else
                    .Append("WHERE (PLANTSTRUCTURE.PATH LIKE '")
                    .Append(DuplicateApostrophe(plantItem.Path) & "%")
                    .Append("')")
                End If
            End With
            dbCmd = New OleDbCommand(sbSql.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
            dbRdr = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbRdr.Read
                alPosList.Add(New RenleRo.Pos(dbRdr("POSID").ToString, CInt(dbRdr("POSCODE"))))
            Loop
            ' Unlike the plant listing, database errors here are logged and returned as Nothing;
            ' an empty result is an empty array.
            Return CType(alPosList.ToArray(GetType(RenleRo.Pos)), RenleRo.Pos())
        Catch ex As OleDb.OleDbException
            System.Console.WriteLine(ex)
            Return Nothing
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
            If dbRdr IsNot Nothing Then dbRdr.Dispose()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try
    End Function
    'Load the positions without Plants, without functions and not active according to the User.
    Public Function GetPositionsNotLinkedToPlant(ByVal User As RenleRo.User) As RenleRo.Pos()
        ' Passing 0 as the shown count makes the query ask for at most 0 + 1 = 1 row.
        Return GetPositionsNotLinkedToPlant(User, DataConnection.DbConnection, DataConnection.DbTransaction, 0)
    End Function
    ''' <summary>
    ''' Lists positions with no plant (PLANTCODE IS NULL) under the usual accessibility rule, capped
    ''' at _ShownPositionNumber + 1 rows and ordered by POSID. For example, 50 becomes TOP 51 on SQL
    ''' Server or rownum &lt;= 51 on Oracle.
    ''' </summary>
    Public Function GetPositionsNotLinkedToPlant(ByVal User As RenleRo.User, ByVal dbConn As OleDb.OleDbConnection, ByVal dbTrans As OleDb.OleDbTransaction, ByVal _ShownPositionNumber As Integer) As RenleRo.Pos()
        Dim alPosList As New ArrayList
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim dbCmd As System.Data.IDbCommand = Nothing

        Dim sbSql As New System.Text.StringBuilder
        With sbSql

            ' Oracle has no TOP, so the whole query is wrapped, and the rownum limit is applied
            ' outside it after ORDER BY has sorted the rows.
            If IsOracle Then
                .Append("SELECT * FROM (")
                .Append("SELECT DISTINCT POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, ")
            Else
                .Append("SELECT DISTINCT TOP " & (_ShownPositionNumber + 1).ToString & " POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, ")
            End If
            .Append("(SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE RIGHT OUTER JOIN ")
            .Append("FUNC ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (POSITION.POSCODE = FUNC.POSCODE AND ")
            .Append("CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, (SELECT COUNT(*) FROM JOINT ")
            .Append("WHERE POSITION.POSCODE = JOINT.POSCODE AND JOINT.JOINTSTATUS = 1) AS NDEV ")
            .Append("FROM POSITION LEFT OUTER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE LEFT OUTER JOIN ")
            .Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
            If User.Supervisor = False Then
                .Append("LEFT OUTER JOIN POSITIONACCESSIBILITY ON POSITION.POSCODE = POSITIONACCESSIBILITY.POSCODE ")
                .Append("WHERE (POSITION.PLANTCODE IS NULL) AND (POSITION.POSCODE IN (SELECT POSCODE FROM POSITIONACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(User.DbCode)
                .Append("))) OR (POSITION.PLANTCODE IS NULL) AND (POSITIONACCESSIBILITY.POSCODE IS NULL) ")
            Else
                .Append("WHERE (POSITION.PLANTCODE IS NULL) ")
            End If
            .Append("GROUP BY POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, FUNC.FUNCCODE ")
            .Append("ORDER BY POSITION.POSID")

            ' This closes the wrapper opened for Oracle; both IsOracle branches must stay paired
            ' or the SQL won't parse.
            If IsOracle Then .Append(") WHERE rownum <= " & (_ShownPositionNumber + 1).ToString & " ")

        End With

        Try
            dbCmd = New OleDbCommand(sbSql.ToString, dbConn, dbTrans)
            dbRdr = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbRdr.Read
                alPosList.Add(CreatePosByReader(dbRdr))
            Loop
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
            If dbRdr IsNot Nothing Then dbRdr.Dispose()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try
        Return CType(alPosList.ToArray(GetType(RenleRo.Pos)), RenleRo.Pos())
    End Function
    Public Function GetSubItemsForPos(ByVal posObj As RenleRo.Pos) As RenleRo.Base()
        ' Default view: device rows get plain or spare images, not the installed-device images.
        Return GetSubItemsForPos(False, posObj)
    End Function
    Public Function GetSubItemsForPos(ByVal bDeviceStatus As Boolean, ByVal posObj As RenleRo.Pos) As RenleRo.Base()
        ' Runs on the helper's current connection and transaction without a work order filter.
        Return GetSubItemsForPos(bDeviceStatus, posObj, Nothing, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function
    Public Function GetSubItemsForPos(ByVal posObj As RenleRo.Pos, _
        ByVal dbConn As OleDb.OleDbConnection, ByVal dbTrans As OleDb.OleDbTransaction) As RenleRo.Base()
        Return GetSubItemsForPos(False, posObj, Nothing, dbConn, dbTrans)
    End Function

    ''' <summary>
    ''' Returns the position's functions, each followed where relevant by its linked device, then
    ''' the spare devices, as one array of RenleRo.Base. Rows come from the first query ordered by
    ''' function name; a device is emitted only when the next row has no device or a different one.
    ''' For example, rows F1/D1, F2/D1, F3/no device give F1, F2, D1, F3.
    ''' </summary>
    Public Function GetSubItemsForPos(ByVal bDeviceStatus As Boolean, ByVal posObj As renlero.pos, ByVal workOrderNumber As String, _
        ByVal dbConn As OleDb.OleDbConnection, ByVal dbTrans As OleDb.OleDbTransaction) As RenleRo.Base()
        Dim alResults As New ArrayList

        Dim dbCmd As System.Data.IDbCommand = Nothing
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim sbSql As New System.Text.StringBuilder
        Dim devObj As RenleRo.Dev = Nothing

        Try
            With sbSql
                .Append("SELECT DISTINCT FUNC.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, FUNC.POSCODE, JOINT.JOINTSTATUS, ")
                .Append("FUNCTION_DEV.FUNCCODE AS DEVFUNCCODE, DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, ")
                .Append("DEVICE.ISACTIVE, (SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE ")
                .Append("WHERE (FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, ")
                .Append("COUNT(CALPROCEDURE.CODE) AS CALPROCCOUNT, SIGNATURE.ISAPPROVED, FUNC.STATUS AS FUNCSTATUS ")
                .Append("FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE LEFT OUTER JOIN ")
                .Append("SIGNATURE ON POSITION.POSCODE = SIGNATURE.POSCODE LEFT OUTER JOIN FUNC FUNCTION_DEV INNER JOIN JOINT ")
                .Append("ON FUNCTION_DEV.FUNCCODE = JOINT.DEVFUNCCODE INNER JOIN DEVICE ON FUNCTION_DEV.DEVCODE = DEVICE.DEVCODE ")
                .Append("ON FUNC.FUNCCODE = JOINT.POSFUNCCODE LEFT OUTER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
                .Append("WHERE (POSITION.POSCODE = ")
                .Append(posObj.PosCode)
                .Append(") ")
                ' With a work order number, only functions whose procedures carry that
                ' WORKORDERNUMBER remain; the number is passed through DuplicateApostrophe before
                ' quoting.
                If Not String.IsNullOrEmpty(workOrderNumber) Then
                    .Append("AND (CALPROCEDURE.WORKORDERNUMBER = '")
                    .Append(DuplicateApostrophe(workOrderNumber))
                    .Append("') ")
                End If
                ' Keeps only the newest signature version of the position, or rows with no
                ' signature, so ISAPPROVED comes from the latest signature.
                .Append("AND (SIGNATURE.SIGNVERSION = (SELECT MAX(SIGNATURE.SIGNVERSION) AS MAXSIGN FROM SIGNATURE ")
                .Append("WHERE POSITION.POSCODE = SIGNATURE.POSCODE) OR SIGNATURE.SIGNVERSION IS NULL) ")
                .Append("GROUP BY FUNC.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, FUNC.POSCODE, JOINT.JOINTSTATUS, ")
                .Append("FUNCTION_DEV.FUNCCODE, DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, DEVICE.ISACTIVE, ")
                .Append("CALPROCEDURE.FUNCCODE, SIGNATURE.ISAPPROVED, FUNC.STATUS ")
                .Append("ORDER BY FUNC.NAME")
                ' Oracle sorts NULL names last only when told, which keeps the order of unnamed
                ' functions in line with SQL Server.
                If IsOracle Then .Append(" NULLS LAST")
            End With
            dbCmd = New OleDbCommand(sbSql.ToString, dbConn, dbTrans)
            dbRdr = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            While dbRdr.Read
                ' The device held from the previous row is flushed when this row has no device or
                ' a different DEVCODE, which places a shared device after the last consecutive
                ' function using it.
                If devObj IsNot Nothing Then
                    If IsDBNull(dbRdr("DEVCODE")) _
                        Or (IsDBNull(dbRdr("DEVCODE")) = False AndAlso devObj.DevCode <> CInt(dbRdr("DEVCODE"))) Then
                        alResults.Add(devObj)
                    End If
                End If
                ' Every row yields one function item through DbhFunction, even when several rows
                ' belong to the same device.
                alResults.Add(dbhFunction.CreateFuncByReader(True, posObj.ToString, dbRdr))
                If IsDBNull(dbRdr("DEVCODE")) Then
                    devObj = Nothing
                Else
                    devObj = New RenleRo.Dev(dbRdr("DEVID").ToString, CInt(dbRdr("DEVCODE")))
                    devObj.Tip = dbRdr("SERNO").ToString
                    If Not IsDBNull(dbRdr("STATUS")) Then
                        devObj.CheckOutStatus = CType(CInt(dbRdr("STATUS")), RenleRo.CheckOutStatus)
                    End If

                    ' Image choice: with bDeviceStatus and JOINTSTATUS 1 the device gets an
                    ' installed image; JOINTSTATUS 2 gives a spare image; anything else gives a
                    ' plain device image. Without bDeviceStatus, a JOINTSTATUS 1 row therefore
                    ' falls through to the plain DEV images. DeletePosition and the check-out
                    ' methods rely on the installed images and so call with True.
                    If bDeviceStatus AndAlso CInt(dbRdr("JOINTSTATUS")) = 1 Then
                        'One level device and function status
                        If Not IsDBNull(dbRdr("ISACTIVE")) Then
                            If Not CBool(dbRdr("ISACTIVE")) Then 'Device may be matching device or a device for a spare function
                                If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_DEV_POS_CHECKOUT) ' inactive installed with DEVOV Checked Out- 55
                                Else
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_DEV_POS) 'InActive Installed Matching Device-39
                                End If
                            Else
                                If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.DEV_POS_CHECKOUT) 'Installed with DEVOV Checked Out - 50
                                Else
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.DEV_POS) 'DEVOV-ok or device of spare function-6
                                End If
                            End If
                        Else
                            If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                devObj.SetVisibleType(RenleRo.ImageIndexes.DEV_POS_CHECKOUT) 'Installed with DEVOV Checked Out - 50
                            Else
                                devObj.SetVisibleType(RenleRo.ImageIndexes.DEV_POS) 'DEVOV-ok or spare-6
                            End If
                        End If
                    Else
                        If CInt(dbRdr("JOINTSTATUS")) = 2 Then
                            If Not IsDBNull(dbRdr("ISACTIVE")) Then
                                If Not CBool(dbRdr("ISACTIVE")) Then
                                    If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_SPARE_CHECKOUT) ' inactive spare with dev checked out  - 56
                                    Else
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_SPARE) 'Other device with some spares-32
                                    End If
                                Else
                                    If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE_CHECKOUT)
                                    Else
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE) 'Other device with some spares-8
                                    End If
                                End If
                            Else
                                If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE_CHECKOUT)
                                Else
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE) 'Other device with some spares-8
                                End If
                            End If
                        Else
                            If Not IsDBNull(dbRdr("ISACTIVE")) Then
                                If Not CBool(dbRdr("ISACTIVE")) Then
                                    If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_DEV_CHECKOUT) ' inactive warehouse with dev checked out- 54
                                    Else
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_DEV) 'InActive Device with no functions-31
                                    End If
                                Else
                                    If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.DEV_CHECKOUT)  '49
                                    Else
                                        devObj.SetVisibleType(RenleRo.ImageIndexes.DEV) 'Independent device with no function-5
                                    End If
                                End If
                            Else
                                If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.DEV_CHECKOUT) '49
                                Else
                                    devObj.SetVisibleType(RenleRo.ImageIndexes.DEV) 'Independent device with no function-5
                                End If
                            End If
                        End If
                    End If
                    ' Devices are shown as leaves in this listing.
                    devObj.MayHaveChildren = False
                End If
            End While
            ' The device from the last row has no following row to flush it, so it is added here.
            If devObj IsNot Nothing Then alResults.Add(devObj)
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try

        'Listing also spare devices
        Try
            ' Clearing the builder reuses it for the second query, which appends every device
            ' joined to the position with JOINTSTATUS 2, ordered by DEVID, after all function
            ' items.
            sbSql.Length = 0
            With sbSql
                .Append("SELECT DISTINCT DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, DEVICE.ISACTIVE, DEVICE.DEVCODE, JOINT.JOINTSTATUS ")
                .Append("FROM JOINT INNER JOIN DEVICE ON JOINT.DEVCODE = DEVICE.DEVCODE ")
                .Append(" WHERE (JOINT.JOINTSTATUS = 2) AND (JOINT.POSCODE = ")
                .Append(posObj.PosCode)
                .Append(") ORDER BY DEVICE.DEVID")
            End With
            dbCmd = New OleDbCommand(sbSql.ToString, dbConn, dbTrans)
            dbRdr = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            While dbRdr.Read
                ' Spare rows always get spare images, chosen by activity and lock state in the
                ' same way as above.
                devObj = New RenleRo.Dev(dbRdr("DEVID").ToString, CInt(dbRdr("DEVCODE")))
                devObj.Tip = dbRdr("SERNO").ToString
                If Not IsDBNull(dbRdr("STATUS")) Then
                    devObj.CheckOutStatus = CType(CInt(dbRdr("STATUS")), RenleRo.CheckOutStatus)
                End If

                If Not IsDBNull(dbRdr("ISACTIVE")) Then
                    If Not CBool(dbRdr("ISACTIVE")) Then
                        If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                            devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_SPARE_CHECKOUT) ' inactive spare with dev checked out  - 56
                        Else
                            devObj.SetVisibleType(RenleRo.ImageIndexes.INACTIVE_SPARE) 'inactive spare device-32
                        End If
                    Else
                        If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                            devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE_CHECKOUT)
                        Else
                            devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE) 'spare device-8
                        End If
                    End If
                Else
                    If devObj.CheckOutStatus = RenleRo.CheckOutStatus.USERLOCKED Or devObj.CheckOutStatus = RenleRo.CheckOutStatus.SYSTEMLOCKED Then
                        devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE_CHECKOUT)
                    Else
                        devObj.SetVisibleType(RenleRo.ImageIndexes.SPARE) 'spare device-8
                    End If
                End If
                devObj.MayHaveChildren = False
                alResults.Add(devObj)
            End While
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
            If dbRdr IsNot Nothing Then dbRdr.Dispose()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try
        ' Function items, linked devices and spare devices are all returned as RenleRo.Base;
        ' callers tell them apart with TypeOf.
        Return CType(alResults.ToArray(GetType(RenleRo.Base)), RenleRo.Base())

    End Function
    ''' <summary>
    ''' Removes a position and the data hanging off it inside the caller's transaction: functions,
    ''' installed devices when bDeleteDevice is set, accessibility rows, signatures, the position
    ''' row, event history references, document links and pending work orders. Database errors are
    ''' wrapped in BxInvalidOperationExeption, so the result is True whenever the method returns
    ''' normally.
    ''' </summary>
    Public Function DeletePosition(ByVal posObj As RenleRo.Pos, _
                ByVal dataConnection As IDataConnection, ByVal bDeleteDevice As Boolean) As Boolean
        Dim dbCmd As System.Data.IDbCommand = Nothing
        Dim ChildrenList() As RenleRo.Base
        Dim bSucceeded As Boolean
        Dim sWoNumbers() As String

        bSucceeded = False
        ' Children are read before UnLink removes the JOINT rows, because devices are reached only
        ' through those rows and would be missing afterwards.
        ChildrenList = GetSubItemsForPos(True, posObj, Nothing, dataConnection.DbConnection, dataConnection.DbTransaction)
        ' The work order numbers are gathered now for the audit records written after the work
        ' orders are deleted; this lookup runs on the helper's own DataConnection, not the one
        ' passed in.
        sWoNumbers = GetPositionWorkOrderList(posObj)
        ' Every JOINT row of the position goes, both installed and spare, before any function or
        ' device is deleted.
        UnLink(posObj, dataConnection)
        Try
            If ChildrenList.Length > 0 Then
                For i As Integer = 0 To ChildrenList.Length - 1
                    If TypeOf ChildrenList(i) Is RenleRo.PosFunc Then
                        dbhFunction.DeleteFunction(DirectCast(ChildrenList(i), RenleRo.PosFunc), dataConnection)
                    Else
                        ' Only devices shown with an installed image, whether active, inactive or
                        ' checked out, are deleted, and only when bDeleteDevice is True; spare
                        ' devices are kept.
                        If TypeOf ChildrenList(i) Is RenleRo.Dev AndAlso (bDeleteDevice _
                            And (DirectCast(ChildrenList(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.DEV_POS _
                            Or DirectCast(ChildrenList(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.INACTIVE_DEV_POS _
                            Or DirectCast(ChildrenList(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.DEV_POS_CHECKOUT _
                            Or DirectCast(ChildrenList(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.INACTIVE_DEV_POS_CHECKOUT)) Then

                            dbhDevice.DeleteDevice(DirectCast(ChildrenList(i), RenleRo.Dev), dataConnection)
                        End If
                    End If
                Next
            End If
            ' Access group rows are removed before the position row they refer to.
            dbCmd = New OleDbCommand("DELETE FROM POSITIONACCESSIBILITY WHERE POSCODE = " & posObj.PosCode, dataConnection.DbConnection, dataConnection.DbTransaction)
            dbCmd.ExecuteNonQuery()

            'Clear Signatures and patch level versions related to position being deleted, if exists
            If DbhSignature.GetSignatureCount(BxConst.QSignatureTargets.POSCODE, posObj.PosCode, dataConnection) > 0 Then
                DbhSignature.ClearSignatures(BxConst.QSignatureTargets.POSCODE, posObj.PosCode, dataConnection)
            End If

            dbCmd = New OleDbCommand("DELETE FROM POSITION WHERE POSCODE = " & posObj.PosCode, dataConnection.DbConnection, dataConnection.DbTransaction)
            dbCmd.ExecuteNonQuery()
            ' Success is marked once the position row is gone; a later OleDbException still leaves
            ' the method by throwing, not by returning False.
            bSucceeded = True

            auditTrailLog.AddNewRecordToLog(posObj, posObj.ToString, "", AuditTrail.ActionNotes.Deleted, "", "", "", Nothing, "")

            ' Update the EventHistory table to make it so that the position table number is unencumbered.
            Call DbhGeneral.UpdateFieldInTable(posObj.PosCode, Nothing, "EVENTHISTORY", "POSCODE", dataConnection)
            'clearing the documents linked to the current position
            If posObj IsNot Nothing Then
                ' Removes the document links stored for this position code.
                DbhDocumentLink.DeleteAllDocumentsForParent(posObj.PosCode, 1, dataConnection)
                ' One audit record is written per pending work order found earlier, with the
                ' position name in the record.
                For Each woNumber As String In sWoNumbers
                    auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("FolderWorkOrders", "Work Orders"), woNumber, "" _
                                                     , AuditTrail.ActionNotes.Deleted, "", "", posObj.ToString, Nothing, "")
                Next
                ' Delete Pendig work orders related to the Position
                dbCmd = New OleDbCommand("DELETE FROM WOPENDINGCALPROCEDURE WHERE WOCODE IN (SELECT CODE FROM WORKORDERPENDING WHERE POSITIONID =  N'" & DuplicateApostrophe(CType(posObj, RenleRo.Base).ToString) & "')", _
                                                   dataConnection.DbConnection, dataConnection.DbTransaction)
                ' Procedure rows of the position's pending work orders are deleted before the work
                ' orders, matched by the position's text form as POSITIONID.
                dbCmd.ExecuteNonQuery()
                dbCmd = New OleDbCommand("DELETE FROM WORKORDERPENDING WHERE POSITIONID =  N'" & DuplicateApostrophe(CType(posObj, RenleRo.Base).ToString) & "'", _
                                       dataConnection.DbConnection, dataConnection.DbTransaction)
                dbCmd.ExecuteNonQuery()
            End If
        Catch ex As OleDbException
            ' The message goes to the console, and the exception is wrapped so callers catch one
            ' exception type.
            System.Console.WriteLine(ex.Message)
            Throw New BxInvalidOperationExeption(ex)
        Finally
            dbCmd.Dispose()
        End Try
        Return bSucceeded
    End Function

    ''' <summary>
    ''' Collects the WORKORDERNUMBER of every WORKORDERPENDING row with status code 1 whose
    ''' POSITIONID equals the position's text form; the result is an empty array when there are
    ''' none.
    ''' </summary>
    Private Function GetPositionWorkOrderList(ByVal posObj As RenleRo.Pos) As String()
        Dim drWoList As System.Data.IDataReader = Nothing

        With cmdGetPendingWoList
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("POSITIONID").Value = CType(posObj, RenleRo.Base).ToString
        End With

        Try
            drWoList = cmdGetPendingWoList.ExecuteReader(CommandBehavior.SingleResult)
            Dim PendingWorkorders As New List(Of String)
            Do While drWoList.Read
                PendingWorkorders.Add(drWoList("WORKORDERNUMBER").ToString)
            Loop
            Return PendingWorkorders.ToArray
        Finally
            If Not drWoList Is Nothing Then
                drWoList.Close()
            End If

        End Try
    End Function
    ''' <summary>
    ''' Looks up the POSID text of the position's code through DbhGeneral on the given connection.
    ''' </summary>
    Public Function ObjectKeyFieldValue(ByVal posobj As RenleRo.Pos, ByVal dataConnection As IDataConnection) As String

        Return DbhGeneral.GetValueWhereX(posobj.PosCode, "POSID", "POSITION", _
                                            "POSCODE", dataConnection)

    End Function
    ''' <summary>
    ''' Checks whether posObj and devObj may be linked, using exceptions for refusal. An inactive
    ''' device, or a position with no empty functions, is refused. A device with free active
    ''' functions is accepted. A device with no free functions is refused only when it is installed.
    ''' The function has no Return, so callers get 0 whenever it completes.
    ''' </summary>
    Public Function CheckLinking(ByVal posObj As RenleRo.Pos, ByVal devObj As RenleRo.Dev) As Integer
        If Not dbhDevice.IsActiveDevice(devObj) Then
            Throw New BxErrorMessageException(uiText.GetMessageText("err_link_inactive_device", "The selected device is not active and it can not be linked to a position."))
        Else
            Dim posFuncObjs() As RenleRo.PosFunc = GetEmptyPositionFunctions(posObj)
            If posFuncObjs.Length > 0 Then
                Dim devFuncObjs() As RenleRo.DevFunc = dbhDevice.GetFreeActiveDeviceFunctions(devObj)
                If devFuncObjs.Length > 0 Then
                    'posObj has free posfuncs and devObj has free devfuncs. Linking is currently permitted
                    System.Console.WriteLine("Position and device has free functions. Go for linking")
                Else
                    If dbhDevice.IsInstalledDevice(devObj) Then
                        System.Console.WriteLine("Link not possible. Device has no free functions.")
                        Throw New BxErrorMessageException(uiText.GetMessageText("err_link_no_dev_functions", "The selected installed device has no suitable functions to be linked into a position."))
                    Else
                        'posObj has free posfuncs and devObj has no function, linking is currently permitted
                        System.Console.WriteLine("Position has functions, but device not. Go for linking")
                    End If
                End If
            Else
                System.Console.WriteLine("Link not possible. Position has no free functions.")
                Throw New BxErrorMessageException(uiText.GetMessageText("err_link_no_functions", "The selected position has no suitable functions where a device could be linked."))
            End If
        End If
    End Function

    ''' <summary>
    ''' Links a device to a position's empty functions after CheckLinking passes. A device without
    ''' free functions gets a new device function created and linked for each empty position
    ''' function. Otherwise each empty position function must match exactly one free device
    ''' function, or an error is thrown.
    ''' </summary>
    Public Sub Link(ByVal posObj As RenleRo.Pos, ByVal devObj As RenleRo.Dev, ByVal dataConnection As IDataConnection)
        Dim iDevFuncCode As Integer
        Dim i As Integer
        Dim posFuncObjs() As RenleRo.PosFunc
        Dim devFuncObjs() As RenleRo.DevFunc
        Dim newDevFuncObjs() As RenleRo.DevFunc = Nothing
        Dim devFuncObj As RenleRo.DevFunc
        Dim j As Integer

        ' Validation runs before anything is written; a refusal throws here with no change made.
        CheckLinking(posObj, devObj)

        Try
            ' Unlinking an installed device may in the same time installs it as spare for the last active function
            ' Because of that we should make sure that the device is not spare before linking
            dbhFunction.UnLinkSpare(devObj, dataConnection)

            ' Both lists are read again after the spare link was removed, because that removal can
            ' change what counts as free.
            posFuncObjs = GetEmptyPositionFunctions(posObj)
            devFuncObjs = dbhDevice.GetFreeActiveDeviceFunctions(devObj)
            ' For example, a position with three empty functions and a device with none gets three
            ' device functions, three links and three audit records.
            If posFuncObjs.Length > 0 And devFuncObjs.Length = 0 Then
                ' The device has no functions: create them from the free position functions
                If posFuncObjs.Length > 0 Then
                    For i = 0 To posFuncObjs.Length - 1
                        iDevFuncCode = dbhFunction.CreateFunctionForDevice(posFuncObjs(i).FuncCode, devObj.DevCode, _
                                                                dataConnection.DbConnection, dataConnection.DbTransaction)

                        dbhFunction.Link(False, posFuncObjs(i).FuncCode, _
                                         iDevFuncCode, dataConnection.DbConnection, dataConnection.DbTransaction)
                        ' The DevFunc is built only to look up the new function's key text for the
                        ' audit record.
                        devFuncObj = New RenleRo.DevFunc("", iDevFuncCode, False)
                        auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("DEVICE", "Device") & "/" & uiText.GetUniversalText("FUNC", "Function"), _
                                            dbhFunction.ObjectKeyFieldValue(devFuncObj, dataConnection), "", AuditTrail.ActionNotes.Created, "", "", "", Nothing, "")
                    Next
                End If
            ElseIf posFuncObjs.Length > 0 Then
                For i = 0 To posFuncObjs.Length - 1
                    ' Free device functions are read again for each position function, because the
                    ' link made in the previous pass uses one up.
                    devFuncObjs = dbhDevice.GetFreeActiveDeviceFunctions(devObj)
                    ' Erase sets the array to Nothing, so matches from the previous position
                    ' function don't carry over.
                    Erase newDevFuncObjs
                    If devFuncObjs.Length > 0 Then
                        j = 0
                        For k As Integer = 0 To devFuncObjs.Length - 1
                            If dbhFunction.IsFunctionsMatching(posFuncObjs(i), devFuncObjs(k)) Then
                                ' The array grows by one slot per match while keeping earlier
                                ' entries.
                                ReDim Preserve newDevFuncObjs(j)
                                newDevFuncObjs(j) = devFuncObjs(k)
                                j += 1
                            End If
                        Next k
                    End If
                    ' Exactly one match is required: zero or two matches throw, and links made for
                    ' earlier position functions in this loop stay in the transaction.
                    If Not newDevFuncObjs Is Nothing AndAlso newDevFuncObjs.Length = 1 Then
                        dbhFunction.Link(True, posFuncObjs(i).FuncCode, newDevFuncObjs(0).FuncCode, dataConnection.DbConnection, dataConnection.DbTransaction)
                    Else
                        ' It's not possible to link a position with a device not matching position function
                        System.Console.WriteLine("Link not possible. Position and device function do not match.")
                        Throw New BxErrorMessageException(uiText.GetMessageText("err_link__notmatching_functions", "The selected position and device do not have matching function. Automatic linking is not possible. Link functions manually."))
                    End If
                Next i
            End If
        Catch ex As OleDbException
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Installed devices are refused. A device already spare for this position is not inserted
    ''' again. An OleDbException from the insert is written to the console and rethrown.
    ''' </summary>
    Public Sub LinkAsSpare(ByVal posObj As RenleRo.Pos, ByVal devObj As RenleRo.Dev, ByVal dataConnection As IDataConnection)
        If dbhDevice.IsInstalledDevice(devObj) Then
            Throw New BxErrorMessageException(uiText.GetMessageText("err_link_installed_device", "The selected device is already installed and it can not be linked as a spare device."))
        Else
            Try
                ' The duplicate check runs on the helper's own DataConnection, while the insert
                ' uses the dataConnection argument.
                If Not GetIsSpareForPosition(posObj, devObj) Then

                    CmdInstallAsSpare.Connection = dataConnection.DbConnection
                    CmdInstallAsSpare.Transaction = dataConnection.DbTransaction
                    ' JOINTTIME records local time, not UTC.
                    CmdInstallAsSpare.Parameters("JOINTTIME").Value = DateTime.Now
                    CmdInstallAsSpare.Parameters("JOINTSTATUS").Value = ValtaRa.Constants.JointStatus.SPARE
                    CmdInstallAsSpare.Parameters("DEVCODE").Value = devObj.DevCode
                    CmdInstallAsSpare.Parameters("POSCODE").Value = posObj.PosCode
                    CmdInstallAsSpare.ExecuteNonQuery()
                End If
            Catch ex As OleDbException
                System.Console.WriteLine(ex)
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a JOINT row with JOINTSTATUS 2 exists for this position and device pair.
    ''' </summary>
    Public Function GetIsSpareForPosition(ByVal posobj As RenleRo.Pos, ByVal devobj As RenleRo.Dev) As Boolean
        Dim bFound As Boolean = False
        With cmdGetIsSpareDevice
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
        End With
        Try
            cmdGetIsSpareDevice.Parameters("POSCODE").Value = posobj.PosCode
            cmdGetIsSpareDevice.Parameters("DEVCODE").Value = devobj.DevCode
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' matches.
            Dim sought As Object = cmdGetIsSpareDevice.ExecuteScalar
            If Not sought Is Nothing AndAlso Not sought Is DBNull.Value Then
                bFound = True
            End If
        Catch ex As OleDbException
            ' Database errors are only logged, so a failure reads as "not spare".
            System.Console.WriteLine(ex)
        End Try
        Return bFound
    End Function
    ''' <summary>
    ''' Unlinks a position from a device.
    ''' </summary>
    ''' <param name="posObj">The position.</param>
    '''<param name="dataConnection">The data connection object.</param>
    ''' <param name="devObj">Unlinks the position from the passed device. If null, unlinks the specified position from all devices.</param>
    ''' <remarks></remarks>
    Public Sub UnLink(ByVal posObj As RenleRo.Pos, _
                        ByVal dataConnection As IDataConnection, Optional ByVal devObj As RenleRo.Dev = Nothing)
        ' Deletes JOINT rows of the position, or only those with the given device, whatever their
        ' JOINTSTATUS, in the caller's transaction; functions and devices themselves are left in
        ' place.
        Dim dbCmd As System.Data.IDbCommand
        Dim sbSql As New System.Text.StringBuilder

        With sbSql
            .Append("DELETE FROM JOINT WHERE POSCODE = ")
            .Append(posObj.PosCode.ToString)
            If devObj Is Nothing = False Then
                .Append(" AND DEVCODE = ") : .Append(devObj.DevCode.ToString)
            End If
        End With
        dbCmd = New OleDbCommand(sbSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
        Try
            dbCmd.ExecuteNonQuery()
        Catch ex As OleDbException
            System.Console.WriteLine(ex.Message)
            ' Failures are wrapped the same way as in DeletePosition.
            Throw New BxInvalidOperationExeption(ex)
        Finally
            dbCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' An OleDbException is passed on to the caller.
    ''' </summary>
    Public Function GetEmptyPositionFunctions(ByVal posObj As RenleRo.Pos) As RenleRo.PosFunc()
        ' Runs the stored query for the position's empty functions and returns them as PosFunc
        ' items whose NamePrefix is the position text; no rows give an empty array.
        Dim alResults As New ArrayList
        Dim dbRdr As System.Data.IDataReader = Nothing

        With cmdGetEmptyPositionFunctions
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("POSCODE").Value = posObj.PosCode
        End With

        Try
            dbRdr = cmdGetEmptyPositionFunctions.ExecuteReader(CommandBehavior.SingleResult)
            While dbRdr.Read
                Dim posFuncObj As New RenleRo.PosFunc(dbRdr("NAME").ToString, _
                                            CInt(dbRdr("FUNCCODE")), False)
                posFuncObj.NamePrefix = posObj.ToString
                alResults.Add(posFuncObj)
            End While
        Catch ex As OleDbException
            Throw
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
        End Try

        Return CType(alResults.ToArray(GetType(RenleRo.PosFunc)), RenleRo.PosFunc())
    End Function

    ''' <summary>
    ''' Counts FUNC rows joined to the position; a database error gives 0, the same as a position
    ''' without functions.
    ''' </summary>
    Public Function GetNumberOfFunctionsForPosition(ByVal posObj As RenleRo.Pos) As Integer
        Dim nNumOfFunctions As Integer
        With cmdGetNumberOfFunctionsForPosition
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("POSCODE").Value = posObj.PosCode
        End With
        Try
            nNumOfFunctions = CInt(cmdGetNumberOfFunctionsForPosition.ExecuteScalar)
        Catch ex As OleDbException
            nNumOfFunctions = 0
        End Try
        Return nNumOfFunctions
    End Function
    ''' <summary>
    ''' Counts distinct devices joined with JOINTSTATUS 1; a database error gives 0.
    ''' </summary>
    Private Function GetNumberOfDevicesForPosition(ByVal posObj As RenleRo.Pos) As Integer
        Dim nNumOfDevices As Integer
        With cmdGetNumberOfDevicesForPosition
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("POSCODE").Value = posObj.PosCode
        End With
        Try
            nNumOfDevices = CInt(cmdGetNumberOfDevicesForPosition.ExecuteScalar)
        Catch ex As OleDbException
            nNumOfDevices = 0
        End Try
        Return nNumOfDevices
    End Function
    ''' <summary>
    ''' Counts every POSITION row with no filter; errors reach the caller.
    ''' </summary>
    Public Function GetNumberOfPositions() As Integer
        With cmdGetNumberOfPositions
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
        End With
        Return CInt(cmdGetNumberOfPositions.ExecuteScalar)
    End Function

    ''' <summary>
    ''' Reads the full position row and returns NAME, or "" when the code doesn't exist.
    ''' </summary>
    Public Function GetPositionName(ByVal posCode As Integer) As String
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim posName As String = ""
        With cmdGetFromPosition
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
        End With
        Try
            cmdGetFromPosition.Parameters("POSCODE").Value = posCode
            dbRdr = cmdGetFromPosition.ExecuteReader(CommandBehavior.SingleRow)
            If dbRdr.Read Then
                posName = dbRdr("NAME").ToString
            End If
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
        End Try
        Return posName
    End Function
    ''' <summary>
    ''' Copies a position into an existing target: first the row fields and document links, then one
    ''' new function per source function. When DevCode is not 0, only the source functions linked to
    ''' the first device found get a matching function on device DevCode, linked to the copy. For
    ''' example, with F1 linked to D5, F2 to D7 and F3 unlinked, only the copy of F1 is linked.
    ''' </summary>
    Public Sub CopyPosition(ByVal fromPosCode As Integer, ByVal toPosCode As Integer, _
                        ByVal DevCode As Integer, _
                        ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, _
                        ByVal separateConnectionString As String, _
                        ByVal sLinkObject As String)

        'Copying Position Table data
        CopyPositionTableData(fromPosCode, toPosCode, connection, _
                                transaction, separateConnectionString)

        'Coping subitems ie, Function Device and device
        Dim posObj As New RenleRo.Pos("", fromPosCode)
        ' The source is read through the helper's DataConnection, while new rows are written with
        ' the connection and transaction arguments; only PosFunc items are used, and device items
        ' are skipped.
        Dim aSubItems As RenleRo.Base() = GetSubItemsForPos(True, posObj, Nothing, DataConnection.DbConnection, DataConnection.DbTransaction)
        Dim deviceCodeOnPosition As Integer = 0
        Dim selectedDeviceCode As Integer = 0

        If aSubItems.Length > 0 Then
            For i As Integer = 0 To aSubItems.Length - 1
                If TypeOf aSubItems(i) Is RenleRo.PosFunc Then
                    Dim functionCode As Integer = dbhFunction.CreateFunctionForPosition(DirectCast(aSubItems(i), RenleRo.PosFunc).FuncCode, toPosCode, connection, transaction)
                    Dim posFuncObj As New RenleRo.PosFunc("", functionCode, False)
                    auditTrailLog.AddNewRecordToLog(posFuncObj, dbhFunction.ObjectKeyFieldValue(posFuncObj, DataConnection), "", AuditTrail.ActionNotes.Created, "", "", "", Nothing, "")
                    If DevCode <> 0 Then
                        If DirectCast(aSubItems(i), RenleRo.PosFunc).IsLinked Then
                            ' Source device: position function code to device function code, then
                            ' to the device owning that function.
                            selectedDeviceCode = dbhFunction.GetDevForFunction(dbhFunction.GetDevFuncCodeByPosFuncCode(DirectCast(aSubItems(i), RenleRo.PosFunc).FuncCode)).DevCode
                            ' The first linked function fixes which source device is mirrored;
                            ' later functions on other devices are not linked.
                            If deviceCodeOnPosition = 0 Then
                                deviceCodeOnPosition = selectedDeviceCode
                            End If
                            If deviceCodeOnPosition = selectedDeviceCode Then
                                Dim devFuncCode As Integer = dbhFunction.CreateFunctionForDevice(functionCode, DevCode, _
                                        connection, transaction)
                                Dim devFuncObj As New RenleRo.DevFunc("", devFuncCode, False)
                                auditTrailLog.AddNewRecordToLog(devFuncObj, dbhFunction.ObjectKeyFieldValue(devFuncObj, DataConnection), "", AuditTrail.ActionNotes.Created, "", "", "", Nothing, "")
                                dbhFunction.Link(False, _
                                                    New RenleRo.PosFunc("", functionCode, False), _
                                                    New RenleRo.DevFunc("", devFuncCode, False), _
                                                    connection, transaction)
                                ' The link audit text joins the two function keys with " <> ",
                                ' under the label given in sLinkObject.
                                auditTrailLog.AddNewRecordToLog(sLinkObject, dbhFunction.ObjectKeyFieldValue(posFuncObj, DataConnection) & " <> " & dbhFunction.ObjectKeyFieldValue(devFuncObj, DataConnection), _
                                                                    "", AuditTrail.ActionNotes.Created, "", "", "", Nothing, "")

                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the field values of position fromPosCode onto the existing row toPosCode, then copies
    ''' its document links. The source row is read on a separate connection opened from
    ''' separateConnectionString, while the update runs on the given connection and transaction.
    ''' </summary>
    Public Sub CopyPositionTableData(ByVal fromPosCode As Integer, ByVal toPosCode As Integer, _
                                    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, _
                                    ByVal separateConnectionString As String)

        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim separateConnection As New OleDbConnection(separateConnectionString)
        separateConnection.Open()
        ' Nothing is written through this transaction; it only carries the read and is dropped
        ' without commit when the connection closes.
        Dim separateTransaction As IDbTransaction = separateConnection.BeginTransaction
        Try
            'Get row from the source table
            'Used separate connection and transaction for reading
            With cmdGetFromPosition
                .Connection = separateConnection
                .Transaction = separateTransaction
                .Parameters("POSCODE").Value = fromPosCode
            End With

            dbRdr = cmdGetFromPosition.ExecuteReader(CommandBehavior.SingleResult)
            ' A missing source row skips the update, but document links are still copied.
            If dbRdr.Read Then
                'Modify row in the destination table
                With cmdUpdatePosition
                    .Connection = connection
                    .Transaction = transaction
                    .Parameters("ISACTIVE").Value = dbRdr("ISACTIVE")
                    .Parameters("LOCATION").Value = dbRdr("LOCATION")
                    .Parameters("PRIMMODELCODE").Value = dbRdr("PRIMMODELCODE")
                    .Parameters("SECNDMODELCODE").Value = dbRdr("SECNDMODELCODE")
                    .Parameters("TERTMODELCODE").Value = dbRdr("TERTMODELCODE")
                    .Parameters("PMEDCODE").Value = dbRdr("PMEDCODE")
                    .Parameters("PCONCODE").Value = dbRdr("PCONCODE")
                    .Parameters("WORKORDER").Value = dbRdr("WORKORDER")
                    .Parameters("OWNERGROUPCODE").Value = dbRdr("OWNERGROUPCODE")
                    .Parameters("OWNERPERSONCODE").Value = dbRdr("OWNERPERSONCODE")
                    .Parameters("UFTEXT1").Value = dbRdr("UFTEXT1")
                    .Parameters("UFTEXT2").Value = dbRdr("UFTEXT2")
                    .Parameters("UFTEXT3").Value = dbRdr("UFTEXT3")
                    .Parameters("UFTEXT4").Value = dbRdr("UFTEXT4")
                    .Parameters("UFTEXT5").Value = dbRdr("UFTEXT5")
                    .Parameters("UFBOOLEAN1").Value = dbRdr("UFBOOLEAN1")
                    .Parameters("UFBOOLEAN2").Value = dbRdr("UFBOOLEAN2")
                    .Parameters("UFBOOLEAN3").Value = dbRdr("UFBOOLEAN3")
                    .Parameters("UFBOOLEAN4").Value = dbRdr("UFBOOLEAN4")
                    .Parameters("UFBOOLEAN5").Value = dbRdr("UFBOOLEAN5")
                    .Parameters("NOTE").Value = dbRdr("NOTE")
                End With
                ' Original_POSCODE is the WHERE key of the update, so the target code goes here.
                cmdUpdatePosition.Parameters("Original_POSCODE").Value = toPosCode
                cmdUpdatePosition.ExecuteNonQuery()
            End If

            'For the document links data
            DbhDocumentLink.CopyDocumentList(fromPosCode, toPosCode, _
                ValtaRa.Constants.ParentTypes.Position, connection, transaction)
        Finally
            ' The reader is closed before its connection, and the separate connection is always
            ' closed and disposed.
            If dbRdr IsNot Nothing Then dbRdr.Close()
            separateTransaction = Nothing
            separateConnection.Close()
            separateConnection.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the distinct device codes joined to the position with any JOINTSTATUS, ordered by
    ''' DEVID descending, as boxed Integers.
    ''' </summary>
    Public Function GetDeviceCodesForPosition(ByVal posCode As Integer) As ArrayList
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim colResults As New ArrayList
        With cmdGetDeviceCodeForPosition
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("POSCODE").Value = posCode
        End With

        Try
            dbRdr = cmdGetDeviceCodeForPosition.ExecuteReader(CommandBehavior.SingleResult)
            While dbRdr.Read
                If Not IsDBNull(dbRdr("DEVCODE")) Then
                    colResults.Add(CInt(dbRdr("DEVCODE")))
                End If
            End While
        Finally
            dbRdr.Close()
        End Try

        Return colResults
    End Function

    ''' <summary>
    ''' True when at least one JOINT row with JOINTSTATUS 1 exists for the position; errors reach
    ''' the caller after the command is disposed.
    ''' </summary>
    Public Function IsDeviceInstalled(ByVal posCode As Integer) As Boolean
        Dim retValue As Boolean
        Dim dbCmd As IDbCommand = Nothing
        Dim SBsqlQuery As New System.Text.StringBuilder

        Try
            retValue = False
            With SBsqlQuery
                .Append("SELECT COUNT(*) AS NDEV FROM JOINT WHERE JOINT.JOINTSTATUS = 1 AND JOINT.POSCODE = ")
                .Append(posCode)
            End With

            dbCmd = New OleDbCommand(SBsqlQuery.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
            Dim value As Object = dbCmd.ExecuteScalar
            If Not value Is Nothing AndAlso Not value Is DBNull.Value AndAlso IsNumeric(value) _
                    AndAlso CInt(value) > 0 Then retValue = True
        Finally
            dbCmd.Dispose()
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' Returns the codes of positions where the device is joined with JOINTSTATUS 2. Database
    ''' errors are swallowed, so the list can be empty or incomplete.
    ''' </summary>
    Public Function GetDevAsSpareforPositions(ByVal devObj As RenleRo.Dev) As ArrayList
        Dim colResults As New ArrayList
        Dim dbRdr As System.Data.IDataReader = Nothing
        With cmdGetDeviceAsSpareForPositions
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("DEVCODE").Value = devObj.DevCode
        End With

        Try
            dbRdr = cmdGetDeviceAsSpareForPositions.ExecuteReader(CommandBehavior.SingleResult)
            Do While dbRdr.Read
                colResults.Add(CInt(dbRdr("POSCODE")))
            Loop
        Catch ex As OleDbException
        Finally
            dbRdr.Close()
        End Try

        Return colResults

    End Function

    ''' <summary>
    ''' Returns ISACTIVE as a Boolean. With no row, a NULL value or a database error, the function
    ''' ends without Return and so gives False.
    ''' </summary>
    Public Function IsActivePosition(ByVal posObj As RenleRo.Pos) As Boolean
        With cmdIsActivePosition
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("POSCODE").Value = posObj.PosCode
        End With

        Try
            Dim value As Object = cmdIsActivePosition.ExecuteScalar
            If Not value Is Nothing AndAlso Not value Is DBNull.Value Then Return CBool(value)
        Catch ex As OleDbException
        End Try
    End Function

#Region "Accessibility to User Node"
    ''' <summary>
    ''' Returns the group codes (CODE column) allowed on the position. With bOnlySiteGroups the
    ''' query comes from DbhUser for this user; otherwise all groups come from the stored query.
    ''' Errors give Nothing.
    ''' </summary>
    Public Function GetPositionAccessibilityCodes(ByVal posCode As Integer, ByVal User As RenleRo.User, _
                           ByVal bOnlySiteGroups As Boolean) As ArrayList
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim alCodes As New ArrayList

        Try
            If bOnlySiteGroups Then
                dbRdr = New OleDbCommand(DbhUser.BuildSiteAccessibilityQuery _
                               ("POSITIONACCESSIBILITY", "POSCODE", posCode, User), DataConnection.DbConnection, _
                                DataConnection.DbTransaction).ExecuteReader(CommandBehavior.SingleResult)
            Else
                With cmdGetPositionAccessibility
                    .Connection = DataConnection.DbConnection
                    .Transaction = DataConnection.DbTransaction
                    .Parameters("POSCODE").Value = posCode
                End With
                dbRdr = cmdGetPositionAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            End If

            Do While dbRdr.Read
                alCodes.Add(CInt(dbRdr("CODE")))
            Loop
            Return alCodes
        Catch ex As OleDbException
            Console.WriteLine(ex)
            Return Nothing
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns the allowed group names joined with ", ", for example "A, B, C", or "" when there
    ''' are none or on error. Supervisors always get the full list, even with bOnlySiteGroups.
    ''' </summary>
    Public Function GetPositionAccessibility(ByVal posCode As Integer, ByVal User As RenleRo.User, _
                                ByVal bOnlySiteGroups As Boolean) As String
        Dim dbRdr As System.Data.IDataReader = Nothing
        Dim dbCmd As System.Data.IDbCommand = Nothing
        Dim sRes As String = ""
        Dim sSep As String = ""

        Try
            If bOnlySiteGroups AndAlso User.Supervisor = False Then
                dbCmd = New OleDbCommand(DbhUser.BuildSiteAccessibilityQuery _
                               ("POSITIONACCESSIBILITY", "POSCODE", posCode, User), DataConnection.DbConnection, _
                                DataConnection.DbTransaction)
                dbRdr = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
            Else
                With cmdGetPositionAccessibility
                    .Connection = DataConnection.DbConnection
                    .Transaction = DataConnection.DbTransaction
                    .Parameters("POSCODE").Value = posCode
                End With
                dbRdr = cmdGetPositionAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            End If

            Do While dbRdr.Read
                sRes &= sSep & dbRdr("NAME").ToString
                sSep = ", "
            Loop
            Return sRes
        Catch ex As OleDbException
            Console.WriteLine(ex)
            Return ""
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Replaces the position's access groups with the codes in al. When site groups are enabled,
    ''' hidden groups already in use are read first and put back if al doesn't contain them. For
    ''' example, al {4, 9} with hidden groups {9, 12} ends with rows 4, 9 and 12. An empty al leaves
    ''' only the restored hidden groups.
    ''' </summary>
    Public Sub SavePositionAccessibility(ByVal al As ArrayList, ByVal bSiteGroupEnabled As Boolean, _
                             ByVal posCode As Integer, ByVal user As RenleRo.User)

        ' Make a backup of the Site Accessibility groups and then reuse them.
        Dim hiddenUserGroupsInUse() As RenleRo.UserGroup

        Try
            hiddenUserGroupsInUse = Nothing
            If bSiteGroupEnabled = True Then
                ' The hidden groups must be read before the clear below, or there would be nothing
                ' left to restore.
                hiddenUserGroupsInUse = DbhUser.GetHiddenUsersGroupsInUse("POSITIONACCESSIBILITY", "POSCODE", posCode, user, DataConnection)
            End If

            ' Change the accessibility
            ' Update Accessibility.
            ' First: clear accessibility
            With cmdClearAccessibility
                .Connection = DataConnection.DbConnection
                .Transaction = DataConnection.DbTransaction
                .Parameters("POSCODE").Value = posCode
            End With
            cmdClearAccessibility.ExecuteNonQuery()
            ' Second: establish accessibility
            If al.Count > 0 Then
                ' Each element of al must convert to Integer, or the loop throws partway and
                ' leaves some rows inserted.
                For Each pgrpCode As Integer In al
                    With cmdInsertAccessibility
                        .Connection = DataConnection.DbConnection
                        .Transaction = DataConnection.DbTransaction
                        .Parameters("POSCODE").Value = posCode
                        .Parameters("PGRPCODE").Value = pgrpCode
                        .ExecuteNonQuery()
                    End With
                Next pgrpCode
            End If

            If bSiteGroupEnabled AndAlso Not hiddenUserGroupsInUse Is Nothing Then
                ' Restore the hidden Groups in use for this user.
                For Each userGroup As RenleRo.UserGroup In hiddenUserGroupsInUse
                    Dim bIsNew As Boolean = True

                    If al.Count > 0 Then
                        For Each pgrpCode As Integer In al
                            ' A hidden group already chosen in al is skipped, so no duplicate
                            ' POSITIONACCESSIBILITY row is inserted.
                            If pgrpCode = CType(userGroup, RenleRo.ListObj).DbCode Then
                                bIsNew = False
                            End If
                        Next
                    End If

                    If bIsNew = True Then
                        With cmdInsertAccessibility
                            .Connection = DataConnection.DbConnection
                            .Transaction = DataConnection.DbTransaction
                            .Parameters("POSCODE").Value = posCode
                            .Parameters("PGRPCODE").Value = CType(userGroup, RenleRo.ListObj).DbCode
                            .ExecuteNonQuery()
                        End With
                    End If
                Next
            End If
        Catch ex As OleDbException
            ' A failure is written to the console and passed on to the caller. Any earlier deletes and
            ' inserts stay in the current transaction.
            Console.WriteLine(ex)
            Throw
        End Try
    End Sub
#End Region

#Region "Position Status"
    ''' <summary>
    ''' Returns POSID, or "" when the code has no row; on a database error it logs and returns
    ''' Nothing, the default for String.
    ''' </summary>
    Public Function GetPosID(ByVal posCode As Integer) As String
        Dim strPosID As Object
        Try
            With cmdGetPosID
                .Connection = DataConnection.DbConnection
                .Transaction = DataConnection.DbTransaction
                .Parameters("POSCODE").Value = posCode
            End With
            strPosID = cmdGetPosID.ExecuteScalar
            If Not strPosID Is Nothing _
                AndAlso Not strPosID Is DBNull.Value Then
                Return CType(strPosID, String)
            Else
                Return ""
            End If
        Catch ex As OleDbException
            Console.WriteLine(ex)
        End Try

    End Function
    ''' <summary>
    ''' Reads one position with the stored query and builds it with CreatePosByReader, so that query
    ''' must supply the columns CreatePosByReader reads. Returns Nothing when absent or on error.
    ''' </summary>
    Public Function GetPositionObject(ByVal posCode As Integer) As RenleRo.Pos
        Dim dbRdr As IDataReader = Nothing

        Try
            With cmdGetPosition
                .Connection = DataConnection.DbConnection
                .Transaction = DataConnection.DbTransaction
                .Parameters("POSCODE").Value = posCode
            End With

            ' The result of this execution is discarded; the row comes from the reader opened on
            ' the next line.
            cmdGetPosition.ExecuteNonQuery()
            dbRdr = cmdGetPosition.ExecuteReader(CommandBehavior.SingleResult)
            If dbRdr.Read Then
                Return CreatePosByReader(dbRdr)
            Else
                Return Nothing
            End If

        Catch ex As OleDbException
            Console.WriteLine(ex)
            Return Nothing
        Finally
            If dbRdr IsNot Nothing Then dbRdr.Close()
        End Try

    End Function

    ''' <summary>
    ''' Resolves a POSID to its code and returns a Pos carrying the given ID; Nothing when not
    ''' found, non-numeric or on error.
    ''' </summary>
    Public Function GetPositionObjectByID(ByVal posID As String) As RenleRo.Pos
        Dim objID As Object

        Try
            'Following lines added for SQL Server/Oracle to resolve the problem
            'of the definition of the datatip on Position window.
            AldeNex.Helpers.ClearParameters(cmdGetPositionById.Parameters)
            cmdGetPositionById.Connection = Nothing
            cmdGetPositionById.Transaction = Nothing
            With cmdGetPositionById
                .Connection = DataConnection.DbConnection
                .Transaction = DataConnection.DbTransaction
                .Parameters("POSID").Value = posID
            End With

            objID = cmdGetPositionById.ExecuteScalar
            If Not objID Is Nothing _
                AndAlso Not objID Is DBNull.Value _
                AndAlso IsNumeric(objID) Then
                Return New RenleRo.Pos(posID, CInt(objID))
            Else
                Return Nothing
            End If
        Catch ex As OleDbException
            Console.WriteLine(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Locks the position for the user, then sets the status of its functions and installed
    ''' devices. With nChannelID 0, all functions become USERLOCKED when bUpdateSubItems is set, or
    ''' SYSTEMLOCKED otherwise. With a channel, functions on that channel become USERLOCKED and the
    ''' rest go through ChangeFunctionStatus2 with SYSTEMLOCKED and FREE. Errors are logged and
    ''' rethrown.
    ''' </summary>
    Public Sub CheckOutPosition(ByVal bUpdateSubItems As Boolean, ByVal posObj As RenleRo.Pos, _
                ByVal nChannelID As Integer, ByVal user As RenleRo.User, _
                ByVal sCheckOutBy As String)
        Try
            Dim timestamp As DateTime = DateTime.Now

            With Me.cmdUpdatePositionStatus
                .Connection = DataConnection.DbConnection
                .Transaction = DataConnection.DbTransaction
                .Parameters("POSCODE").Value = posObj.PosCode
                .Parameters("STATUS").Value = RenleRo.CheckOutStatus.USERLOCKED
                .Parameters("STATUSUSER").Value = user.UserID
                ' Local and UTC forms of the same instant are stored together.
                .Parameters("STATUSTIME").Value = timestamp
                .Parameters("STATUSUTCTIME").Value = timestamp.ToUniversalTime
                .Parameters("STATUSLOCATION").Value = sCheckOutBy
                ' STATUS_BEFORE fills the "STATUS <> ?" test, so a position already USERLOCKED
                ' isn't updated and no audit record is written.
                .Parameters("STATUS_BEFORE").Value = RenleRo.CheckOutStatus.USERLOCKED
                If cmdUpdatePositionStatus.ExecuteNonQuery > 0 Then
                    auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("Check_Out_Position", "Check Out Position"), CType(posObj, RenleRo.Base).ToString, "" _
                                                         , uiText.GetUniversalText("MODIFIED", "Modified"))
                End If
            End With
            ' Sub items are read with device status so that installed devices carry the installed
            ' images tested below.
            Dim ChildrenList() As RenleRo.Base = GetSubItemsForPos(True, posObj, Nothing, DataConnection.DbConnection, DataConnection.DbTransaction)
            If ChildrenList.Length > 0 Then
                For i As Integer = 0 To ChildrenList.Length - 1
                    If TypeOf ChildrenList(i) Is RenleRo.FuncBase Then
                        If nChannelID = 0 Then
                            If bUpdateSubItems Then
                                dbhFunction.ChangeFunctionStatus(DirectCast(ChildrenList(i), RenleRo.FuncBase), RenleRo.CheckOutStatus.USERLOCKED)
                            Else
                                dbhFunction.ChangeFunctionStatus(DirectCast(ChildrenList(i), RenleRo.FuncBase), RenleRo.CheckOutStatus.SYSTEMLOCKED)
                            End If
                        Else
                            If nChannelID = dbhFunction.GetFunctionChannel(CType(ChildrenList(i), RenleRo.PosFunc).FuncCode) Then
                                dbhFunction.ChangeFunctionStatus(DirectCast(ChildrenList(i), RenleRo.FuncBase), RenleRo.CheckOutStatus.USERLOCKED)
                            Else
                                dbhFunction.ChangeFunctionStatus2(DirectCast(ChildrenList(i), RenleRo.FuncBase), RenleRo.CheckOutStatus.SYSTEMLOCKED, RenleRo.CheckOutStatus.FREE)
                            End If
                        End If
                    ElseIf TypeOf ChildrenList(i) Is RenleRo.Dev AndAlso (DirectCast(ChildrenList(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.DEV_POS _
                        Or DirectCast(ChildrenList(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.INACTIVE_DEV_POS _
                        Or DirectCast(ChildrenList(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.DEV_POS_CHECKOUT) Then
                        ' Installed devices (DEV_POS, INACTIVE_DEV_POS or DEV_POS_CHECKOUT) are
                        ' checked out only when sub items are to be updated; spare devices are
                        ' left alone.
                        If bUpdateSubItems Then
                            dbhDevice.CheckOutDevice(False, DirectCast(ChildrenList(i), RenleRo.Dev), 0, user, sCheckOutBy)
                        End If
                    End If
                Next
            End If
        Catch ex As OleDbException
            Console.WriteLine(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Releases functions and, when none remain user-locked, the position itself. With nChannelID
    ''' 0, every function is freed. With a channel, functions on that channel drop to SYSTEMLOCKED,
    ''' and the position is released only if no function is still USERLOCKED, for example when a
    ''' function on another channel still holds it. Database errors are logged and not rethrown.
    ''' </summary>
    Public Sub CheckInPosition(ByVal bUpdateSubItems As Boolean, ByVal posObj As RenleRo.Pos, _
                                ByVal nChannelID As Integer)
        Try
            Dim SubItems() As RenleRo.Base = GetSubItemsForPos(True, posObj, Nothing, _
                                            DataConnection.DbConnection, DataConnection.DbTransaction)
            If SubItems.Length > 0 Then
                ' Make checkIn all NotCheckedOut functions   
                For nCntr As Integer = 0 To SubItems.Length - 1
                    If TypeOf SubItems(nCntr) Is RenleRo.FuncBase Then
                        If nChannelID = 0 Then
                            dbhFunction.ChangeFunctionStatus(DirectCast(SubItems(nCntr), RenleRo.FuncBase), RenleRo.CheckOutStatus.FREE)
                        ElseIf nChannelID = dbhFunction.GetFunctionChannel(CType(SubItems(nCntr), RenleRo.PosFunc).FuncCode) Then
                            dbhFunction.ChangeFunctionStatus(DirectCast(SubItems(nCntr), RenleRo.FuncBase), RenleRo.CheckOutStatus.SYSTEMLOCKED)
                        End If
                    End If
                Next nCntr
            End If

            ' Starts True, so with nChannelID 0 the position is always released.
            Dim bCheckInPostion As Boolean = True
            'nChannelID = 0 means connection model is set to Off - check out functions
            If Not nChannelID = 0 Then
                For i As Integer = 0 To SubItems.Length - 1
                    If TypeOf SubItems(i) Is RenleRo.FuncBase AndAlso dbhFunction.GetFunctionStatus(DirectCast(SubItems(i), RenleRo.FuncBase).FuncCode) = RenleRo.CheckOutStatus.USERLOCKED Then
                        bCheckInPostion = False       'Checkin position only when all of its functions are checkin
                        Exit For
                    End If
                Next
            End If

            If bCheckInPostion Then
                ' On the channel path, every function is freed only once the position itself is
                ' being released.
                If nChannelID <> 0 Then
                    For i As Integer = 0 To SubItems.Length - 1
                        If TypeOf SubItems(i) Is RenleRo.FuncBase Then
                            dbhFunction.ChangeFunctionStatus(DirectCast(SubItems(i), RenleRo.FuncBase), RenleRo.CheckOutStatus.FREE)
                        End If
                    Next
                End If
                ' Update Position status 
                With cmdUpdatePositionStatus
                    .Connection = DataConnection.DbConnection
                    .Transaction = DataConnection.DbTransaction
                    .Parameters("POSCODE").Value = posObj.PosCode
                    .Parameters("STATUS").Value = RenleRo.CheckOutStatus.FREE
                    .Parameters("STATUSUSER").Value = DBNull.Value
                    .Parameters("STATUSTIME").Value = DBNull.Value
                    .Parameters("STATUSUTCTIME").Value = DBNull.Value
                    .Parameters("STATUSLOCATION").Value = DBNull.Value
                    ' "STATUS <> FREE" skips a position that is already free, so no audit record
                    ' is written for it.
                    .Parameters("STATUS_BEFORE").Value = RenleRo.CheckOutStatus.FREE
                    If .ExecuteNonQuery > 0 Then
                        auditTrailLog.AddNewRecordToLog(uiText.GetUniversalText("Check_In_Position", "Check In Position"), CType(posObj, RenleRo.Base).ToString _
                                             , "", uiText.GetUniversalText("MODIFIED", "Modified"))
                    End If
                End With
                ' Only devices shown as checked out and installed are checked in, and only when
                ' sub items are to be updated.
                If bUpdateSubItems Then
                    For i As Integer = 0 To SubItems.Length - 1
                        If TypeOf SubItems(i) Is RenleRo.Dev AndAlso (DirectCast(SubItems(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.DEV_POS_CHECKOUT _
                            Or DirectCast(SubItems(i), RenleRo.Dev).ImageIndex = RenleRo.ImageIndexes.INACTIVE_DEV_POS_CHECKOUT) Then
                            dbhDevice.CheckInDevice(False, DirectCast(SubItems(i), RenleRo.Dev), 0)
                        End If
                    Next
                End If
            End If
        Catch ex As OleDbException
            Console.WriteLine(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Pending work orders store the position ID text rather than its code, so they are moved by
    ''' matching the old ID and writing the new one.
    ''' </summary>
    Public Sub RenamePositionPendingWorkOrder(ByVal fromPosID As String, ByVal toPosID As String)
        With cmdRenamePositionWorkorder
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction
            .Parameters("TOPOSITIONID").Value = toPosID
            .Parameters("FROMPOSITIONID").Value = fromPosID
        End With

        cmdRenamePositionWorkorder.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Runs the stored procedure-count query for the position and returns True for a non-zero
    ''' result and False when no value comes back; a Nothing item throws at once.
    ''' </summary>
    Public Function PositionHasProcedures(ByVal posItem As Vallero.RenleRo.Pos) As Boolean
        If posItem Is Nothing Then Throw New NullReferenceException("posItem cannot be null.")

        With cmdDoesPositionHasProcedures
            .Connection = DataConnection.DbConnection
            .Transaction = DataConnection.DbTransaction

            .Parameters("POSCODE").Value = posItem.PosCode

            Dim result As Object = .ExecuteScalar

            Return (Not result Is Nothing) _
             AndAlso (CType(result, Integer) <> 0)
        End With
    End Function

End Class
