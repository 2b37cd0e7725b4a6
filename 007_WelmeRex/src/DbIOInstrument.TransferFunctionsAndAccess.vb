' Database routines for instrument functions, run against caller-supplied OleDb connections and
' transactions: filling in undefined block categories, checking table/field pairs against
' HIDDENFIELD, writing scale values and user-defined transfer-function points, saving
' Callendar-Van Dusen sensor types in SENSORTYPE, copying or removing device access groups, and
' mapping codes between related records. Several methods reuse prepared command fields of the
' class, so each call first rebinds Connection, Transaction and parameter values before executing.
' For repeated visibility checks, getAllFreeFields is called once and its DataSet passed to
' IsFreeFieldVisible. Calling RemoveDeviceAccessibility before InheritDevicePositionAccessibility
' gives the device exactly the position's groups instead of adding to its own.
Imports System.Data.OleDb

Imports ValtaRa
Imports AldeNex


Partial Public Class DbIOInstrument
    Inherits System.ComponentModel.Component

#Region " Generated Properties go here "


    ''' <summary>
    ''' Prepared command used by GetPosCodeByProcCode; its Connection, Transaction and CODE
    ''' parameter are set anew on every call.
    ''' </summary>
    Friend WithEvents cmdGetPosCodeByProcCode As System.Data.OleDb.OleDbCommand

#End Region



