' Loads and stores the calibration points and check lists of a calibration procedure, and looks up
' function codes for devices and positions. Each public method binds a connection and transaction
' to one of the class's reusable OleDb command fields, fills that command's named parameters and
' executes it. The private readers then map each row to a CalnPoint, CheckListGroup or
' CheckListItem. Because those command fields are shared by every call on an instance, one
' instance should not run two of these methods at once. The scale loaders close each reader before
' running the same command again. Check lists are saved one group at a time, each followed by its
' items. They are deleted items first, then groups. The transaction kept by SetTransaction is read
' only by the two GetCalnPointsList overloads.
Option Explicit On 

Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports AldeNex.Helpers
Imports AldeNex.ReadDb
Imports ValtaRa
Imports ValtaRa.Constants

Partial Public Class DbIOCalProcedure
	Inherits Component

#Region " Public methods"
	
    ''' <summary>
    ''' Stores the transaction for the GetCalnPointsList overloads, which attach it only when it is
    ''' not Nothing. After this is called with Nothing, those overloads leave cmdSelectCalPoints
    ''' with whatever Transaction an earlier call set. A transaction that is not an OleDbTransaction
    ''' makes the cast throw InvalidCastException.
    ''' </summary>
    Public Sub SetTransaction(ByVal transaction As IDbTransaction)
        If Not transaction Is Nothing Then
            _ftTransaction = CType(transaction, OleDbTransaction)
        Else
            _ftTransaction = Nothing
        End If
    End Sub

	''' <summary>
	''' Returns the open reader to the caller, who must close it before cmdGetDevFuncCode runs again
	''' or another reader is opened on that connection.
	''' </summary>
	Public Function GetDevFuncCode(ByVal devID As String, ByVal channelNR As Integer, _
			ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As IDataReader
		ClearParameters(cmdGetDevFuncCode.Parameters)

		cmdGetDevFuncCode.Connection = CType(connection, OleDbConnection)
		cmdGetDevFuncCode.Transaction = CType(transaction, OleDbTransaction)
		
		cmdGetDevFuncCode.Parameters("DEVID").Value = devID
		cmdGetDevFuncCode.Parameters("CHANNELNUMBER").Value = channelNR

        ' SingleResult asks the provider for the first result set only.
        Return cmdGetDevFuncCode.ExecuteReader(CommandBehavior.SingleResult)
    End Function
	
	''' <summary>
	''' Same pattern as GetDevFuncCode, but the lookup is keyed by position ID. The caller owns the
	''' returned reader and must close it.
	''' </summary>
	Public Function GetPosFuncCode(ByVal posID As String, ByVal channelNR As Integer, _
			ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As IDataReader
		ClearParameters(cmdGetFuncCode.Parameters)

		cmdGetFuncCode.Connection = CType(connection, OleDbConnection)
		cmdGetFuncCode.Transaction = CType(transaction, OleDbTransaction)
		
		cmdGetFuncCode.Parameters("POSID").Value = posID
		cmdGetFuncCode.Parameters("CHANNELNUMBER").Value = channelNR

		Return cmdGetFuncCode.ExecuteReader(CommandBehavior.SingleResult)
	End Function
	
	''' <summary>
	''' Returns True when the query yields no row at all and False as soon as one row exists; row
	''' contents are never read. No transaction is assigned here, so the command keeps the
	''' Transaction from its previous use.
	''' </summary>
	Public Function IsPosDevNotActive(ByVal funcCode As Integer, _
							ByVal connection As IDbConnection) As Boolean

        Dim IsInActive As Boolean
        Dim drActivePosDev As IDataReader

        ClearParameters(cmdActivePosDev.Parameters)

        cmdActivePosDev.Connection = CType(connection, OleDbConnection)

        ' The same function code fills both FUNCCODE and FUNCCODE1, so every place the command
        ' compares a function code gets the same value.
        CType(cmdActivePosDev.Parameters("FUNCCODE"), IDataParameter).Value = funcCode
        CType(cmdActivePosDev.Parameters("FUNCCODE1"), IDataParameter).Value = funcCode

        drActivePosDev = cmdActivePosDev.ExecuteReader()
        If drActivePosDev.Read() Then
            drActivePosDev.Close()
            IsInActive = False
        Else
            drActivePosDev.Close()
            IsInActive = True
        End If

        Return IsInActive

    End Function

    ''' <summary>
    ''' Loads only Linearity points of calnProc.DbCode and appends them to calnProc in reader order.
    ''' A procedure with no rows adds nothing.
    ''' </summary>
    Public Sub GetCalnPointsList(ByVal calnProc As CalnProcedureXmtr, ByVal connection As IDbConnection)
        Dim rdr As IDataReader = Nothing

        Try
            cmdSelectCalPoints.Connection = CType(connection, OleDbConnection)
            If _ftTransaction IsNot Nothing Then
                cmdSelectCalPoints.Transaction = _ftTransaction
            End If

            cmdSelectCalPoints.Parameters("CALPROCCODE").Value = calnProc.DbCode
            cmdSelectCalPoints.Parameters("REPEATTYPECODE").Value = RepeatTypes.Linearity

            rdr = cmdSelectCalPoints.ExecuteReader()
            Dim pointValue As CalnPoint
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddCalnPnt(pointValue)
            End While
        Finally
            ' Runs even when GetCalPoint or AddCalnPnt throws, so the reader never stays open on
            ' the connection.
            If rdr IsNot Nothing Then rdr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same as the transmitter GetCalnPointsList, but keyed by an event code through
    ''' cmdSelectCalPointsHistory. No transaction is assigned to that command here.
    ''' </summary>
    Public Sub GetCalnPointsHistoryList(ByVal calnProc As CalnProcedureXmtr, ByVal eventCode As Integer, _
                                        ByVal connection As IDbConnection)
        Dim rdr As IDataReader = Nothing

        Try
            cmdSelectCalPointsHistory.Connection = CType(connection, OleDbConnection)

            cmdSelectCalPointsHistory.Parameters("EVENTCODE").Value = eventCode
            cmdSelectCalPointsHistory.Parameters("REPEATTYPECODE").Value = RepeatTypes.Linearity

            rdr = cmdSelectCalPointsHistory.ExecuteReader()
            Dim pointValue As CalnPoint
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddCalnPnt(pointValue)
            End While
        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs cmdSelectCalPoints four times with only REPEATTYPECODE changed: Linearity,
    ''' Eccentricity, Repeatability, then MinimumWeight. Each result set goes to its own Add method
    ''' on calnProc. CALPROCCODE stays bound across all four runs.
    ''' </summary>
    Public Sub GetCalnPointsList(ByVal calnProc As CalnProcedureScale, ByVal connection As IDbConnection)
        Dim rdr As IDataReader = Nothing

        Try
            cmdSelectCalPoints.Connection = CType(connection, OleDbConnection)
            If _ftTransaction IsNot Nothing Then
                cmdSelectCalPoints.Transaction = _ftTransaction
            End If

            cmdSelectCalPoints.Parameters("CALPROCCODE").Value = calnProc.DbCode
            cmdSelectCalPoints.Parameters("REPEATTYPECODE").Value = RepeatTypes.Linearity

            rdr = cmdSelectCalPoints.ExecuteReader()
            Dim pointValue As CalnPoint
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddLinearityCalnPnt(pointValue)
            End While
            ' Closing here is needed before the next ExecuteReader, because an OleDb connection
            ' cannot run a command while another reader on it is open.
            If rdr IsNot Nothing Then rdr.Close()

            cmdSelectCalPoints.Parameters("REPEATTYPECODE").Value = RepeatTypes.Eccentricity
            rdr = cmdSelectCalPoints.ExecuteReader()
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddEccentricityCalnPnt(pointValue)
            End While
            If rdr IsNot Nothing Then rdr.Close()

            cmdSelectCalPoints.Parameters("REPEATTYPECODE").Value = RepeatTypes.Repeatability
            rdr = cmdSelectCalPoints.ExecuteReader()
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddRepeatabilityCalnPnt(pointValue)
            End While
            If rdr IsNot Nothing Then rdr.Close()

            cmdSelectCalPoints.Parameters("REPEATTYPECODE").Value = RepeatTypes.MinimumWeight
            rdr = cmdSelectCalPoints.ExecuteReader()
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddMinimumWeightCalnPnt(pointValue)
            End While
        Finally
            ' Closes the MinimumWeight reader, or whichever reader was open when an exception left
            ' the sequence early.
            If rdr IsNot Nothing Then rdr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' History counterpart of the scale loader. It uses the same four repeat types in the same
    ''' order, keyed by eventCode, and has no transaction handling.
    ''' </summary>
    Public Sub GetCalnPointsHistoryList(ByVal calnProc As CalnProcedureScale, ByVal eventCode As Integer, _
                                        ByVal connection As IDbConnection)
        Dim rdr As IDataReader = Nothing

        Try
            cmdSelectCalPointsHistory.Connection = CType(connection, OleDbConnection)

            cmdSelectCalPointsHistory.Parameters("EVENTCODE").Value = eventCode
            cmdSelectCalPointsHistory.Parameters("REPEATTYPECODE").Value = RepeatTypes.Linearity

            rdr = cmdSelectCalPointsHistory.ExecuteReader()
            Dim pointValue As CalnPoint
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddLinearityCalnPnt(pointValue)
            End While
            If rdr IsNot Nothing Then rdr.Close()

            cmdSelectCalPointsHistory.Parameters("REPEATTYPECODE").Value = RepeatTypes.Eccentricity
            rdr = cmdSelectCalPointsHistory.ExecuteReader()
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddEccentricityCalnPnt(pointValue)
            End While
            If rdr IsNot Nothing Then rdr.Close()

            cmdSelectCalPointsHistory.Parameters("REPEATTYPECODE").Value = RepeatTypes.Repeatability
            rdr = cmdSelectCalPointsHistory.ExecuteReader()
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddRepeatabilityCalnPnt(pointValue)
            End While
            If rdr IsNot Nothing Then rdr.Close()

            cmdSelectCalPointsHistory.Parameters("REPEATTYPECODE").Value = RepeatTypes.MinimumWeight
            rdr = cmdSelectCalPointsHistory.ExecuteReader()
            While rdr.Read()
                pointValue = GetCalPoint(rdr)
                calnProc.AddMinimumWeightCalnPnt(pointValue)
            End While
        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' pointsFixed only chooses between Fixed and Variable for the new list. The points themselves
    ''' come from rows of one repeat type. No rows gives an empty list, not Nothing.
    ''' </summary>
    Public Function GetCalPointsListByProcCode(ByVal calProcCode As Integer, ByVal pointsFixed As Boolean, _
            ByVal repeatType As RepeatTypes, _
            ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As CalnPointsList
        Dim pointsstandard As CalPointsStd
        If (pointsFixed) Then
            pointsstandard = CalPointsStd.Fixed
        Else
            pointsstandard = CalPointsStd.Variable
        End If
        Dim calPointList As New CalnPointsList(Nothing, pointsstandard)
        Dim rdr As IDataReader = Nothing

        Try
            cmdSelectCalPoints.Connection = CType(connection, OleDbConnection)
            ' Unlike the overloads above, this always overwrites the command's Transaction,
            ' including with Nothing. That replaces anything SetTransaction-based calls left on
            ' it.
            cmdSelectCalPoints.Transaction = CType(transaction, OleDbTransaction)

            cmdSelectCalPoints.Parameters("CALPROCCODE").Value = calProcCode
            cmdSelectCalPoints.Parameters("REPEATTYPECODE").Value = repeatType

            rdr = cmdSelectCalPoints.ExecuteReader()

            While rdr.Read()
                calPointList.Add(GetCalPoint(rdr))
            End While
        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try
        Return calPointList
    End Function
#End Region

#Region " Private methods"
    ''' <summary>
    ''' Every select used with this must return all ten columns read here. Value and resolution go
    ''' to the constructor, and the rest are copied afterwards.
    ''' </summary>
    Private Function GetCalPoint(ByVal rdr As IDataReader) As CalnPoint
        Dim calpntVal As CalnPoint = Nothing
        calpntVal = New CalnPoint(GetDouble(rdr, "POINTVALUE"), _
                                  GetInt32(rdr, "POINTRESOLUTION"))
        With calpntVal
            .InErrCalcn = GetBool(rdr, "ECALCULATE")
            .MaxDeviation = GetDouble(rdr, "MAXDEV")
            .ReqStability = GetDouble(rdr, "STABILITY")
            .Remark = AldeNex.ReadDb.GetString(rdr, "REMARK")
            .UsrDefValue1 = AldeNex.ReadDb.GetString(rdr, "USERVALUE1")
            .UsrDefValue2 = AldeNex.ReadDb.GetString(rdr, "USERVALUE2")
            .UsrDefValue3 = AldeNex.ReadDb.GetString(rdr, "USERVALUE3")
            ' The integer is converted to RepeatTypes without a range check, so an unknown code
            ' stays as a plain number in the enum field.
            .RepeatType = CType(GetInt32(rdr, "REPEATTYPECODE"), RepeatTypes)
        End With
        Return calpntVal
    End Function

#End Region
    
    ''' <summary>
    ''' Inserts one row per point whose value is not illegal. Existing rows are not removed here,
    ''' and an empty list executes nothing. Illegal points are skipped without shifting positions,
    ''' so the DB list is always matched by the point's own position.
    ''' </summary>
    Public Sub SaveCalPointsListByProcCode(ByVal calProcCode As Integer, ByVal calPointList As CalnPointsList, _
            ByVal repeatType As RepeatTypes, _
            ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, _
            Optional ByVal DBcalPointList As CalnPointsList = Nothing)

        ClearParameters(cmdSaveCalPoints.Parameters)

        cmdSaveCalPoints.Connection = CType(connection, OleDbConnection)
        cmdSaveCalPoints.Transaction = CType(transaction, OleDbTransaction)

        Dim calPntsCnt As Integer = calPointList.Count
        Dim calPntIndx As Integer = 0

        ' The loop counter is 1-based, so each item is read at calPntIndx - 1 and compared with
        ' the DB list's Count on the same 1-based scale.
        For calPntIndx = 1 To calPntsCnt
            Dim calPnt As CalnPoint = calPointList.Item(calPntIndx - 1)
            If calPnt.Value.IsIllegalValue = False Then
                cmdSaveCalPoints.Parameters("CALPROCCODE").Value = calProcCode
                cmdSaveCalPoints.Parameters("POINTVALUE").Value = calPnt.Value.RawReading
                ' Resolution comes from the matching DB-list point when that list reaches this
                ' position. Example: 3 points with a 2-entry DB list take DB resolutions for
                ' points 1 and 2, and point 3 keeps its own. The right side of Or is guarded by
                ' AndAlso, so a Nothing DB list cannot throw.
                If ((DBcalPointList Is Nothing) Or _
                    (Not DBcalPointList Is Nothing AndAlso DBcalPointList.Count < calPntIndx)) Then
                    cmdSaveCalPoints.Parameters("POINTRESOLUTION").Value = calPnt.Value.Resolution
                Else
                    cmdSaveCalPoints.Parameters("POINTRESOLUTION").Value = DBcalPointList.Item(calPntIndx - 1).Value.Resolution
                End If

                cmdSaveCalPoints.Parameters("ECALCULATE").Value = calPnt.InErrCalcn
                cmdSaveCalPoints.Parameters("MAXDEV").Value = calPnt.MaxDeviation
                cmdSaveCalPoints.Parameters("STABILITY").Value = calPnt.ReqStability
                ' An empty or Nothing remark is written as DBNull instead of an empty string. The
                ' three user values are passed through unchanged.
                If (Not calPnt.Remark Is Nothing) AndAlso (calPnt.Remark.Length > 0) Then
                    cmdSaveCalPoints.Parameters("REMARK").Value = calPnt.Remark
                Else
                    cmdSaveCalPoints.Parameters("REMARK").Value = DBNull.Value
                End If
                cmdSaveCalPoints.Parameters("USERVALUE1").Value = calPnt.UsrDefValue1
                cmdSaveCalPoints.Parameters("USERVALUE2").Value = calPnt.UsrDefValue2
                cmdSaveCalPoints.Parameters("USERVALUE3").Value = calPnt.UsrDefValue3
                cmdSaveCalPoints.Parameters("REPEATTYPECODE").Value = repeatType
                
                cmdSaveCalPoints.ExecuteNonQuery()
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' Binds only CALPROCCODE before running the delete.
    ''' </summary>
    Public Sub DeleteCalPointsByProcCode(ByVal calProcCode As Integer, _
            ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

        ClearParameters(cmdDeleteCalPoints.Parameters)

        cmdDeleteCalPoints.Connection = CType(connection, OleDbConnection)
        cmdDeleteCalPoints.Transaction = CType(transaction, OleDbTransaction)

        cmdDeleteCalPoints.Parameters("CALPROCCODE").Value = calProcCode
        cmdDeleteCalPoints.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Returns the groups in reader order, each already filled with its items. No rows gives an
    ''' empty list.
    ''' </summary>
    Public Function GetCheckListGroupByProcCode(ByVal calProcCode As Integer, _
                                                ByVal connection As IDbConnection, _
                                                ByVal transaction As IDbTransaction) As System.Collections.Generic.List(Of CheckListGroup)
        Dim _CheckListGroups As New System.Collections.Generic.List(Of CheckListGroup)

        Dim rdrGroups As IDataReader = Nothing
        Try
            cmdGetCheckListGroups.Connection = CType(connection, OleDbConnection)
            cmdGetCheckListGroups.Transaction = CType(transaction, OleDbTransaction)

            cmdGetCheckListGroups.Parameters("PROCCODE").Value = calProcCode
            rdrGroups = cmdGetCheckListGroups.ExecuteReader()
            While rdrGroups.Read()
                ' The items query runs on the same connection while rdrGroups is still open on its
                ' current row.
                _CheckListGroups.Add(GetCheckListGroupWithItems(rdrGroups, connection, transaction))
            End While

        Finally
            If rdrGroups IsNot Nothing Then
                rdrGroups.Close()
            End If
        End Try

        Return _CheckListGroups
    End Function

    ''' <summary>
    ''' For each group, inserts the group row, reads back its code, then inserts its items under
    ''' that code. This order is needed because items reference the group by CHECKLISTGROUPCODE.
    ''' Existing check-list rows are not removed here.
    ''' </summary>
    Public Sub SaveCheckListByProcCode(ByVal calProcCode As Integer, _
                                       ByVal checkList As System.Collections.Generic.List(Of CheckListGroup), _
                                       ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

        cmdSaveCheckListGroup.Connection = CType(connection, OleDbConnection)
        cmdSaveCheckListGroup.Transaction = CType(transaction, OleDbTransaction)


        For Each listGroup As CheckListGroup In checkList


            ClearParameters(cmdSaveCheckListGroup.Parameters)
            cmdSaveCheckListGroup.Parameters("PROCCODE").Value = calProcCode
            cmdSaveCheckListGroup.Parameters("GROUPORDERINDEX").Value = listGroup.Index
            ' In VB a String compared with = to Nothing is treated as empty, so both tests match
            ' Nothing and "". Either way the name is stored as DBNull.
            If listGroup.Name = Nothing Or listGroup.Name = "" Then
                cmdSaveCheckListGroup.Parameters("GROUPNAME").Value = DBNull.Value
            Else
                cmdSaveCheckListGroup.Parameters("GROUPNAME").Value = listGroup.Name
            End If
            cmdSaveCheckListGroup.ExecuteNonQuery()

            cmdSelectLastCheckListGroup.Connection = CType(connection, OleDbConnection)
            cmdSelectLastCheckListGroup.Transaction = CType(transaction, OleDbTransaction)

            ' The code read right after the insert, on the same transaction, ties these items to
            ' the group just written. CType turns a Nothing scalar into 0, while a DBNull result
            ' throws InvalidCastException.
            Dim checkListGroupCode As Integer = CType(cmdSelectLastCheckListGroup.ExecuteScalar(), Integer)

            cmdSaveCheckListItem.Connection = CType(connection, OleDbConnection)
            cmdSaveCheckListItem.Transaction = CType(transaction, OleDbTransaction)

            For Each item As CheckListItem In listGroup.CheckListItems

                ClearParameters(cmdSaveCheckListItem.Parameters)

                cmdSaveCheckListItem.Parameters("CHECKLISTGROUPCODE").Value = checkListGroupCode
                cmdSaveCheckListItem.Parameters("ITEMINDEX").Value = item.Index

                ' ID and description follow the group-name rule: Nothing or "" is written as
                ' DBNull.
                If item.ID = Nothing Or item.ID = "" Then
                    cmdSaveCheckListItem.Parameters("ID").Value = DBNull.Value
                Else
                    cmdSaveCheckListItem.Parameters("ID").Value = item.ID
                End If
                If item.Description = Nothing Or item.Description = "" Then
                    cmdSaveCheckListItem.Parameters("DESCRIPTION").Value = DBNull.Value
                Else
                    cmdSaveCheckListItem.Parameters("DESCRIPTION").Value = item.Description
                End If

                cmdSaveCheckListItem.ExecuteNonQuery()
            Next

        Next
    End Sub

    ''' <summary>
    ''' Items are deleted before their groups because items point to a group through
    ''' CHECKLISTGROUPCODE. An OleDbException is written to the console and then rethrown to the
    ''' caller.
    ''' </summary>
    Public Sub DeleteCheckListByProcCode(ByVal calProcCode As Integer, _
                                         ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

        ' One command variable serves every delete. Each item delete is disposed inside the loop,
        ' and the last command is disposed in Finally.
        Dim cmdCheckListItems As IDbCommand = Nothing
        Try
            Dim checkListgroupCodes As New ArrayList()
            checkListgroupCodes = GetCheckItemCodes(calProcCode, connection, transaction)
            ' One code comes back per item row. A group with three items is therefore deleted by
            ' code three times, and the second and third runs remove nothing.
            For Each CheckListGroupCode As String In checkListgroupCodes
                cmdCheckListItems = New OleDbCommand("DELETE FROM CHECKLISTITEM WHERE CHECKLISTGROUPCODE = ?", _
                                                    CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                DirectCast(cmdCheckListItems, OleDbCommand).Parameters.AddWithValue("CHECKLISTGROUPCODE", CInt(CheckListGroupCode))
                cmdCheckListItems.ExecuteNonQuery()
                cmdCheckListItems.Dispose()
            Next

            ' Removes all groups of the procedure in one statement, including groups that had no
            ' items and so produced no code above.
            cmdCheckListItems = New OleDbCommand("DELETE FROM CHECKLISTGROUP WHERE PROCCODE = ?", _
                                                CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
            DirectCast(cmdCheckListItems, OleDbCommand).Parameters.AddWithValue("PROCCODE", calProcCode)
            cmdCheckListItems.ExecuteNonQuery()
        Catch myOleDbException As OleDb.OleDbException
            ' The message goes to the console first. Throw then rethrows the original exception
            ' after Finally has disposed the command.
            Console.WriteLine(myOleDbException.Message)
            Throw
        Finally
            If cmdCheckListItems IsNot Nothing Then
                cmdCheckListItems.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The inner join yields one row per check-list item, so group codes repeat once per item and
    ''' groups without items are absent. Codes are returned as strings and converted back with CInt
    ''' by the caller.
    ''' </summary>
    Private Function GetCheckItemCodes(ByVal calProcCode As Integer, _
                                         ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As ArrayList
        Dim cmdCheckListGroups As IDbCommand

        cmdCheckListGroups = New OleDbCommand("SELECT CHECKLISTITEM.CHECKLISTGROUPCODE FROM CHECKLISTGROUP INNER JOIN CHECKLISTITEM ON CHECKLISTGROUP.CODE = CHECKLISTITEM.CHECKLISTGROUPCODE WHERE CHECKLISTGROUP.PROCCODE = ?", _
                                                CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        DirectCast(cmdCheckListGroups, OleDbCommand).Parameters.AddWithValue("PROCCODE", calProcCode)
        Dim rdr As IDataReader = cmdCheckListGroups.ExecuteReader(CommandBehavior.SingleResult)
        Dim checkListgroupCodes As New ArrayList()
        While rdr.Read
            checkListgroupCodes.Add(rdr("CHECKLISTGROUPCODE").ToString())
        End While

        ' The reader is closed and the command disposed only on this normal path.
        If rdr IsNot Nothing Then rdr.Close()
        If cmdCheckListGroups IsNot Nothing Then cmdCheckListGroups.Dispose()

        Return checkListgroupCodes

    End Function

    ''' <summary>
    ''' Takes the name and order index from the group reader's current row, with a null name
    ''' becoming "". The row's CODE column then selects the group's items, which are added in reader
    ''' order.
    ''' </summary>
    Private Function GetCheckListGroupWithItems(ByVal rdr As IDataReader, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As CheckListGroup
        Dim oCheckListGroup As New CheckListGroup()

        oCheckListGroup.Name = If(AldeNex.ReadDb.GetString(rdr, "GROUPNAME") Is Nothing, "", AldeNex.ReadDb.GetString(rdr, "GROUPNAME"))
        oCheckListGroup.Index = GetInt32(rdr, "GROUPORDERINDEX")

        oCheckListGroup.CheckListItems = New Generic.List(Of CheckListItem)()

        Dim rdrItems As IDataReader = Nothing
        Try
            cmdGetCheckListItems.Connection = CType(connection, OleDbConnection)
            cmdGetCheckListItems.Transaction = CType(transaction, OleDbTransaction)

            ' CODE on the group row matches CHECKLISTGROUPCODE on item rows, the same link
            ' GetCheckItemCodes joins on.
            cmdGetCheckListItems.Parameters("CHECKLISTGROUPCODE").Value = GetInt32(rdr, "CODE")
            rdrItems = cmdGetCheckListItems.ExecuteReader()

            While rdrItems.Read()
                oCheckListGroup.CheckListItems.Add(GetCheckListItems(rdrItems))
            End While
        Finally
            If rdrItems IsNot Nothing Then
                rdrItems.Close()
            End If
        End Try


        Return oCheckListGroup
    End Function

    ''' <summary>
    ''' Null ID or description becomes "". When saved again, SaveCheckListByProcCode turns "" back
    ''' into DBNull, so nulls survive a round trip.
    ''' </summary>
    Private Function GetCheckListItems(ByVal itemReader As IDataReader) As CheckListItem
        Dim oCheckListItems As New CheckListItem()

        oCheckListItems.ID = If(AldeNex.ReadDb.GetString(itemReader, "ID") Is Nothing, "", AldeNex.ReadDb.GetString(itemReader, "ID"))
        oCheckListItems.Index = GetInt32(itemReader, "ITEMINDEX")
        oCheckListItems.Description = If(AldeNex.ReadDb.GetString(itemReader, "DESCRIPTION") Is Nothing, "", AldeNex.ReadDb.GetString(itemReader, "DESCRIPTION"))

        Return oCheckListItems
    End Function

End Class
