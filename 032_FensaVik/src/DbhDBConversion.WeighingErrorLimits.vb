' Recomputes the stored scale error limits of weighing-instrument calibration procedures during a
' database conversion. It makes two passes: one over the current tables and one over their history
' counterparts. In each pass a join query loads procedure, function, scale and entity columns, and
' each row becomes an in-memory InstrumentFunction with its input range and ScaleInstrument,
' wrapped in a CalnProcedureScale that holds accuracy class, scalability and error-limit type.
' After the reader is closed, each collected procedure goes through EventResult and the function's
' ErrCalculation to get limit coordinates, which are written back as one UPDATE of numbered
' range/reject fields plus a resolution field. All reads and writes use the caller's connection
' and transaction, and exceptions are swallowed per row, per procedure and for the whole method.
Option Strict On
Option Explicit On

Imports AldeNex.MiscFunctions
Imports ValleRo.Constants
Imports ValtaRa
Imports ValtaRa.Constants

Partial Public Class DbhDBConversion
	Inherits DbhBase

#Region " Methods that update specific tables "
    '-----------------------------------------------------------------------------------------------
    ' Name:			UpdateMPELimitsForWeighingInstruments
    ' Predecessors:	None
    ' Successors:	None
    ' Purpose:		Updates the specific verification scale interval error limits for weighing
    '               instruments according to the prevailing PTB requirements.
    ' Arguments:	connection		The database connection to operate with
    '               transaction     The database transaction to operate with
    '-----------------------------------------------------------------------------------------------
    Private Sub UpdateMPELimitsForWeighingInstruments(ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)
        ' Preset local variables
        Dim sbSql As New System.Text.StringBuilder
        ' idcQuery and idrReader are declared outside the loops so the Finally block can close and
        ' dispose whichever command and reader were last opened if an exception leaves the loops
        ' early.
        Dim idcQuery As IDbCommand = Nothing
        Dim idrReader As IDataReader = Nothing
        Dim iCounter As Integer
        ' Holds the CalnProcedureScale objects collected from one pass's query; it is recreated
        ' per pass, so the history pass never re-updates procedures gathered from the current
        ' tables.
        Dim aryProcedureScales As ArrayList
        Dim iProcCode As Integer
        Dim ifFunction As InstrumentFunction
        Dim rgRange As Range
        Dim ibmInput As IOBlockMass
        Dim psProc As CalnProcedureScale
        Dim exError As Exception

        Try
            ' Pass 0 reads and updates CALPROCEDURE and its current companion tables, pass 1 the
            ' history tables; both SELECTs expose the same column names, so the row-reading code
            ' below is shared.
            For iCounter = 0 To 1
                ' The builder is reused for the SELECT and for every UPDATE, so it must be emptied
                ' before each new statement; otherwise the second pass would append its query to
                ' the last UPDATE text.
                sbSql.Length = 0
                ' Get the calibration procedures of the weighing instruments whose specific VSI error limits to update
                If iCounter = 0 Then
                    With sbSql
                        .Append("SELECT FUNC.FUNCCODE, FUNC.EVENTCLASSCODE, CALPROCEDURE.CODE AS PROCCODE, ")
                        .Append("CALPROCEDURE.SCALABILITYCODE, CALPROCEDURE.SCALEACCURACYCLASSCODE, CALPROCEDURE.ERRORTYPECODE, ")
                        .Append("ENTITY.CODE AS ENTITYCODE, ENTITY.RANGE0, ENTITY.RANGE100, ENTITY.RANGEUNITCODE, ")
                        .Append("FUNCSCALE.VERIFICATIONSCALEDIVISION1, FUNCSCALE.VERIFICATIONSCALEDIVISION2, ")
                        .Append("FUNCSCALE.VERIFICATIONSCALEDIVISION3, FUNCSCALE.VERIFICATIONSCALEDIVISION4, ")
                        .Append("FUNCSCALE.ACTUALSCALEDIVISION1, FUNCSCALE.ACTUALSCALEDIVISION2, ")
                        .Append("FUNCSCALE.ACTUALSCALEDIVISION3, FUNCSCALE.ACTUALSCALEDIVISION4, ")
                        .Append("FUNCSCALE.SCALEDIVISION1RANGE0, FUNCSCALE.SCALEDIVISION2RANGE0, ")
                        .Append("FUNCSCALE.SCALEDIVISION3RANGE0, FUNCSCALE.SCALEDIVISION4RANGE0, FUNCSCALE.SCALEDIVISION ")
                        .Append("FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE INNER JOIN ")
                        .Append("FUNCSCALE ON FUNC.FUNCCODE = FUNCSCALE.FUNCCODE INNER JOIN ")
                        .Append("ENTITY ON FUNC.FUNCCODE = ENTITY.FUNCCODE ")
                        .Append("WHERE (FUNC.EVENTCLASSCODE = 3) AND (ENTITY.ENTITYROLECODE = 1) ")
                        ' Only rows with event class 3, entity role 1, an accuracy class code
                        ' other than 10 and SCALEDIVISION greater than 1 are loaded; the history
                        ' branch repeats the same filter.
                        .Append("AND (CALPROCEDURE.SCALEACCURACYCLASSCODE <> 10) AND (FUNCSCALE.SCALEDIVISION > 1)")
                    End With
                Else
                    With sbSql
                        ' Aliases make the history result match the current one:
                        ' FUNCHISTORY.EVENTCODE as FUNCCODE, CALPROCEDUREHISTORY.EVENTCODE as
                        ' PROCCODE and ENTITYHISTORY.EVENTCODE as ENTITYCODE, with the event class
                        ' taken from EVENTHISTORY joined on the same EVENTCODE.
                        .Append("SELECT FUNCHISTORY.EVENTCODE AS FUNCCODE, EVENTHISTORY.EVENTCLASSCODE, CALPROCEDUREHISTORY.EVENTCODE AS PROCCODE, ")
                        .Append("CALPROCEDUREHISTORY.SCALABILITYCODE, CALPROCEDUREHISTORY.SCALEACCURACYCLASSCODE, CALPROCEDUREHISTORY.ERRORTYPECODE, ")
                        .Append("ENTITYHISTORY.EVENTCODE AS ENTITYCODE, ENTITYHISTORY.RANGE0, ENTITYHISTORY.RANGE100, ENTITYHISTORY.RANGEUNITCODE, ")
                        .Append("FUNCSCALEHISTORY.VERIFICATIONSCALEDIVISION1, FUNCSCALEHISTORY.VERIFICATIONSCALEDIVISION2, ")
                        .Append("FUNCSCALEHISTORY.VERIFICATIONSCALEDIVISION3, FUNCSCALEHISTORY.VERIFICATIONSCALEDIVISION4, ")
                        .Append("FUNCSCALEHISTORY.ACTUALSCALEDIVISION1, FUNCSCALEHISTORY.ACTUALSCALEDIVISION2, ")
                        .Append("FUNCSCALEHISTORY.ACTUALSCALEDIVISION3, FUNCSCALEHISTORY.ACTUALSCALEDIVISION4, ")
                        .Append("FUNCSCALEHISTORY.SCALEDIVISION1RANGE0, FUNCSCALEHISTORY.SCALEDIVISION2RANGE0, ")
                        .Append("FUNCSCALEHISTORY.SCALEDIVISION3RANGE0, FUNCSCALEHISTORY.SCALEDIVISION4RANGE0, FUNCSCALEHISTORY.SCALEDIVISION ")
                        .Append("FROM FUNCHISTORY INNER JOIN CALPROCEDUREHISTORY ON FUNCHISTORY.EVENTCODE = CALPROCEDUREHISTORY.EVENTCODE INNER JOIN ")
                        .Append("FUNCSCALEHISTORY ON FUNCHISTORY.EVENTCODE = FUNCSCALEHISTORY.EVENTCODE INNER JOIN ")
                        .Append("ENTITYHISTORY ON FUNCHISTORY.EVENTCODE = ENTITYHISTORY.EVENTCODE INNER JOIN ")
                        .Append("EVENTHISTORY ON FUNCHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE ")
                        .Append("WHERE (EVENTHISTORY.EVENTCLASSCODE = 3) AND (ENTITYHISTORY.ENTITYROLECODE = 1) ")
                        .Append("AND (CALPROCEDUREHISTORY.SCALEACCURACYCLASSCODE <> 10) AND (FUNCSCALEHISTORY.SCALEDIVISION > 1)")
                    End With
                End If
                ' The command is bound to the caller's connection and transaction, so it sees
                ' changes already made earlier in the same conversion transaction.
                idcQuery = New OleDb.OleDbCommand(sbSql.ToString, connection, transaction)
                idrReader = idcQuery.ExecuteReader(CommandBehavior.SingleResult)
                aryProcedureScales = New ArrayList
                While idrReader.Read
                    ' Record found: Create instrument function
                    Try
                        ' PROCCODE is converted with CInt directly, so a NULL procedure code
                        ' throws and the empty catch below drops just this row.
                        iProcCode = CInt(idrReader("PROCCODE"))
                        ifFunction = New InstrumentFunction(AldeNex.ReadDb.GetInt32(idrReader, "FUNCCODE"))
                        ifFunction.EventClass = CType(AldeNex.ReadDb.GetInt32(idrReader, "EVENTCLASSCODE"), EventClasses)
                        ' Create input
                        rgRange = New Range( _
                            New MeasUnit(0, AldeNex.ReadDb.GetInt32(idrReader, "RANGEUNITCODE")), _
                            New Value(AldeNex.ReadDb.GetDouble(idrReader, "RANGE0"), Value.UseAwayFromZeroRounding), _
                            New Value(AldeNex.ReadDb.GetDouble(idrReader, "RANGE100"), Value.UseAwayFromZeroRounding))
                        ' The entity's RANGE0 and RANGE100 in the RANGEUNITCODE unit become the
                        ' function's mass input block.
                        ibmInput = New IOBlockMass(AldeNex.ReadDb.GetInt32(idrReader, "ENTITYCODE"), rgRange)
                        ifFunction.Input = ibmInput
                        ' Create the minimum required part of the scale instrument
                        ifFunction.ScaleInstrument = New ScaleInstrument
                        ' ScaleDivisions says how many of the four division slots are used; slots
                        ' beyond that count are set to NaN instead of being read. Example:
                        ' SCALEDIVISION = 2 reads ACTUALSCALEDIVISION1/2 and
                        ' VERIFICATIONSCALEDIVISION1/2 and leaves slots 3 and 4 as NaN.
                        ifFunction.ScaleInstrument.ScaleDivisions = AldeNex.ReadDb.GetInt32(idrReader, "SCALEDIVISION")
                        ' Actual scale divisions
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 1 Then
                            ifFunction.ScaleInstrument.ActualScaleDivision1 = AldeNex.ReadDb.GetDouble(idrReader, "ACTUALSCALEDIVISION1")
                        Else
                            ifFunction.ScaleInstrument.ActualScaleDivision1 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 2 Then
                            ifFunction.ScaleInstrument.ActualScaleDivision2 = AldeNex.ReadDb.GetDouble(idrReader, "ACTUALSCALEDIVISION2")
                        Else
                            ifFunction.ScaleInstrument.ActualScaleDivision2 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 3 Then
                            ifFunction.ScaleInstrument.ActualScaleDivision3 = AldeNex.ReadDb.GetDouble(idrReader, "ACTUALSCALEDIVISION3")
                        Else
                            ifFunction.ScaleInstrument.ActualScaleDivision3 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 4 Then
                            ifFunction.ScaleInstrument.ActualScaleDivision4 = AldeNex.ReadDb.GetDouble(idrReader, "ACTUALSCALEDIVISION4")
                        Else
                            ifFunction.ScaleInstrument.ActualScaleDivision4 = Double.NaN
                        End If
                        ' Verification scale divisions
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 1 Then
                            ifFunction.ScaleInstrument.VerificationScaleDivision1 = AldeNex.ReadDb.GetDouble(idrReader, "VERIFICATIONSCALEDIVISION1")
                        Else
                            ifFunction.ScaleInstrument.VerificationScaleDivision1 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 2 Then
                            ifFunction.ScaleInstrument.VerificationScaleDivision2 = AldeNex.ReadDb.GetDouble(idrReader, "VERIFICATIONSCALEDIVISION2")
                        Else
                            ifFunction.ScaleInstrument.VerificationScaleDivision2 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 3 Then
                            ifFunction.ScaleInstrument.VerificationScaleDivision3 = AldeNex.ReadDb.GetDouble(idrReader, "VERIFICATIONSCALEDIVISION3")
                        Else
                            ifFunction.ScaleInstrument.VerificationScaleDivision3 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 4 Then
                            ifFunction.ScaleInstrument.VerificationScaleDivision4 = AldeNex.ReadDb.GetDouble(idrReader, "VERIFICATIONSCALEDIVISION4")
                        Else
                            ifFunction.ScaleInstrument.VerificationScaleDivision4 = Double.NaN
                        End If
                        ' Scale division ranges
                        If ifFunction.ScaleInstrument.ScaleDivisions > 1 Then
                            ' Slot 1's range start is read only when more than one division exists
                            ' (the test is > 1, not >= 1); since the query already requires
                            ' SCALEDIVISION > 1, every loaded row takes this branch.
                            ifFunction.ScaleInstrument.ScaleDivision1Range0 = AldeNex.ReadDb.GetDouble(idrReader, "SCALEDIVISION1RANGE0")
                        Else
                            ifFunction.ScaleInstrument.ScaleDivision1Range0 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 2 Then
                            ifFunction.ScaleInstrument.ScaleDivision2Range0 = AldeNex.ReadDb.GetDouble(idrReader, "SCALEDIVISION2RANGE0")
                        Else
                            ifFunction.ScaleInstrument.ScaleDivision2Range0 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 3 Then
                            ifFunction.ScaleInstrument.ScaleDivision3Range0 = AldeNex.ReadDb.GetDouble(idrReader, "SCALEDIVISION3RANGE0")
                        Else
                            ifFunction.ScaleInstrument.ScaleDivision3Range0 = Double.NaN
                        End If
                        If ifFunction.ScaleInstrument.ScaleDivisions >= 4 Then
                            ifFunction.ScaleInstrument.ScaleDivision4Range0 = AldeNex.ReadDb.GetDouble(idrReader, "SCALEDIVISION4RANGE0")
                        Else
                            ifFunction.ScaleInstrument.ScaleDivision4Range0 = Double.NaN
                        End If
                        ' Create calibration procedure scale
                        psProc = New CalnProcedureScale(ifFunction, iProcCode, "", CType(AldeNex.ReadDb.GetInt32(idrReader, "SCALABILITYCODE"), ScalabilityModes))
                        psProc.AccuracyClass = CType(AldeNex.ReadDb.GetInt32(idrReader, "SCALEACCURACYCLASSCODE"), AccuracyClasses)
                        ' The error limits start out holding only the function's ErrCalculation;
                        ' here only their ValuesType is set, and the limit values come later from
                        ' EventResult.
                        psProc.ScaleErrorLimits = New ScaleErrorLimits(Nothing, ifFunction.ErrCalculation)
                        ' A NULL ERRORTYPECODE is replaced by the fixed code -200 cast to
                        ' ErrorLimitTypes, because the enum cast cannot take DBNull.
                        If idrReader("ERRORTYPECODE") IsNot DBNull.Value Then
                            psProc.ScaleErrorLimits.ValuesType = CType(AldeNex.ReadDb.GetInt32(idrReader, "ERRORTYPECODE"), ErrorLimitTypes)
                        Else
                            psProc.ScaleErrorLimits.ValuesType = CType(-200, ErrorLimitTypes)
                        End If
                        ' Only rows that reach this point without an exception are queued; any
                        ' exception above skips the row silently through the empty catch.
                        aryProcedureScales.Add(psProc)
                    Catch exError
                        ' do not handle
                    End Try
                End While
                ' Reader and command are closed before the updates, so the UPDATE statements run
                ' on the same connection without a reader still open on it.
                If Not idrReader.IsClosed Then idrReader.Close()
                idcQuery.Dispose()
                ' Create and execute the respective update queries
                If aryProcedureScales.Count > 0 Then
                    For Each psProc In aryProcedureScales
                        Try
                            Dim erLimits As New EventResult(psProc)

                            ' Each array in the returned list is used as follows: element 0 goes
                            ' to SCALEERRORRANGEn, element 1 goes to SCALEREJECTIFERRORn, and
                            ' element 2 is only compared with element 0.
                            Dim aryEqualCoords As ArrayList = psProc.InstruFunction.ErrCalculation.ScaleErrorLimitCoordinates(erLimits)
                            ' Tracks the largest Value.Resolution among the reject values written;
                            ' it starts at 0, so a statement with no reject values stores 0.
                            Dim iMaxResolution As Integer = 0
                            sbSql.Length = 0
                            With sbSql
                                If iCounter = 0 Then
                                    .Append("UPDATE CALPROCEDURE SET ")
                                Else
                                    .Append("UPDATE CALPROCEDUREHISTORY SET ")
                                End If
                                ' Numbers only the coordinates actually written, so skipped
                                ' entries leave no gaps: if the second of three entries is
                                ' skipped, the first and third go to fields 1 and 2.
                                Dim iRangeIndex As Integer = 1
                                For Each aySoll As Double() In aryEqualCoords
                                    ' Entries whose element 0 equals element 2 are skipped;
                                    ' because NaN never compares equal, an entry with NaN in both
                                    ' positions is still written, with NULL for the range.
                                    If aySoll(0) <> aySoll(2) Then
                                        ' A comma precedes every assignment except the first one
                                        ' written, keeping the SET list valid.
                                        If iRangeIndex > 1 Then .Append(", ")
                                        .Append("SCALEERRORRANGE")
                                        .Append(iRangeIndex.ToString.Trim)
                                        .Append(" = ")
                                        If Not Double.IsNaN(aySoll(0)) Then
                                            ' "0.######" keeps at most six decimals and no
                                            ' grouping, and the comma-to-dot swap keeps the
                                            ' literal valid SQL under a culture with a decimal
                                            ' comma; for example "0,0125" becomes 0.0125, and
                                            ' 1.23456789 becomes 1.234568.
                                            .Append(Format(aySoll(0), "0.######").Replace(","c, "."c))
                                        Else
                                            ' NaN is written as NULL rather than as the text
                                            ' "NaN".
                                            .Append("NULL")
                                        End If
                                        .Append(", SCALEREJECTIFERROR")
                                        .Append(iRangeIndex.ToString.Trim)
                                        .Append(" = ")
                                        If Not Double.IsNaN(aySoll(1)) Then
                                            .Append(Format(aySoll(1), "0.######").Replace(","c, "."c))
                                            ' The resolution comes from a Value parsed from the
                                            ' reject value's string form; the maximum across all
                                            ' written entries feeds SCALEREJECTIFERRORRESOLUTION
                                            ' below.
                                            iMaxResolution = Math.Max(iMaxResolution, New Value(aySoll(1).ToString, Value.UseAwayFromZeroRounding).Resolution)
                                        Else
                                            .Append("NULL")
                                        End If
                                        iRangeIndex += 1
                                    End If
                                Next aySoll
                                ' Clear the rest of limit fields otherwise trash data may remain
                                For iFieldIdx As Integer = iRangeIndex To 10
                                    ' The remaining numbered fields up to 10 are set to NULL.
                                    ' Example: two written coordinates leave iRangeIndex at 3, so
                                    ' pairs 3 through 10 are cleared. If nothing was written,
                                    ' iRangeIndex is 1 and the first cleared field gets no leading
                                    ' comma.
                                    If iFieldIdx > 1 Then .Append(", ")
                                    .Append("SCALEREJECTIFERROR")
                                    .Append(iFieldIdx.ToString.Trim)
                                    .Append(" = NULL")
                                    .Append(", SCALEERRORRANGE")
                                    .Append(iFieldIdx.ToString.Trim)
                                    .Append(" = NULL")
                                Next iFieldIdx
                                ' Fill rejection error resolution field
                                .Append(", SCALEREJECTIFERRORRESOLUTION = ")
                                ' The stored resolution is capped at 5. The WHERE column is CODE
                                ' for CALPROCEDURE and EVENTCODE for CALPROCEDUREHISTORY, matching
                                ' the column each pass's SELECT aliased as PROCCODE.
                                .Append(Math.Min(iMaxResolution, 5).ToString) : If iCounter = 0 Then .Append(" WHERE CODE = ") Else .Append(" WHERE EVENTCODE = ")
                                .Append(psProc.DbCode)
                            End With
                            ' The finished UPDATE runs inside the caller's transaction; a failure
                            ' for one procedure is swallowed and the loop moves on to the next.
                            ExecuteConversionSentence(sbSql.ToString, connection, transaction)
                        Catch ex As Exception
                            ' do not handle
                        End Try
                    Next psProc
                End If
            Next iCounter
        Catch ex As Exception
            ' do not handle
        Finally
            ' Cleans up the last reader and command, which matters when an exception skipped the
            ' normal close; an exception in pass 0 that reaches the outer catch ends the method
            ' without running pass 1.
            If idrReader IsNot Nothing AndAlso Not idrReader.IsClosed Then idrReader.Close()
            If idrReader IsNot Nothing Then idrReader.Dispose()
            If idcQuery IsNot Nothing Then idcQuery.Dispose()
        End Try
    End Sub
#End Region

End Class