#Region "Database Function for Accessibility Chaining"

    ''' <summary>
    ''' Works on the objects in memory and never touches the database. A category is only filled in
    ''' while it is Undefined, so one set earlier is never overwritten. Input is read without a
    ''' Nothing check, so it must be set; Output and Supply may be Nothing and are then skipped.
    ''' </summary>
    Public Sub DetermineCategoriesIfUndefined(ByVal instruFun As InstrumentFunction)

        ' determine category if undefined
        If instruFun.Input.Category = ValtaRa.Constants.Categories.Undefined Then
            ' The digital type test comes first; any input that is neither IOBlockDigital nor
            ' IOBlockState is treated as analog.
            If TypeOf instruFun.Input Is IOBlockDigital Then
                instruFun.Input.Category = ValtaRa.Constants.Categories.DigitalVariable
            ElseIf TypeOf instruFun.Input Is IOBlockState Then
                instruFun.Input.Category = ValtaRa.Constants.Categories.SwitchState
            Else
                instruFun.Input.Category = ValtaRa.Constants.Categories.AnalogVariable
            End If
        End If

        If Not instruFun.Output Is Nothing Then

            If instruFun.Output.Category = ValtaRa.Constants.Categories.Undefined Then
                ' Checks run in this order: digital type, state type, DataIOMethod Total,
                ' DataIOMethod Communication, else analog. A digital or state block therefore gets
                ' its category from its type whatever its DataIOMethod is.
                If TypeOf instruFun.Output Is IOBlockDigital Then
                    instruFun.Output.Category = ValtaRa.Constants.Categories.DigitalVariable
                ElseIf TypeOf instruFun.Output Is IOBlockState Then

                    ' Only the two shut-off/shut-on set states make a switch; a state output with
                    ' any other SetState falls to PIDIndicator. For example, SetState HAShutOn
                    ' gives SwitchState, while any other value gives PIDIndicator.
                    If CType(instruFun.Output, IOBlockState).SetState = ValtaRa.Constants.States.HAShutOff _
                    Or CType(instruFun.Output, IOBlockState).SetState = ValtaRa.Constants.States.HAShutOn Then
                        instruFun.Output.Category = ValtaRa.Constants.Categories.SwitchState
                    Else
                        instruFun.Output.Category = ValtaRa.Constants.Categories.PIDIndicator
                    End If


                ElseIf instruFun.Output.DataIOMethod = ValtaRa.Constants.IOMethods.Total Then
                    instruFun.Output.Category = ValtaRa.Constants.Categories.ComTotalOutput

                ElseIf instruFun.Output.DataIOMethod = ValtaRa.Constants.IOMethods.Communication Then
                    instruFun.Output.Category = ValtaRa.Constants.Categories.ComOutput

                Else
                    instruFun.Output.Category = ValtaRa.Constants.Categories.AnalogVariable
                End If
            End If
        End If

        ' determine category if undefined
        If Not instruFun.Supply Is Nothing Then

            ' Supply only distinguishes digital from the rest; any supply that is not
            ' IOBlockDigital becomes AnalogVariable.
            If instruFun.Supply.Category = ValtaRa.Constants.Categories.Undefined Then
                If TypeOf instruFun.Supply Is ValtaRa.IOBlockDigital Then
                    instruFun.Supply.Category = ValtaRa.Constants.Categories.DigitalVariable
                Else
                    instruFun.Supply.Category = ValtaRa.Constants.Categories.AnalogVariable
                End If
            End If
        End If
    End Sub


#End Region


#Region "Functions which use cached DataTables for Optimization(since bxb5)"

    ''' <summary>
    ''' Reads every table/field pair of HIDDENFIELD into the first table of a new DataSet, so that
    ''' IsFreeFieldVisible can answer many lookups from memory after this single query. The
    ''' connection must be an OleDbConnection, or the cast throws.
    ''' </summary>
    Public Function getAllFreeFields(ByVal connection As System.Data.IDbConnection) As DataSet
        Dim ds As New DataSet
        Dim myAdapter As New OleDb.OleDbDataAdapter("SELECT TABLENAME, FIELDNAME FROM HIDDENFIELD", CType(connection, OleDb.OleDbConnection))

        myAdapter.Fill(ds)
        myAdapter.Dispose()

        Return ds

    End Function

    ''' <summary>
    ''' A field counts as visible exactly when its table/field pair has no row in HIDDENFIELD. With
    ''' a DataSet from getAllFreeFields the answer comes from memory; without one, each call runs a
    ''' query.
    ''' </summary>
    Public Overloads Function IsFreeFieldVisible(ByVal table As String, ByVal field As String, _
    ByVal connection As System.Data.IDbConnection, _
    Optional ByVal ds As DataSet = Nothing) As Boolean

        ' The cached path scans Tables(0) row by row and needs both columns to match. Because And
        ' does not short-circuit, both columns are read on every row. With a row ("DEVICE", "X1"),
        ' asking for "DEVICE"/"X1" returns False, while "DEVICE"/"X2" returns True.
        If Not ds Is Nothing Then

            ' version for performance-betterment code with caching tables ;

            Dim dtb As DataTable = ds.Tables(0)
            Dim dr As DataRow

            For Each dr In dtb.Rows
                If dr.Item("TABLENAME").ToString = table And dr.Item("FIELDNAME").ToString = field Then
                    Return False
                End If

            Next


            ' Reached when no row matched, which includes an empty HIDDENFIELD table.
            Return True


        Else
            ' The query path needs only to know whether any row comes back; the reader is closed
            ' on both outcomes before returning.
            With Me.cmdIsFreeFieldVisible
                .Connection = CType(connection, OleDb.OleDbConnection)
                .Parameters("TABLENAME").Value = table
                .Parameters("FIELDNAME").Value = field


                Dim dbReader As System.Data.IDataReader
                dbReader = .ExecuteReader(CommandBehavior.SingleResult)
                If dbReader.Read Then
                    dbReader.Close()
                    Return False
                End If
                dbReader.Close()
                Return True
            End With
        End If
    End Function

#End Region

#Region "Instrument Function - user defined transferfunctions"

    ''' <summary>
    ''' Writes the scale values of the function row identified by funcCode. Only the five save
    ''' sources tested below cause a write; for any other source the method does nothing and raises
    ''' nothing.
    ''' </summary>
    Public Sub UpdateFuncScale(ByVal SaveSource As ValtaRa.Constants.SaveSources, ByVal scaleFunc As ValtaRa.ScaleInstrument, _
    ByVal funcCode As Integer, _
    ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction)

        If SaveSource = ValtaRa.Constants.SaveSources.CompleteDevicebase _
        Or SaveSource = ValtaRa.Constants.SaveSources.eCATS _
        Or SaveSource = ValtaRa.Constants.SaveSources.InstallFirmware _
        Or SaveSource = ValtaRa.Constants.SaveSources.InstallInstrumentLib _
        Or SaveSource = ValtaRa.Constants.SaveSources.InstallDeviceDll Then

            With Me.cmdUpdateFuncScale
                .Connection = CType(connection, OleDb.OleDbConnection)
                .Transaction = CType(transaction, OleDb.OleDbTransaction)
                .Parameters("FUNCCODE").Value = funcCode

                ' Each NaN in the scale object stands for "no value" and is written as a database
                ' NULL; every other number is written as it is. The same rule is applied to all
                ' twelve division values below.
                If Double.IsNaN(scaleFunc.VerificationScaleDivision1) Then
                    .Parameters("VERIFICATIONSCALEDIVISION1").Value = DBNull.Value
                Else
                    .Parameters("VERIFICATIONSCALEDIVISION1").Value = scaleFunc.VerificationScaleDivision1
                End If

                If Double.IsNaN(scaleFunc.VerificationScaleDivision2) Then
                    .Parameters("VERIFICATIONSCALEDIVISION2").Value = DBNull.Value
                Else
                    .Parameters("VERIFICATIONSCALEDIVISION2").Value = scaleFunc.VerificationScaleDivision2
                End If

                If Double.IsNaN(scaleFunc.VerificationScaleDivision3) Then
                    .Parameters("VERIFICATIONSCALEDIVISION3").Value = DBNull.Value
                Else
                    .Parameters("VERIFICATIONSCALEDIVISION3").Value = scaleFunc.VerificationScaleDivision3
                End If

                If Double.IsNaN(scaleFunc.VerificationScaleDivision4) Then
                    .Parameters("VERIFICATIONSCALEDIVISION4").Value = DBNull.Value
                Else
                    .Parameters("VERIFICATIONSCALEDIVISION4").Value = scaleFunc.VerificationScaleDivision4
                End If

                If Double.IsNaN(scaleFunc.ActualScaleDivision1) Then
                    .Parameters("ACTUALSCALEDIVISION1").Value = DBNull.Value
                Else
                    .Parameters("ACTUALSCALEDIVISION1").Value = scaleFunc.ActualScaleDivision1
                End If

                If Double.IsNaN(scaleFunc.ActualScaleDivision2) Then
                    .Parameters("ACTUALSCALEDIVISION2").Value = DBNull.Value
                Else
                    .Parameters("ACTUALSCALEDIVISION2").Value = scaleFunc.ActualScaleDivision2
                End If

                If Double.IsNaN(scaleFunc.ActualScaleDivision3) Then
                    .Parameters("ACTUALSCALEDIVISION3").Value = DBNull.Value
                Else
                    .Parameters("ACTUALSCALEDIVISION3").Value = scaleFunc.ActualScaleDivision3
                End If

                If Double.IsNaN(scaleFunc.ActualScaleDivision4) Then
                    .Parameters("ACTUALSCALEDIVISION4").Value = DBNull.Value
                Else
                    .Parameters("ACTUALSCALEDIVISION4").Value = scaleFunc.ActualScaleDivision4
                End If

                If Double.IsNaN(scaleFunc.ScaleDivision1Range0) Then
                    .Parameters("SCALEDIVISION1RANGE0").Value = DBNull.Value
                Else
                    .Parameters("SCALEDIVISION1RANGE0").Value = scaleFunc.ScaleDivision1Range0
                End If

                If Double.IsNaN(scaleFunc.ScaleDivision2Range0) Then
                    .Parameters("SCALEDIVISION2RANGE0").Value = DBNull.Value
                Else
                    .Parameters("SCALEDIVISION2RANGE0").Value = scaleFunc.ScaleDivision2Range0
                End If

                If Double.IsNaN(scaleFunc.ScaleDivision3Range0) Then
                    .Parameters("SCALEDIVISION3RANGE0").Value = DBNull.Value
                Else
                    .Parameters("SCALEDIVISION3RANGE0").Value = scaleFunc.ScaleDivision3Range0
                End If

                If Double.IsNaN(scaleFunc.ScaleDivision4Range0) Then
                    .Parameters("SCALEDIVISION4RANGE0").Value = DBNull.Value
                Else
                    .Parameters("SCALEDIVISION4RANGE0").Value = scaleFunc.ScaleDivision4Range0
                End If

                ' ScaleDivisions is written directly, without the NaN-to-NULL step used for the
                ' other values.
                .Parameters("SCALEDIVISION").Value = scaleFunc.ScaleDivisions

                ' The count of affected rows is not checked.
                .ExecuteNonQuery()
            End With
        End If
    End Sub


    ''' <summary>
    ''' Replaces all transfer-function points of funcCode: first every stored point is deleted, then
    ''' each list entry is inserted in list order. A Nothing or empty list leaves the function with
    ''' no points and still returns True. An OleDbException is written to the console and turns the
    ''' result into False, and earlier deletes stay pending in the caller's transaction, so the
    ''' caller decides whether to roll back. Other exceptions are passed on.
    ''' </summary>
    Public Function SaveUserDefinedTransferFunctionPoints(ByVal funcCode As Integer, _
        ByVal transferFunctionPoints As ArrayList, _
        ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Boolean
        Dim result As Boolean = False

        Try
            ' cmdDeleteUserDefinedCalPoints
            Helpers.ClearParameters(Me.cmdDeleteUserDefinedCalPoints.Parameters)
            With Me.cmdDeleteUserDefinedCalPoints
                .Connection = CType(connection, OleDb.OleDbConnection)
                .Transaction = CType(transaction, OleDb.OleDbTransaction)
                .Parameters("FUNCCODE").Value = funcCode
                .ExecuteNonQuery()
            End With

            If Not transferFunctionPoints Is Nothing Then
                Dim point As ValtaRa.ResultPointXmtr

                ' Each element is cast to ResultPointXmtr by the loop; an element of another type
                ' throws an InvalidCastException, which the OleDbException handler does not catch.
                For Each point In transferFunctionPoints
                    ' cmdInsertUserDefinedTrFuncPoint
                    Helpers.ClearParameters(Me.cmdInsertUserDefinedTrFuncPoint.Parameters)
                    With Me.cmdInsertUserDefinedTrFuncPoint
                        .Connection = CType(connection, OleDb.OleDbConnection)
                        .Transaction = CType(transaction, OleDb.OleDbTransaction)

                        .Parameters("FUNCCODE").Value = funcCode
                        ' Each point is stored as raw reading plus resolution, once for the input
                        ' side and once for the output side.
                        .Parameters("INPUTVALUE").Value = point.InputVar.Value.RawReading
                        .Parameters("INPUTRESOLUTION").Value = point.InputVar.Value.Resolution
                        .Parameters("OUTPUTVALUE").Value = point.OutputVar.Value.RawReading
                        .Parameters("OUTPUTRESOLUTION").Value = point.OutputVar.Value.Resolution

                        .ExecuteNonQuery()
                    End With
                Next
            End If
            ' Only set after the delete and every insert have completed.
            result = True
        Catch oleDbE As System.Data.OleDb.OleDbException
            Console.WriteLine(oleDbE)
        End Try
        Return result
    End Function

#End Region

#Region "Functions for Callendar Van Dusen Sensors"

    ' UpdateSensorCallendarVanDusen
    Private Function UpdateSensorCallendarVanDusen(ByVal sensorCode As Integer, ByVal Sensor As ValtaRa.SensorCallendarVanDusen, _
    ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Integer
        ' For a sensorCode of 0 or less nothing is run and the function returns the Integer
        ' default 0. Otherwise the return value is the code that now holds the data: the same code
        ' when the row was edited in place, or a new code when a new version had to be inserted.
        If sensorCode > 0 Then

            Dim DBCommand As System.Data.IDbCommand = Nothing
            Dim SqlBuffer As New System.Text.StringBuilder

            Try
                Dim IsUseSensor As Boolean = False

                ' A sensor type counts as in use when ENTITYHISTORY has at least one row referring
                ' to it; a single row is enough.
                SqlBuffer.Append("SELECT STYPECODE FROM ENTITYHISTORY WHERE STYPECODE = " & sensorCode)
                DBCommand = New OleDbCommand(SqlBuffer.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                Dim DBReader As System.Data.IDataReader = DBCommand.ExecuteReader(CommandBehavior.SingleRow)
                If DBReader.Read() Then
                    IsUseSensor = True
                End If
                DBReader.Close()

                ' An in-use sensor type is not edited. Instead every row of its SYSTEMCODE group
                ' loses the ISNEWEST mark, a new row is inserted with ISNEWEST 1, and the new row
                ' joins the same group. Example: code 12 with SYSTEMCODE 5 is in use; all group-5
                ' rows get ISNEWEST 0, a new row (say code 40) is inserted, it receives SYSTEMCODE
                ' 5, and 40 is returned.
                If IsUseSensor Then
                    ' 1.) Noch nicht im Einsatz > konnte editiert werden
                    ' 2.) Im Einsatz > install

                    ' 2.) Im Einsatz > install Mark SystemCode configureable

                    ' get SystemCode of SensorCode
                    SqlBuffer.Length = 0
                    SqlBuffer.Append("SELECT SYSTEMCODE FROM SENSORTYPE WHERE CODE = " & sensorCode)
                    DBCommand = New OleDbCommand(SqlBuffer.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                    ' If SENSORTYPE has no row for the code, ExecuteScalar gives Nothing, which
                    ' CType turns into 0. A NULL SYSTEMCODE, however, throws on the cast.
                    Dim oSystemCode As Integer = CType(DBCommand.ExecuteScalar, Integer)

                    SqlBuffer.Length = 0
                    SqlBuffer.Append("UPDATE SENSORTYPE SET ISNEWEST = 0 WHERE SYSTEMCODE = " & oSystemCode & "  ")
                    DBCommand = New OleDbCommand(SqlBuffer.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                    DBCommand.ExecuteNonQuery()


                    ' OleDb binds ? placeholders by position, not by name, so the parameters must
                    ' be added in column order: VALUE through DESCRIPTION, then SENSORFAMILYCODE,
                    ' then DISPLAYRESOLUTION. SetCallendarVanDusenParameters with bUpdate False
                    ' adds exactly these ten in this order.
                    DBCommand = New OleDbCommand("INSERT INTO SENSORTYPE (VALUE, R0, A, B, C, LOWLIMIT, HIGHLIMIT, DESCRIPTION, SENSORFAMILYCODE, DISPLAYRESOLUTION, ISNEWEST ,REMOVED) VALUES (? ,? ,? ,? ,? ,? ,? ,? ,? ,? ,1 ,0)", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                    SetCallendarVanDusenParameters(False, DBCommand, Sensor)
                    DBCommand.ExecuteNonQuery()

                    ' The new code is read back as the highest CODE among the Callendar-Van Dusen
                    ' sensor types of this name, on the same connection and transaction as the
                    ' insert, so a sensor type that another session adds meanwhile is not taken. If
                    ' the query yields nothing numeric, the code stays 0, and 0 is written and returned.
                    DBCommand = New OleDbCommand("SELECT MAX (CODE) AS CODE FROM SENSORTYPE WHERE VALUE = ? AND SENSORFAMILYCODE = -4", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                    DBCommand.Parameters.Add(New OleDbParameter("VALUE", Sensor.Name))
                    Dim scalar As Object = DBCommand.ExecuteScalar
                    Dim iSensorCode As Integer
                    If Not scalar Is Nothing AndAlso Not scalar Is DBNull.Value AndAlso IsNumeric(scalar) Then
                        iSensorCode = CType(scalar, Integer)
                    End If

                    ' The new version takes over the group's SYSTEMCODE, which links it to its
                    ' older versions.
                    DBCommand = New OleDbCommand("UPDATE SENSORTYPE SET SYSTEMCODE = " & oSystemCode & " WHERE CODE = " & iSensorCode & "  ", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                    DBCommand.ExecuteNonQuery()

                    Return iSensorCode
                End If

                ' 1.) Noch nicht im Einsatz > konnte editiert werden
                SqlBuffer.Length = 0
                ' Not in use: the row is edited in place under its own code. These nine
                ' placeholders match the parameters added with bUpdate True, which leaves out
                ' SENSORFAMILYCODE, so the family code of the row stays as it was.
                SqlBuffer.Append("UPDATE SENSORTYPE SET VALUE = ?, R0 = ?, A = ?, B = ?, C = ?, LOWLIMIT = ?, HIGHLIMIT = ?, DESCRIPTION = ?, DISPLAYRESOLUTION = ? WHERE CODE = " & sensorCode & "  ")
                DBCommand = New OleDbCommand(SqlBuffer.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                SetCallendarVanDusenParameters(True, DBCommand, Sensor)
                DBCommand.ExecuteNonQuery()

                Return sensorCode

            Catch oleDbE As System.Data.OleDb.OleDbException

                ' Database errors are passed on to the caller, and the Finally block still runs.
                Throw oleDbE

            Finally
                ' Only the command held in DBCommand at this point is disposed here.
                If Not DBCommand Is Nothing Then
                    DBCommand.Dispose()
                End If
            End Try
        End If
    End Function



    ''' <summary>
    ''' Always inserts a new Callendar-Van Dusen sensor type, reads back its code, and sets its
    ''' SYSTEMCODE to that same code, so a new sensor type starts its own version group. Example: a
    ''' new row with code 41 gets SYSTEMCODE 41; a later change while it is in use inserts a new
    ''' version that also carries SYSTEMCODE 41.
    ''' </summary>
    Private Function SaveSensorCallendarVanDusen(ByVal Sensor As ValtaRa.SensorCallendarVanDusen, _
                    ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Integer
        ' The command and its parameters are built before the Try, so a failure here is not logged
        ' by the handler below.
        Dim DBCommand As System.Data.IDbCommand = New OleDbCommand("INSERT INTO SENSORTYPE (VALUE, R0, A, B, C, LOWLIMIT, HIGHLIMIT, DESCRIPTION, SENSORFAMILYCODE, DISPLAYRESOLUTION, ISNEWEST ,REMOVED) VALUES (? ,? ,? ,? ,? ,? ,? ,? ,? ,? ,1 ,0)", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        SetCallendarVanDusenParameters(False, DBCommand, Sensor)

        Try

            Dim RowsAffected As Integer = DBCommand.ExecuteNonQuery()
            ' A zero count is only logged; the method still goes on to read back a code.
            If RowsAffected < 1 Then
                Console.WriteLine("No record affected by function SaveUserDefinedUnit()")
            End If

            ' The new code is read back among the Callendar-Van Dusen sensor types of this name, so
            ' a sensor type that another session adds meanwhile is not taken.
            DBCommand = New OleDbCommand("SELECT MAX (CODE) AS CODE FROM SENSORTYPE WHERE VALUE = ? AND SENSORFAMILYCODE = -4", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
            DBCommand.Parameters.Add(New OleDbParameter("VALUE", Sensor.Name))
            Dim scalar As Object = DBCommand.ExecuteScalar
            Dim iSensorCode As Integer
            If Not scalar Is Nothing AndAlso Not scalar Is DBNull.Value AndAlso IsNumeric(scalar) Then
                iSensorCode = CType(scalar, Integer)
            End If

            ' The code read back serves as both the row key and its own SYSTEMCODE. If nothing
            ' numeric came back, both are 0.
            DBCommand = New OleDbCommand("UPDATE SENSORTYPE SET SYSTEMCODE = " & iSensorCode & " WHERE CODE = " & iSensorCode & "  ", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
            DBCommand.ExecuteNonQuery()

            Return iSensorCode


        Catch oleDbE As System.Data.OleDb.OleDbException
            ' The message is logged and the exception is then passed on to the caller.
            Console.WriteLine(oleDbE.Message)

            Throw oleDbE

        Finally
            ' Only the command held in DBCommand at this point is disposed here.
            DBCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Adds the parameters in the positional order that the INSERT and UPDATE statements above
    ''' expect; changing their order changes which column gets which value. Each NaN double is sent
    ''' as a database NULL. With bUpdate True, SENSORFAMILYCODE is left out, so nine parameters are
    ''' added instead of ten.
    ''' </summary>
    Private Sub SetCallendarVanDusenParameters(ByVal bUpdate As Boolean, ByRef dbCommand As System.Data.IDbCommand, ByVal Sensor As ValtaRa.SensorCallendarVanDusen)

        ' VALUE is declared as VarWChar with size 64.
        Dim value As New System.Data.OleDb.OleDbParameter("VALUE", Data.OleDb.OleDbType.VarWChar, 64, "VALUE")
        value.Value = Sensor.Name
        dbCommand.Parameters.Add(value)

        Dim R0 As New OleDb.OleDbParameter("R0", Data.OleDb.OleDbType.Double)
        If Not Double.IsNaN(Sensor.R0) Then
            R0.Value = Sensor.R0
        Else
            R0.Value = System.DBNull.Value
        End If
        dbCommand.Parameters.Add(R0)

        Dim A As New OleDb.OleDbParameter("A", Data.OleDb.OleDbType.Double)
        If Not Double.IsNaN(Sensor.A) Then
            A.Value = Sensor.A
        Else
            A.Value = System.DBNull.Value
        End If
        dbCommand.Parameters.Add(A)

        Dim B As New OleDb.OleDbParameter("B", Data.OleDb.OleDbType.Double)
        If Not Double.IsNaN(Sensor.B) Then
            B.Value = Sensor.B
        Else
            B.Value = System.DBNull.Value
        End If
        dbCommand.Parameters.Add(B)


        Dim C As New OleDb.OleDbParameter("C", Data.OleDb.OleDbType.Double)
        If Not Double.IsNaN(Sensor.C) Then
            C.Value = Sensor.C
        Else
            C.Value = System.DBNull.Value
        End If
        dbCommand.Parameters.Add(C)


        Dim LowLimit As New OleDb.OleDbParameter("LOWLIMIT", Data.OleDb.OleDbType.Double)
        If Not Double.IsNaN(Sensor.LowLimit) Then
            LowLimit.Value = Sensor.LowLimit
        Else
            LowLimit.Value = System.DBNull.Value
        End If
        dbCommand.Parameters.Add(LowLimit)


        Dim HighLimit As New OleDb.OleDbParameter("HIGHLIMIT", Data.OleDb.OleDbType.Double)
        If Not Double.IsNaN(Sensor.HighLimit) Then
            HighLimit.Value = Sensor.HighLimit
        Else
            HighLimit.Value = System.DBNull.Value
        End If
        dbCommand.Parameters.Add(HighLimit)

        ' DESCRIPTION is filled from Sensor.Name as well, so both columns always get the same
        ' text.
        Dim Description As New System.Data.OleDb.OleDbParameter("DESCRIPTION", Data.OleDb.OleDbType.VarWChar, 64, "DESCRIPTION")
        Description.Value = Sensor.Name
        dbCommand.Parameters.Add(Description)

        ' SensorFamilyCode
        If Not bUpdate Then
            Dim SensorFamilyCode As New System.Data.OleDb.OleDbParameter("SENSORFAMILYCODE", Data.OleDb.OleDbType.Integer)
            ' The same -4 is the SENSORFAMILYCODE filter in the MAX(CODE) read-back queries, so a
            ' newly inserted row is only found again if both values stay equal.
            SensorFamilyCode.Value = -4
            dbCommand.Parameters.Add(SensorFamilyCode)
        End If

        ' DisplayResolution
        Dim DisplayResolution As New System.Data.OleDb.OleDbParameter("DISPLAYRESOLUTION", Data.OleDb.OleDbType.Integer)
        ' Sensor.resolution is written without a NaN check.
        DisplayResolution.Value = Sensor.resolution
        dbCommand.Parameters.Add(DisplayResolution)

    End Sub

#End Region

#Region "Lookup-CacheTables for Configuration of Functionblocks"
    ''' <summary>
    ''' Looks up the function template code for an abbreviation. Any exception, including a NULL
    ''' result that cannot be cast, returns 0. A missing row also returns 0, because CType turns
    ''' Nothing into 0. A 0 therefore cannot tell "not found" apart from a failure.
    ''' </summary>
    Public Function GetFunctionTemplateByAbbreviation(ByVal symbol As String, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Integer

        Try


            Helpers.ClearParameters(Me.cmdGetFuncTemplateByAbbreviation.Parameters)
            With Me.cmdGetFuncTemplateByAbbreviation
                .Connection = CType(connection, OleDbConnection)
                .Transaction = CType(transaction, OleDbTransaction)
                .Parameters("ABBREVIATION").Value = symbol

                Return CType(.ExecuteScalar, Integer)
            End With
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region




#Region "Instrument Function - restrict accessibility"

    ''' <summary>
    ''' Removes all access groups of the device. Any error is passed on to the caller.
    ''' </summary>
    Public Sub RemoveDeviceAccessibility(ByVal devCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction)
        Dim SqlBuffer As New System.Text.StringBuilder
        Dim dbCommand As OleDb.OleDbCommand = Nothing
        Try
            ' The device code is appended as decimal text, so no parameter binding is involved.
            SqlBuffer.Append("DELETE DEVICEACCESSIBILITY WHERE DEVCODE = ")
            SqlBuffer.Append(devCode.ToString)
            dbCommand = New OleDb.OleDbCommand(SqlBuffer.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
            dbCommand.ExecuteNonQuery()
        Finally
            ' dbCommand is still Nothing here if building the command failed, hence the check
            ' before Dispose.
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Copies every access group of the position to the device. Existing device rows are not
    ''' removed here, and any error is passed on to the caller.
    ''' </summary>
    Public Sub InheritDevicePositionAccessibility(ByVal posCode As Integer, ByVal devCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction)
        Dim SqlBuffer As New System.Text.StringBuilder
        Dim dbCommand As OleDb.OleDbCommand = Nothing
        Try
            ' One device row is inserted for each access row of the position. Example: position 7
            ' has groups 2 and 3, so device 15 gets rows (15, 2) and (15, 3). A position without
            ' groups inserts nothing and raises no error.
            SqlBuffer.Append("INSERT INTO DEVICEACCESSIBILITY (DEVCODE, PGRPCODE) SELECT ")
            SqlBuffer.Append(devCode.ToString)
            SqlBuffer.Append(", PGRPCODE FROM POSITIONACCESSIBILITY " & _
                " WHERE POSCODE = ")
            SqlBuffer.Append(posCode.ToString)

            dbCommand = New OleDb.OleDbCommand(SqlBuffer.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
            dbCommand.ExecuteNonQuery()
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try
    End Sub

#End Region


#Region "Instrument Function Block - Blocktype dependant Attributes"

    ''' <summary>
    ''' A NULL result becomes Nothing. When no row matches at all, ExecuteScalar returns Nothing and
    ''' CType turns it into 0, so the caller then gets 0 rather than Nothing.
    ''' </summary>
    Public Function GetPosCodeByProcCode(ByVal procCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As System.Nullable(Of Integer)
        With Me.cmdGetPosCodeByProcCode
            .Connection = CType(connection, OleDbConnection)
            .Transaction = CType(transaction, OleDbTransaction)
            .Parameters("CODE").Value = procCode

            Dim scalar As Object
            scalar = .ExecuteScalar()
            If scalar Is DBNull.Value Then
                Return Nothing
            Else
                Return CType(scalar, Integer)
            End If
        End With
    End Function


    ''' <summary>
    ''' Same pattern in the other direction, from position to device. Only NULL maps to Nothing; a
    ''' missing row yields 0.
    ''' </summary>
    Public Function GetDevProcCodeByPosProcCode(ByVal posProcCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As System.Nullable(Of Integer)
        With Me.cmdGetDevProcCodeByPosProcCode
            .Connection = CType(connection, OleDbConnection)
            .Transaction = CType(transaction, OleDbTransaction)
            .Parameters("CODE").Value = posProcCode

            Dim scalar As Object
            scalar = .ExecuteScalar()
            If scalar Is DBNull.Value Then
                Return Nothing
            Else
                Return CType(scalar, Integer)
            End If
        End With
    End Function


    ''' <summary>
    ''' Inverse of GetDevProcCodeByPosProcCode, with the same handling: NULL gives Nothing, no row
    ''' gives 0.
    ''' </summary>
    Public Function GetPosProcCodeByDevProcCode(ByVal devProcCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As System.Nullable(Of Integer)
        With Me.cmdGetPosProcCodeByDevProcCode
            .Connection = CType(connection, OleDbConnection)
            .Transaction = CType(transaction, OleDbTransaction)
            .Parameters("CODE").Value = devProcCode

            Dim scalar As Object
            scalar = .ExecuteScalar()
            If scalar Is DBNull.Value Then
                Return Nothing
            Else
                Return CType(scalar, Integer)
            End If
        End With
    End Function


#End Region


End Class
