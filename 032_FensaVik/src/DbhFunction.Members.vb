Imports System.Data.OleDb
Imports ValleRo.AuditTrail
Imports ValleRo.RenleRo

''' <summary>
''' The function members that the position, device and set handlers call: building function
''' nodes from a query row, copying, linking, matching and deleting functions, and the function's
''' owner and audit key.
''' </summary>
Partial Public Class DbhFunction

    ''' <summary>Columns of FUNC besides FUNCCODE, POSCODE, DEVCODE and TEMPLATE.</summary>
    Private Const FuncCopyColumns As String = "CHANNELNUMBER, NAME, ABBREVIATION, LASTMODIFYTIME, STATUS, EVENTCLASSCODE, TRANSFCODE, " & _
        "POLYDEGREECODE, SWSETPOINT, SWSETACTION, SWRESETPOINT, SWDEADBAND, INITCCNT, CALCNT, NOTE, UFTEXT1, UFTEXT2, UFTEXT3, " & _
        "UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, XMLTAG, REPEATABILITYFORMULACODE"
    ''' <summary>Columns of ENTITY besides CODE and FUNCCODE.</summary>
    Private Const EntityCopyColumns As String = "ENTITYROLECODE, CATEGORYCODE, QUANTITYCODE, RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE, " & _
        "PTYPECODE, TEMPSCALECODE, STYPECODE, RJMODECODE, RJVALUE, RJUNITCODE, WIRECOUNTCODE, EXTSTYPECODE, EXTWIRECOUNTCODE, " & _
        "FREQTRIG, FREQAMPLITUDE, TRIGAMPLUNITCODE, WAVEFORMCODE, REQUIREDRESOLUTION, FREQUENCYDUTYCYCLE, SWITCHINVERTOPENCLOSE, " & _
        "MEASUREMENTCHANNEL, DIGITALINSTRUMENTDATA, CONTACTTYPECODE"
    ''' <summary>Columns of FUNCSCALE besides CODE and FUNCCODE.</summary>
    Private Const FuncScaleCopyColumns As String = "VERIFICATIONSCALEDIVISION1, VERIFICATIONSCALEDIVISION2, VERIFICATIONSCALEDIVISION3, " & _
        "VERIFICATIONSCALEDIVISION4, ACTUALSCALEDIVISION1, ACTUALSCALEDIVISION2, ACTUALSCALEDIVISION3, ACTUALSCALEDIVISION4, " & _
        "SCALEDIVISION1RANGE0, SCALEDIVISION2RANGE0, SCALEDIVISION3RANGE0, SCALEDIVISION4RANGE0, SCALEDIVISION"

    ''' <summary>
    ''' A command on the given connection and transaction whose ? placeholders take the values in
    ''' order; Nothing becomes NULL.
    ''' </summary>
    Friend Shared Function NewCommand(ByVal sql As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, ByVal ParamArray values() As Object) As OleDbCommand
        Dim cmd As New OleDbCommand(sql, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("P" & i.ToString, If(values(i) Is Nothing, CObj(DBNull.Value), values(i)))
        Next
        Return cmd
    End Function

    Private Shared Function ExecuteNonQuery(ByVal sql As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, ByVal ParamArray values() As Object) As Integer
        Using cmd As OleDbCommand = NewCommand(sql, connection, transaction, values)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>The value of the named column, or DBNull when the row has no such column.</summary>
    Private Shared Function ReaderValue(ByVal dbReader As IDataRecord, ByVal field As String) As Object
        For i As Integer = 0 To dbReader.FieldCount - 1
            If String.Equals(dbReader.GetName(i), field, StringComparison.OrdinalIgnoreCase) Then Return dbReader.GetValue(i)
        Next
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' The function node of one query row: FUNCCODE and NAME, linked when the row has an
    ''' installed JOINT, due state from EARLIESTDUEDATE, calibratable when CALPROCCOUNT is above
    ''' 0, and not parent-approved when approval is required and ISAPPROVED is not set.
    ''' </summary>
    Public Function CreateFuncByReader(ByVal bPos As Boolean, ByVal sNamePrefix As String, ByVal dbReader As IDataRecord) As FuncBase
        Dim funcCode As Integer = CInt(ReaderValue(dbReader, "FUNCCODE"))
        Dim sName As String = ReaderValue(dbReader, "NAME").ToString
        Dim jointStatus As Object = ReaderValue(dbReader, "JOINTSTATUS")
        Dim bLinked As Boolean = Not IsDBNull(jointStatus) AndAlso CInt(jointStatus) = ValtaRa.Constants.JointStatus.INSTALLED
        Dim func As FuncBase
        If bPos Then
            func = New PosFunc(sName, funcCode, bLinked)
        Else
            func = New DevFunc(sName, funcCode, bLinked)
        End If
        func.DbCode = funcCode
        func.NamePrefix = sNamePrefix

        Dim procCount As Object = ReaderValue(dbReader, "CALPROCCOUNT")
        func.CanBeCalibrated = Not IsDBNull(procCount) AndAlso CInt(procCount) > 0
        func.MayHaveChildren = func.CanBeCalibrated

        If ParentApprovalRequired IsNot Nothing AndAlso ParentApprovalRequired(bChangeManagementOption) Then
            Dim approved As Object = ReaderValue(dbReader, "ISAPPROVED")
            func.ParentApproved = Not IsDBNull(approved) AndAlso CBool(approved)
        End If

        Dim dueDate As Object = ReaderValue(dbReader, "EARLIESTDUEDATE")
        If Not IsDBNull(dueDate) Then
            func.Tip = Format(dueDate, "Short Date")
            If CDate(dueDate) < Today Then
                func.DueState = DueStatus.OVERDUED
            ElseIf getDueLimitDate IsNot Nothing AndAlso CDate(dueDate) <= getDueLimitDate() Then
                func.DueState = DueStatus.DUEFOR
            End If
        End If
        Return func
    End Function

    ''' <summary>
    ''' The audit key of a function: the owning position or device ID and the function name,
    ''' "P-101/Flow". A function with no owner gives its name alone.
    ''' </summary>
    Public Function ObjectKeyFieldValue(ByVal func As FuncBase, ByVal dataConnection As IDataConnection) As String
        Dim sFunc As String = DbhGeneral.GetValueWhereX(func.FuncCode, "NAME", "FUNC", "FUNCCODE", dataConnection)
        Dim owner As Base = GetFuncOwner(func.FuncCode, dataConnection.DbConnection, dataConnection.DbTransaction)
        If owner IsNot Nothing Then Return owner.ToString & "/" & sFunc
        Return sFunc
    End Function

    ''' <summary>
    ''' The position (Pos) or device (Dev) that owns the function, or Nothing for a template.
    ''' </summary>
    Public Function GetFuncOwner(ByVal funcCode As Integer) As Base
        Return GetFuncOwner(funcCode, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Private Function GetFuncOwner(ByVal funcCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Base
        Using cmd As OleDbCommand = NewCommand("SELECT FUNC.POSCODE, FUNC.DEVCODE, POSITION.POSID, DEVICE.DEVID FROM FUNC " & _
                "LEFT OUTER JOIN POSITION ON FUNC.POSCODE = POSITION.POSCODE LEFT OUTER JOIN DEVICE ON FUNC.DEVCODE = DEVICE.DEVCODE " & _
                "WHERE (FUNC.FUNCCODE = ?)", connection, transaction, funcCode)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
                If dbReader.Read Then
                    If Not IsDBNull(dbReader("POSCODE")) Then Return New Pos(dbReader("POSID").ToString, CInt(dbReader("POSCODE")))
                    If Not IsDBNull(dbReader("DEVCODE")) Then Return New Dev(dbReader("DEVID").ToString, CInt(dbReader("DEVCODE")))
                End If
            End Using
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' The code of the position or device that owns the function; signatureParent tells which.
    ''' A function of neither gives 0 and NONE.
    ''' </summary>
    Public Function GetOwnerCode(ByVal funcCode As Integer, ByRef signatureParent As ValleRo.BxConst.QSignatureTargets) As Integer
        Using cmd As OleDbCommand = NewCommand("SELECT POSCODE, DEVCODE FROM FUNC WHERE (FUNCCODE = ?)", DataConnection.DbConnection, DataConnection.DbTransaction, funcCode)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
                If dbReader.Read Then
                    If Not IsDBNull(dbReader("POSCODE")) Then
                        signatureParent = ValleRo.BxConst.QSignatureTargets.POSCODE
                        Return CInt(dbReader("POSCODE"))
                    ElseIf Not IsDBNull(dbReader("DEVCODE")) Then
                        signatureParent = ValleRo.BxConst.QSignatureTargets.DEVCODE
                        Return CInt(dbReader("DEVCODE"))
                    End If
                End If
            End Using
        End Using
        signatureParent = ValleRo.BxConst.QSignatureTargets.NONE
        Return 0
    End Function

    ''' <summary>The number of position functions (bPos) or device functions in the database.</summary>
    Public Function GetNumberOfFunctions(ByVal bPos As Boolean) As Integer
        Dim sql As String = If(bPos, "SELECT COUNT(*) FROM FUNC WHERE (POSCODE IS NOT NULL)", "SELECT COUNT(*) FROM FUNC WHERE (DEVCODE IS NOT NULL)")
        Using cmd As OleDbCommand = NewCommand(sql, DataConnection.DbConnection, DataConnection.DbTransaction)
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Copies the function with its entities, scale divisions, transfer table and procedures. The
    ''' copy belongs to the device devCode, or to nobody when devCode is 0, and is no template.
    ''' Returns the new function code.
    ''' </summary>
    Private Function CopyFunction(ByVal copyFromFuncCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, ByVal devCode As Integer) As Integer
        ExecuteNonQuery("INSERT INTO FUNC (POSCODE, DEVCODE, TEMPLATE, " & FuncCopyColumns & ") SELECT NULL, ?, 0, " & FuncCopyColumns & _
                        " FROM FUNC WHERE (FUNCCODE = ?)", connection, transaction, If(devCode = 0, Nothing, CObj(devCode)), copyFromFuncCode)
        Dim newFuncCode As Integer = Helpers.GetCodeForLastAddedRecord("FUNC", "FUNCCODE", connection, transaction)

        ExecuteNonQuery("INSERT INTO ENTITY (FUNCCODE, " & EntityCopyColumns & ") SELECT ?, " & EntityCopyColumns & _
                        " FROM ENTITY WHERE (FUNCCODE = ?)", connection, transaction, newFuncCode, copyFromFuncCode)
        ExecuteNonQuery("INSERT INTO FUNCSCALE (FUNCCODE, " & FuncScaleCopyColumns & ") SELECT ?, " & FuncScaleCopyColumns & _
                        " FROM FUNCSCALE WHERE (FUNCCODE = ?)", connection, transaction, newFuncCode, copyFromFuncCode)
        SyncronizeTransferTableData(copyFromFuncCode, newFuncCode)
        CopyProcedure(copyFromFuncCode, newFuncCode, False, connection, transaction)
        Return newFuncCode
    End Function

    ''' <summary>
    ''' Copies every procedure of one function to another, with its calibration points, check
    ''' list and document links. A template target (bTemplate) keeps the procedures inactive.
    ''' </summary>
    Public Sub CopyProcedure(ByVal fromFuncCode As Integer, ByVal toFuncCode As Integer, ByVal bTemplate As Boolean, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        Dim procedures As New List(Of KeyValuePair(Of Integer, Boolean))
        Using cmd As OleDbCommand = NewCommand("SELECT CODE, POINTSCALECODE FROM CALPROCEDURE WHERE (FUNCCODE = ?) ORDER BY CODE", connection, transaction, fromFuncCode)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    Dim bFixed As Boolean = Not IsDBNull(dbReader("POINTSCALECODE")) AndAlso CInt(dbReader("POINTSCALECODE")) = ValtaRa.Constants.CalPointsStd.Fixed
                    procedures.Add(New KeyValuePair(Of Integer, Boolean)(CInt(dbReader("CODE")), bFixed))
                End While
            End Using
        End Using

        Dim columns As New List(Of String)
        Using ds As New dsProcedure()
            For Each column As DataColumn In ds.CALPROCEDURE.Columns
                If column.ColumnName <> "CODE" AndAlso column.ColumnName <> "FUNCCODE" AndAlso column.ColumnName <> "ISACTIVE" Then columns.Add(column.ColumnName)
            Next
        End Using
        Dim copyColumns As String = String.Join(", ", columns.ToArray())

        For Each proc As KeyValuePair(Of Integer, Boolean) In procedures
            ExecuteNonQuery("INSERT INTO CALPROCEDURE (FUNCCODE, ISACTIVE, " & copyColumns & ") SELECT ?, " & If(bTemplate, "0", "ISACTIVE") & ", " & copyColumns & _
                            " FROM CALPROCEDURE WHERE (CODE = ?)", connection, transaction, toFuncCode, proc.Key)
            Dim newProcCode As Integer = Helpers.GetCodeForLastAddedRecord("CALPROCEDURE", "CODE", connection, transaction)
            If CopyCalibrationPoints IsNot Nothing Then
                For Each repeatType As ValtaRa.Constants.RepeatTypes In [Enum].GetValues(GetType(ValtaRa.Constants.RepeatTypes))
                    If repeatType <> ValtaRa.Constants.RepeatTypes.Undefined Then CopyCalibrationPoints(proc.Key, proc.Value, newProcCode, repeatType)
                Next
            End If
            If CopyCheckList IsNot Nothing Then CopyCheckList(proc.Key, newProcCode)
            DbhDocumentLink.CopyDocumentList(proc.Key, newProcCode, ValtaRa.Constants.ParentTypes.CALPROCEDURE, connection, transaction)
        Next
    End Sub

    ''' <summary>
    ''' Gives toFuncCode the user-defined transfer table of fromFuncCode in place of its own.
    ''' </summary>
    Public Sub SyncronizeTransferTableData(ByVal fromFuncCode As Integer, ByVal toFuncCode As Object)
        If toFuncCode Is Nothing OrElse IsDBNull(toFuncCode) Then Return
        Dim points As ArrayList = GetUserDefinedTrFuncPoints(fromFuncCode)
        If points IsNot Nothing Then SaveUserDefinedTransferFunctionPoints(CInt(toFuncCode), points)
    End Sub

    ''' <summary>
    ''' Joins a position function and a device function as installed. With bSync the device
    ''' function also takes the position function's transfer table.
    ''' </summary>
    Public Sub Link(ByVal bSync As Boolean, ByVal posFunc As PosFunc, ByVal devFunc As DevFunc, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        Link(bSync, posFunc.FuncCode, devFunc.FuncCode, connection, transaction)
    End Sub

    Public Sub Link(ByVal bSync As Boolean, ByVal posFuncCode As Integer, ByVal devFuncCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        ExecuteNonQuery("INSERT INTO JOINT (POSCODE, DEVCODE, POSFUNCCODE, DEVFUNCCODE, JOINTSTATUS, JOINTTIME) " & _
                        "SELECT P.POSCODE, D.DEVCODE, P.FUNCCODE, D.FUNCCODE, ?, ? FROM FUNC P, FUNC D WHERE (P.FUNCCODE = ?) AND (D.FUNCCODE = ?)", _
                        connection, transaction, CInt(ValtaRa.Constants.JointStatus.INSTALLED), Now, posFuncCode, devFuncCode)
        If bSync Then SyncronizeTransferTableData(posFuncCode, devFuncCode)
    End Sub

    ''' <summary>
    ''' Two functions match when they have the same entity roles with the same quantities.
    ''' </summary>
    Public Function IsFunctionsMatching(ByVal posFunc As FuncBase, ByVal devFunc As FuncBase) As Boolean
        Return GetEntitySignature(posFunc.FuncCode) = GetEntitySignature(devFunc.FuncCode)
    End Function

    Private Function GetEntitySignature(ByVal funcCode As Integer) As String
        Dim sb As New System.Text.StringBuilder
        Using cmd As OleDbCommand = NewCommand("SELECT ENTITYROLECODE, QUANTITYCODE FROM ENTITY WHERE (FUNCCODE = ?) ORDER BY ENTITYROLECODE, QUANTITYCODE", _
                                               DataConnection.DbConnection, DataConnection.DbTransaction, funcCode)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    sb.Append(dbReader("ENTITYROLECODE").ToString).Append(":").Append(dbReader("QUANTITYCODE").ToString).Append(";")
                End While
            End Using
        End Using
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Deletes the function with its procedures, joints, transfer table, entities and scale
    ''' divisions, and logs the deletion.
    ''' </summary>
    Public Sub DeleteFunction(ByVal func As FuncBase, ByVal dataConnection As IDataConnection)
        If auditTrailLog IsNot Nothing Then
            auditTrailLog.AddNewRecordToLog(func, ObjectKeyFieldValue(func, dataConnection), "", ActionNotes.Deleted, "", "", "", Nothing, "")
        End If
        Dim procCodes As New List(Of Integer)
        Using cmd As OleDbCommand = NewCommand("SELECT CODE FROM CALPROCEDURE WHERE (FUNCCODE = ?)", dataConnection.DbConnection, dataConnection.DbTransaction, func.FuncCode)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    procCodes.Add(CInt(dbReader("CODE")))
                End While
            End Using
        End Using
        For Each procCode As Integer In procCodes
            dbhCalProcedure.DeleteProcedure(New CalProcedure("", procCode), dataConnection)
        Next
        UnLink(func, dataConnection)
        For Each table As String In New String() {"TRANSFERTABLE", "ENTITY", "FUNCSCALE", "FUNC"}
            ExecuteNonQuery("DELETE FROM " & table & " WHERE (FUNCCODE = ?)", dataConnection.DbConnection, dataConnection.DbTransaction, func.FuncCode)
        Next
    End Sub

    ''' <summary>
    ''' Adds a procedure named procName with no settings to the function; switch and checklist
    ''' functions then get their defaults as SaveProcedureDefaultsForNewFunction gives them.
    ''' </summary>
    Public Sub InsertEmptyProcedure(ByVal bTemplate As Boolean, ByVal funcCode As Integer, ByVal isSwitch As Boolean, ByVal isScale As Boolean,
                                    ByVal isCheckList As Boolean, ByVal procName As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        cmdInsertEmptyProcedure.Connection = CType(connection, OleDbConnection)
        cmdInsertEmptyProcedure.Transaction = CType(transaction, OleDbTransaction)
        For Each parameter As OleDbParameter In cmdInsertEmptyProcedure.Parameters
            parameter.Value = DBNull.Value
        Next
        cmdInsertEmptyProcedure.Parameters("NAME").Value = procName
        cmdInsertEmptyProcedure.ExecuteNonQuery()
        Dim procCode As Integer = Helpers.GetCodeForLastAddedRecord("CALPROCEDURE", "CODE", connection, transaction)
        ExecuteNonQuery("UPDATE CALPROCEDURE SET FUNCCODE = ? WHERE (CODE = ?)", connection, transaction, funcCode, procCode)
        SaveProcedureDefaultsForNewFunction(funcCode, isSwitch, isCheckList, connection, transaction)
    End Sub

    ''' <summary>
    ''' Switch procedures get the simple-average superposition and reference side 1; checklist
    ''' procedures have no error type, resolution, superposition or reference side.
    ''' </summary>
    Public Sub SaveProcedureDefaultsForNewFunction(ByVal funcCode As Integer, ByVal isSwitch As Boolean, ByVal isCheckList As Boolean,
                                                   ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        If isSwitch Then
            cmdSaveSwitchProcedureDefaults.Connection = CType(connection, OleDbConnection)
            cmdSaveSwitchProcedureDefaults.Transaction = CType(transaction, OleDbTransaction)
            cmdSaveSwitchProcedureDefaults.Parameters("FUNCCODE").Value = funcCode
            cmdSaveSwitchProcedureDefaults.ExecuteNonQuery()
        ElseIf isCheckList Then
            cmdUpdateProcedureDefaults.Connection = CType(connection, OleDbConnection)
            cmdUpdateProcedureDefaults.Transaction = CType(transaction, OleDbTransaction)
            For Each parameter As OleDbParameter In cmdUpdateProcedureDefaults.Parameters
                parameter.Value = DBNull.Value
            Next
            cmdUpdateProcedureDefaults.Parameters("FUNCCODE").Value = funcCode
            cmdUpdateProcedureDefaults.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>Gives the function's procedures the defaults of its changed function type.</summary>
    Public Sub UpdateProcedureDefaults(ByVal funcCode As Integer, ByVal isSwitch As Boolean, ByVal isScale As Boolean, ByVal isCheckList As Boolean,
                                       ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        SaveProcedureDefaultsForNewFunction(funcCode, isSwitch, isCheckList, connection, transaction)
    End Sub

    ''' <summary>
    ''' Stores changed Callendar-Van Dusen coefficients as a new version of the sensor type, so
    ''' results made with the old version keep it, and returns the new code; 0 when another
    ''' current sensor type has the name.
    ''' </summary>
    Public Shared Function UpdateSensorCallendarVanDusen(ByVal sensorCode As Integer, ByVal Sensor As ValtaRa.SensorCallendarVanDusen, ByVal dataConnection As IDataConnection) As Integer
        If CVDSensorNameExists(Sensor.Name, sensorCode, dataConnection) Then Return 0
        Dim connection As IDbConnection = dataConnection.DbConnection
        Dim transaction As IDbTransaction = dataConnection.DbTransaction
        ExecuteNonQuery("UPDATE SENSORTYPE SET ISNEWEST = 0 WHERE (CODE = ?)", connection, transaction, sensorCode)
        ExecuteNonQuery("INSERT INTO SENSORTYPE (VALUE, R0, A, B, C, LOWLIMIT, HIGHLIMIT, DESCRIPTION, DISPLAYRESOLUTION, SENSORFAMILYCODE, SYSTEMCODE, ISNEWEST, REMOVED) " &
                        "SELECT ?, ?, ?, ?, ?, ?, ?, ?, ?, SENSORFAMILYCODE, SYSTEMCODE, 1, 0 FROM SENSORTYPE WHERE (CODE = ?)", connection, transaction,
                        Sensor.Name, Sensor.R0, Sensor.A, Sensor.B, Sensor.C, Sensor.LowLimit, Sensor.HighLimit, Sensor.Name, Sensor.resolution, sensorCode)
        Return Helpers.GetCodeForLastAddedRecord("SENSORTYPE", "CODE", connection, transaction)
    End Function

End Class
