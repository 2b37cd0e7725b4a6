Imports System.Data.OleDb
Imports ValleRo.RenleRo

''' <summary>
''' The work order tree: the work order numbers that calibration procedures carry, and the
''' positions and devices whose functions have procedures of one work order. Positions and
''' devices are built by DbhPosition and DbhDevice from the columns their readers take.
''' </summary>
Public Class DbhWorkOrder
    Inherits DbhBase

    Private dbhPosition As DbhPosition
    Private dbhDevice As DbhDevice

    Public Sub New(ByVal dbhPosition As DbhPosition, ByVal dbhDevice As DbhDevice, ByVal dataConnection As ValleRo.IDataConnection)
        MyBase.New()
        Me.dbhPosition = dbhPosition
        Me.dbhDevice = dbhDevice
        Me.DataConnection = dataConnection
    End Sub

    ''' <summary>The earliest due date of the active procedures of the work order on the owner's functions.</summary>
    Private Const EarliestDueDate As String = "(SELECT MIN(CALPROCEDURE.DUEDATE) FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE " &
        "WHERE FUNC.{0} = {1}.{0} AND CALPROCEDURE.ISACTIVE = 1 AND CALPROCEDURE.WORKORDERNUMBER = ?) AS EARLIESTDUEDATE"

    ''' <summary>
    ''' The SELECT of the positions with procedures of a work order; the placeholders take the work
    ''' order number twice and, for a user who is no supervisor, the user's code.
    ''' </summary>
    Friend Shared Function GetPositionsSql(ByVal user As User) As String
        Dim sql As String = "SELECT POSITION.POSCODE, POSITION.POSID, POSITION.STATUS, POSITION.ISACTIVE, POSITION.NAME, " &
            "(SELECT COUNT(*) FROM JOINT WHERE JOINT.POSCODE = POSITION.POSCODE AND JOINT.JOINTSTATUS = 1) AS NDEV, " &
            String.Format(EarliestDueDate, "POSCODE", "POSITION") & " FROM POSITION WHERE POSITION.POSCODE IN " &
            "(SELECT FUNC.POSCODE FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE CALPROCEDURE.WORKORDERNUMBER = ?)"
        If user IsNot Nothing AndAlso Not user.Supervisor Then
            sql &= " AND (POSITION.POSCODE NOT IN (SELECT POSCODE FROM POSITIONACCESSIBILITY) OR POSITION.POSCODE IN (SELECT POSCODE FROM POSITIONACCESSIBILITY " &
                   "WHERE PGRPCODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ?)))"
        End If
        Return sql & " ORDER BY POSITION.POSID"
    End Function

    ''' <summary>The SELECT of the devices with procedures of a work order, placeholders as for positions.</summary>
    Friend Shared Function GetDevicesSql(ByVal user As User) As String
        Dim sql As String = "SELECT DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.STATUS, DEVICE.ISACTIVE, DEVICE.SERNO, " &
            "(SELECT COUNT(*) FROM JOINT WHERE JOINT.DEVCODE = DEVICE.DEVCODE AND JOINT.JOINTSTATUS = 1) AS NPOS, " &
            "(SELECT COUNT(*) FROM JOINT WHERE JOINT.DEVCODE = DEVICE.DEVCODE AND JOINT.JOINTSTATUS = 2) AS NSPARE, " &
            String.Format(EarliestDueDate, "DEVCODE", "DEVICE") & " FROM DEVICE WHERE DEVICE.DEVCODE IN " &
            "(SELECT FUNC.DEVCODE FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE CALPROCEDURE.WORKORDERNUMBER = ?)"
        If user IsNot Nothing AndAlso Not user.Supervisor Then
            sql &= " AND (DEVICE.DEVCODE NOT IN (SELECT DEVCODE FROM DEVICEACCESSIBILITY) OR DEVICE.DEVCODE IN (SELECT DEVCODE FROM DEVICEACCESSIBILITY " &
                   "WHERE PGRPCODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ?)))"
        End If
        Return sql & " ORDER BY DEVICE.DEVID"
    End Function

    ''' <summary>One node for each work order number in the procedures, in number order.</summary>
    Public Function GetWorkOrders(ByVal user As User, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Base()
        Dim result As New List(Of Base)
        Using cmd As OleDbCommand = DbhFunction.NewCommand("SELECT DISTINCT WORKORDERNUMBER FROM CALPROCEDURE WHERE WORKORDERNUMBER IS NOT NULL " &
                                                           "ORDER BY WORKORDERNUMBER", connection, transaction)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    Dim number As String = dbReader(0).ToString
                    If number.Length > 0 Then result.Add(New WorkOrder(number, result.Count + 1))
                End While
            End Using
        End Using
        Return result.ToArray()
    End Function

    ''' <summary>
    ''' The positions, then the devices, that have procedures of the work order, each carrying the
    ''' work order number so that their own children are read for it.
    ''' </summary>
    Public Function GetItemsByWorkOrder(ByVal user As User, ByVal workOrder As WorkOrder, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Base()
        Dim number As String = workOrder.ToString
        Dim result As New List(Of Base)
        Using cmd As OleDbCommand = DbhFunction.NewCommand(GetPositionsSql(user), connection, transaction, AccessValues(number, user))
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    Dim pos As Pos = dbhPosition.CreatePosByReader(dbReader)
                    pos.WorkOrderNumber = number
                    result.Add(pos)
                End While
            End Using
        End Using
        Using cmd As OleDbCommand = DbhFunction.NewCommand(GetDevicesSql(user), connection, transaction, AccessValues(number, user))
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    Dim dev As Dev = dbhDevice.CreateDevByReader(dbReader)
                    dev.WorkOrderNumber = number
                    result.Add(dev)
                End While
            End Using
        End Using
        Return result.ToArray()
    End Function

    Private Shared Function AccessValues(ByVal number As String, ByVal user As User) As Object()
        If user IsNot Nothing AndAlso Not user.Supervisor Then Return New Object() {number, number, user.DbCode}
        Return New Object() {number, number}
    End Function

End Class
