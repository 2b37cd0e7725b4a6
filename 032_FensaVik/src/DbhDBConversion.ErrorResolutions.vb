' Converts calibration result data in an OLE DB database during an upgrade. It derives error-value
' resolutions for result points, rolls the per-event maximum up into procedure history and
' procedures, and fills the scale-reject resolution of procedures and their history from their ten
' reject limits. UpdateErrorResolutionValues runs the point updates in a fixed order: it copies
' the larger of input and output resolution, then clamps the result to 2..15, aggregates per event
' and finally calls UpdateWIProcedureErrorResolution. Separate methods hand status texts to the
' _convertWoStructure delegate and copy work-order numbers from positions to active procedures,
' then on to procedures of joined device functions. Every statement uses the caller's connection
' and transaction, and a class-level flag keeps the resolution conversion to a single run.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports AldeNex

Imports ValleRo
Imports ValleRo.Cfg
Imports ValtaRa
Imports ValtaRa.Value
Imports ElreTix

Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region "Events specific for this class"


#End Region

#Region "Error Resolutions Conversion"


#Region "Manage WorkOrder conversion to extract the WO status and keep it in the current SQL structure"

   
#End Region

#End Region

#Region "Error Resolutions Conversion"
    ''' <summary>
    ''' Derives ERRORVALUERESOL for regular, average and scale points, and also switch set/reset
    ''' resolutions when converting from below "1.24". It stores each event's maximum in
    ''' CALPROCEDUREHISTORY.ERRORRESOLUTION, copies it to CALPROCEDURE for older sources, then runs
    ''' UpdateWIProcedureErrorResolution, all on the given transaction.
    ''' </summary>
    Private Sub UpdateErrorResolutionValues(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        ' _errorResolutionsConverted is set at the end whether or not this body ran, so a second
        ' call on the same instance does nothing.
        If Not _errorResolutionsConverted Then
            ' One builder is reused for every statement in this method; each reuse first sets
            ' Length to 0.
            Dim sql As New Text.StringBuilder
            Dim command As IDbCommand
            ' The three conditions stay empty unless the source is "1.24" or later and has an
            ' event with UTCTIME set; while empty, every UPDATE below touches all rows of its
            ' table.
            Dim sCondition As String = ""
            Dim sConditionAver As String = ""
            Dim sConditionScale As String = ""

            ' Stays 0 when no qualifying event exists, which in turn leaves the three conditions
            ' empty.
            Dim minEventCode As Int32 = 0
            Dim result As Object

            ' 120494. Only convert Conversion events first time DB is converted from a build < 1.24
            If _sFromVersion >= "1.24" Then

                ' Lowest EVENTCODE among events with UTCTIME set; the filters built from it leave
                ' result rows at or after that event's repeats untouched.
                sql.Append("SELECT MIN(EVENTCODE) AS EVENTCODE FROM EVENTHISTORY WHERE UTCTIME IS NOT NULL")
                command = New System.Data.OleDb.OleDbCommand(sql.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
                result = command.ExecuteScalar
                ' MIN over no rows returns DBNull, so these checks keep minEventCode at 0 instead
                ' of letting CInt fail.
                If Not result Is Nothing AndAlso Not result Is DBNull.Value AndAlso IsNumeric(result) Then
                    minEventCode = CInt(result)
                End If

                ' Each condition keeps only result rows whose repeat code is below the smallest
                ' repeat code of that first event. For example, if minEventCode is 40 and its
                ' lowest CALREPEATHISTORY code is 900, only rows with REPEATCODE < 900 are
                ' converted. Average rows are compared against CALREPEATAVERAGE instead.
                If minEventCode > 0 Then 'There is something
                    ' Set the resolution for correction conversions outside conversions events
                    sCondition = " AND REGULARRESULTPOINT.REPEATCODE < " & _
                                        "(SELECT MIN(CODE) AS CODE FROM CALREPEATHISTORY WHERE EVENTCODE = " & minEventCode.ToString & ")"
                    sConditionAver = " AND REGULARAVERAGERESULT.AVERAGEREPEATCODE < " & _
                                        "(SELECT MIN(CODE) AS CODE FROM CALREPEATAVERAGE  WHERE EVENTCODE = " & minEventCode.ToString & ")"
                    ' Scale points share CALREPEATHISTORY with regular points, so this condition
                    ' differs from sCondition only in the table it qualifies.
                    sConditionScale = " AND SCALERESULTPOINT.REPEATCODE < " & _
                                        "(SELECT MIN(CODE) AS CODE FROM CALREPEATHISTORY WHERE EVENTCODE = " & minEventCode.ToString & ")"
                End If

            End If
            'Set resolutions in old error resolution field
            'Regular points
            ExecuteConversionSentence( _
                "UPDATE REGULARRESULTPOINT " & _
                "SET ERRORVALUERESOL= INPUTRESOL " & _
                "WHERE INPUTRESOL >= OUTPUTRESOL" & sCondition, _
                connection, transaction)
            ' These four regular-point updates depend on their order. ERRORVALUERESOL first takes
            ' the larger of INPUTRESOL and OUTPUTRESOL, with ties taking INPUTRESOL, and is then
            ' clamped into 2..15. Example: input 4 and output 6 give 6; input 1 and output 0 give
            ' 1, raised to 2; output 20 gives 20, lowered to 15.
            ExecuteConversionSentence( _
                "UPDATE REGULARRESULTPOINT " & _
                "SET ERRORVALUERESOL= OUTPUTRESOL " & _
                "WHERE OUTPUTRESOL > INPUTRESOL" & sCondition, _
                connection, transaction)
            ' The null test catches rows where a resolution was null, since neither comparison
            ' above matches such rows.
            ExecuteConversionSentence( _
                "UPDATE REGULARRESULTPOINT " & _
                "SET ERRORVALUERESOL= 2 " & _
                "WHERE (ERRORVALUERESOL < 2 OR ERRORVALUERESOL IS NULL)" & sCondition, _
                connection, transaction)
            ' Upper clamp; if it ran before the copy steps, copied values above 15 would survive.
            ExecuteConversionSentence( _
                "UPDATE REGULARRESULTPOINT " & _
                "SET ERRORVALUERESOL= 15 " & _
                "WHERE (ERRORVALUERESOL > 15)" & sCondition, _
                connection, transaction)
            'Average regular points
            ExecuteConversionSentence( _
                "UPDATE REGULARAVERAGERESULT " & _
                "SET ERRORVALUERESOL= INPUTRESOL " & _
                "WHERE INPUTRESOL >= OUTPUTRESOL" & sConditionAver, _
                connection, transaction)
            ' Same max-then-clamp sequence as the regular points, filtered by sConditionAver.
            ExecuteConversionSentence( _
                "UPDATE REGULARAVERAGERESULT " & _
                "SET ERRORVALUERESOL= OUTPUTRESOL " & _
                "WHERE OUTPUTRESOL > INPUTRESOL" & sConditionAver, _
                connection, transaction)
            ExecuteConversionSentence( _
                "UPDATE REGULARAVERAGERESULT " & _
                "SET ERRORVALUERESOL= 2 " & _
                "WHERE (ERRORVALUERESOL < 2 OR ERRORVALUERESOL IS NULL)" & sConditionAver, _
                connection, transaction)
            ExecuteConversionSentence( _
                "UPDATE REGULARAVERAGERESULT " & _
                "SET ERRORVALUERESOL= 15 " & _
                "WHERE (ERRORVALUERESOL > 15)" & sConditionAver, _
                connection, transaction)

            ' Switch tables are converted only for sources below "1.24"; their statements carry no
            ' repeat-code filter, so every switch row is rewritten.
            If _sFromVersion < "1.24" Then
                'Switch points
                ExecuteConversionSentence( _
                    "UPDATE SWITCHRESULTPOINT " & _
                    "SET SETERRORVALUERESOL= SETRESOL", _
                    connection, transaction)
                ' Set and reset resolutions each get a plain copy followed by the 2..15 clamp,
                ' with no input/output comparison.
                ExecuteConversionSentence( _
                    "UPDATE SWITCHRESULTPOINT " & _
                    "SET SETERRORVALUERESOL= 2 " & _
                    "WHERE (SETERRORVALUERESOL < 2 OR SETERRORVALUERESOL IS NULL)", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHRESULTPOINT " & _
                    "SET SETERRORVALUERESOL= 15 " & _
                    "WHERE (SETERRORVALUERESOL > 15)", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHRESULTPOINT " & _
                    "SET RESETERRORVALUERESOL= RESETRESOL", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHRESULTPOINT " & _
                    "SET RESETERRORVALUERESOL= 2 " & _
                    "WHERE (RESETERRORVALUERESOL < 2 OR RESETERRORVALUERESOL IS NULL)", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHRESULTPOINT " & _
                    "SET RESETERRORVALUERESOL= 15 " & _
                    "WHERE (RESETERRORVALUERESOL > 15)", _
                    connection, transaction)
                'Switch average points
                ExecuteConversionSentence( _
                    "UPDATE SWITCHAVERAGERESULT " & _
                    "SET SETERRORVALUERESOL= SETRESOL", _
                    connection, transaction)
                ' Same copy-then-clamp sequence for the switch average table.
                ExecuteConversionSentence( _
                    "UPDATE SWITCHAVERAGERESULT " & _
                    "SET SETERRORVALUERESOL= 2 " & _
                    "WHERE (SETERRORVALUERESOL < 2 OR SETERRORVALUERESOL IS NULL)", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHAVERAGERESULT " & _
                    "SET SETERRORVALUERESOL= 15 " & _
                    "WHERE (SETERRORVALUERESOL > 15)", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHAVERAGERESULT " & _
                    "SET RESETERRORVALUERESOL= RESETRESOL", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHAVERAGERESULT " & _
                    "SET RESETERRORVALUERESOL= 2 " & _
                    "WHERE (RESETERRORVALUERESOL < 2 OR RESETERRORVALUERESOL IS NULL)", _
                    connection, transaction)
                ExecuteConversionSentence( _
                    "UPDATE SWITCHAVERAGERESULT " & _
                    "SET RESETERRORVALUERESOL= 15 " & _
                    "WHERE (RESETERRORVALUERESOL > 15)", _
                    connection, transaction)
            End If
            'Scale points
            ExecuteConversionSentence( _
                "UPDATE SCALERESULTPOINT " & _
                "SET ERRORVALUERESOL= INPUTRESOL " & _
                "WHERE INPUTRESOL >= OUTPUTRESOL" & sConditionScale, _
                connection, transaction)
            ' Scale points follow the regular-point sequence, filtered by sConditionScale.
            ExecuteConversionSentence( _
                "UPDATE SCALERESULTPOINT " & _
                "SET ERRORVALUERESOL= OUTPUTRESOL " & _
                "WHERE OUTPUTRESOL > INPUTRESOL" & sConditionScale, _
                connection, transaction)
            ExecuteConversionSentence( _
                "UPDATE SCALERESULTPOINT " & _
                "SET ERRORVALUERESOL= 2 " & _
                "WHERE (ERRORVALUERESOL < 2 OR ERRORVALUERESOL IS NULL)" & sConditionScale, _
                connection, transaction)
            ExecuteConversionSentence( _
                "UPDATE SCALERESULTPOINT " & _
                "SET ERRORVALUERESOL= 15 " & _
                "WHERE (ERRORVALUERESOL > 15)" & sConditionScale, _
                connection, transaction)

            'Get now the worse case resolution for all the metering channel in the calibration
            'New code (1.24). Update RESOL values from Functions (from converted values in regular results)
            Dim evCodeList As New ArrayList
            ' evCodeList and resolList are parallel: position i of each holds one event code and
            ' its largest resolution.
            Dim resolList As New ArrayList
            Dim reader As IDataReader = Nothing
            ' A failure inside this block skips the remaining reads and the cap at 6, but whatever
            ' the lists gathered is still used by the procedure copy below.
            Try
                sql.Length = 0
                ' Groups regular points of class 1 events by event and keeps MAX(ERRORVALUERESOL),
                ' reached through CALPROCEDUREHISTORY, CALREPEATHISTORY and REPEATCODE. Example:
                ' repeats of event 55 with resolutions 3, 5 and 4 add event 55 with resolution 5.
                sql.Append("SELECT MAX(REGULARRESULTPOINT.ERRORVALUERESOL) AS ERRORVALUERESOL, EVENTHISTORY.EVENTCODE ")
                sql.Append("FROM CALPROCEDUREHISTORY INNER JOIN EVENTHISTORY ON CALPROCEDUREHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE ")
                sql.Append("INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE ")
                sql.Append("INNER JOIN REGULARRESULTPOINT ON CALREPEATHISTORY.CODE = REGULARRESULTPOINT.REPEATCODE ")
                sql.Append("WHERE EVENTHISTORY.EVENTCLASSCODE = 1")
                ' sCondition qualifies REGULARRESULTPOINT.REPEATCODE, which this join exposes, so
                ' the aggregate sees the same rows the updates converted.
                If sCondition.Length > 0 Then
                    sql.Append(sCondition)
                End If
                sql.Append(" GROUP BY EVENTHISTORY.EVENTCODE")
                command = New System.Data.OleDb.OleDbCommand(sql.ToString, connection, transaction)
                reader = command.ExecuteReader(CommandBehavior.SingleResult)
                While reader.Read
                    evCodeList.Add(CInt(reader("EVENTCODE")))
                    resolList.Add(CInt(reader("ERRORVALUERESOL")))
                End While
                reader.Close()
                command.Dispose()

                ' from 1.24 switch is removed
                If _sFromVersion < "1.24" Then
                    sql.Length = 0
                    ' Class 2 events take the larger of their maximum set and maximum reset
                    ' resolution. For example, set max 3 and reset max 5 adds 5; on a tie the set
                    ' value is used.
                    sql.Append("SELECT MAX(SWITCHRESULTPOINT.SETERRORVALUERESOL) AS SETERRORVALUERESOL, MAX(SWITCHRESULTPOINT.RESETERRORVALUERESOL) AS RESETERRORVALUERESOL, EVENTHISTORY.EVENTCODE ")
                    sql.Append("FROM CALPROCEDUREHISTORY INNER JOIN EVENTHISTORY ON CALPROCEDUREHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE ")
                    sql.Append("INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE ")
                    sql.Append("INNER JOIN SWITCHRESULTPOINT ON CALREPEATHISTORY.CODE = SWITCHRESULTPOINT.REPEATCODE ")
                    sql.Append(" WHERE EVENTHISTORY.EVENTCLASSCODE = 2 GROUP BY EVENTHISTORY.EVENTCODE")
                    command = New System.Data.OleDb.OleDbCommand(sql.ToString, connection, transaction)
                    reader = command.ExecuteReader(CommandBehavior.SingleResult)
                    While reader.Read
                        evCodeList.Add(CInt(reader("EVENTCODE")))
                        If CInt(reader("SETERRORVALUERESOL")) >= CInt(reader("RESETERRORVALUERESOL")) Then
                            resolList.Add(CInt(reader("SETERRORVALUERESOL")))
                        Else
                            resolList.Add(CInt(reader("RESETERRORVALUERESOL")))
                        End If
                    End While
                    reader.Close()
                    command.Dispose()
                End If

                ' Updates only when both lists are non-empty and of equal length, since the loop
                ' indexes both by the same position.
                If evCodeList.Count > 0 AndAlso resolList.Count > 0 AndAlso evCodeList.Count = resolList.Count Then
                    For ind As Integer = 0 To evCodeList.Count - 1
                        ' A failing UPDATE for one event is ignored so the remaining events are
                        ' still written.
                        Try
                            sql.Length = 0
                            sql.Append("UPDATE CALPROCEDUREHISTORY SET ")
                            sql.Append("ERRORRESOLUTION = ")
                            sql.Append(CStr(resolList.Item(ind)))
                            sql.Append(" WHERE EVENTCODE = ")
                            sql.Append(CStr(evCodeList.Item(ind)))
                            ExecuteConversionSentence(sql.ToString, connection, transaction)
                        Catch excp As Exception
                        End Try
                    Next
                End If
                'changing values for functional point with values higher than 6
                'that must be rejected
                sql.Length = 0
                ' Caps history resolution at 6 after the per-event values are written, so an event
                ' whose maximum was 9 ends with 6. Running it before the loop would let values
                ' above 6 back in.
                sql.Append("UPDATE CALPROCEDUREHISTORY SET ERRORRESOLUTION = 6 WHERE ERRORRESOLUTION > 6")
                ExecuteConversionSentence(sql.ToString, connection, transaction)
            Catch exc As Exception
            End Try

            ' Copying to CALPROCEDURE happens only for sources below "1.24", and only with the
            ' same aligned, non-empty lists.
            If _sFromVersion < "1.24" AndAlso evCodeList.Count > 0 AndAlso resolList.Count > 0 AndAlso evCodeList.Count = resolList.Count Then
                'Get position/device (to compare) and evcodeList

                Dim procCodeList As New ArrayList
                ' Parallel like the event lists; a procedure code may be added more than once, and
                ' the last UPDATE for it then decides its value.
                Dim procResolList As New ArrayList
                'get position
                sql.Length = 0
                ' For each procedure, takes the latest EVENTCODE among events whose position
                ' function is the procedure's function. Grouping also by class gives one row per
                ' class below 3, and each row is matched against the gathered event codes.
                sql.Append("SELECT MAX(EVENTHISTORY.EVENTCODE) AS EVENTCODE, CALPROCEDURE.CODE ")
                sql.Append("FROM CALPROCEDURE INNER JOIN ")
                sql.Append("FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE INNER JOIN ")
                sql.Append("EVENTHISTORY ON FUNC.FUNCCODE = EVENTHISTORY.POSFUNCCODE ")
                sql.Append("WHERE EVENTHISTORY.EVENTCLASSCODE < 3 ")
                sql.Append("GROUP BY CALPROCEDURE.CODE, EVENTHISTORY.EVENTCLASSCODE")
                command = New System.Data.OleDb.OleDbCommand(sql.ToString, connection, transaction)
                reader = command.ExecuteReader(CommandBehavior.SingleResult)

                While reader.Read
                    ' Scans every gathered event code for each reader row; a match hands that
                    ' event's resolution to the procedure code.
                    For ind As Integer = 0 To evCodeList.Count - 1
                        If CInt(reader("EVENTCODE")) = CInt(evCodeList.Item(ind)) Then
                            procCodeList.Add(CInt(reader("CODE")))
                            procResolList.Add(resolList.Item(ind))
                        End If
                    Next
                End While
                reader.Close()
                command.Dispose()

                'get device
                sql.Length = 0
                ' Second pass joins on DEVFUNCCODE, so procedures on device functions receive the
                ' resolution of their latest device event.
                sql.Append("SELECT MAX(EVENTHISTORY.EVENTCODE) AS EVENTCODE, CALPROCEDURE.CODE ")
                sql.Append("FROM CALPROCEDURE INNER JOIN ")
                sql.Append("FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE INNER JOIN ")
                sql.Append("EVENTHISTORY ON FUNC.FUNCCODE = EVENTHISTORY.DEVFUNCCODE ")
                sql.Append("WHERE EVENTHISTORY.EVENTCLASSCODE < 3 ")
                sql.Append("GROUP BY CALPROCEDURE.CODE, EVENTHISTORY.EVENTCLASSCODE")
                command = New System.Data.OleDb.OleDbCommand(sql.ToString, connection, transaction)
                reader = command.ExecuteReader(CommandBehavior.SingleResult)

                While reader.Read
                    For ind As Integer = 0 To evCodeList.Count - 1
                        If CInt(reader("EVENTCODE")) = CInt(evCodeList.Item(ind)) Then
                            procCodeList.Add(CInt(reader("CODE")))
                            procResolList.Add(resolList.Item(ind))
                            ' Stops at the first matching event code, so each device row adds at
                            ' most one entry.
                            Exit For
                        End If
                    Next
                End While
                reader.Close()
                command.Dispose()
                ' Same alignment guard as for the history update.
                If procCodeList.Count > 0 AndAlso procResolList.Count > 0 AndAlso procCodeList.Count = procResolList.Count Then
                    For ind As Integer = 0 To procCodeList.Count - 1
                        Try

                            sql.Length = 0
                            sql.Append("UPDATE CALPROCEDURE SET ")
                            sql.Append("ERRORRESOLUTION = ")
                            sql.Append(CStr(procResolList.Item(ind)))
                            sql.Append(" WHERE CODE = ")
                            sql.Append(CStr(procCodeList.Item(ind)))
                            ExecuteConversionSentence(sql.ToString, connection, transaction)
                        Catch excp As Exception
                        End Try
                    Next
                End If
                'changing values for functional point with values higher than 6
                'that must be rejected
                sql.Length = 0
                ' Same cap of 6, applied to procedures after their values are copied.
                sql.Append("UPDATE CALPROCEDURE SET ERRORRESOLUTION = 6 WHERE ERRORRESOLUTION > 6")
                ExecuteConversionSentence(sql.ToString, connection, transaction)
            End If

            ' update WI procedures too.
            UpdateWIProcedureErrorResolution(connection, transaction)
        End If
        _errorResolutionsConverted = True
    End Sub

#End Region

#Region "Update WI error error resolution"

    ''' <summary>
    ''' Runs the same logic twice. Pass 0 updates CALPROCEDURE keyed by CODE, and pass 1 updates
    ''' CALPROCEDUREHISTORY keyed by EVENTCODE. Each pass reads the selected rows, computes one
    ''' resolution from SCALEREJECTIFERROR1..10, then writes SCALEREJECTIFERRORRESOLUTION.
    ''' </summary>
    Private Sub UpdateWIProcedureErrorResolution(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sql As New Text.StringBuilder
        Dim command As IDbCommand = Nothing
        Dim reader As IDataReader = Nothing

        Try

            For index As Integer = 0 To 1

                sql.Length = 0
                If index = 0 Then
                    sql.Append("SELECT CALPROCEDURE.CODE, ")
                    sql.Append("CALPROCEDURE.SCALEREJECTIFERROR1, CALPROCEDURE.SCALEREJECTIFERROR2, ") _
                        .Append(" CALPROCEDURE.SCALEREJECTIFERROR3, ") _
                        .Append(" CALPROCEDURE.SCALEREJECTIFERROR4, ") _
                        .Append(" CALPROCEDURE.SCALEREJECTIFERROR5,")
                    sql.Append("CALPROCEDURE.SCALEREJECTIFERROR6, CALPROCEDURE.SCALEREJECTIFERROR7, ") _
                        .Append(" CALPROCEDURE.SCALEREJECTIFERROR8, ") _
                        .Append(" CALPROCEDURE.SCALEREJECTIFERROR9, ") _
                        .Append(" CALPROCEDURE.SCALEREJECTIFERROR10 ")

                    ' Selects procedures of class 3 functions, plus any procedure whose stored
                    ' resolution equals Int32.MaxValue (2147483647), whatever its class.
                    sql.Append("FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ") _
                        .Append("WHERE (FUNC.EVENTCLASSCODE = 3) ")
                    sql.Append("OR (CALPROCEDURE.SCALEREJECTIFERRORRESOLUTION = 2147483647)")
                Else
                    sql.Append("SELECT CALPROCEDUREHISTORY.EVENTCODE, ")
                    sql.Append("CALPROCEDUREHISTORY.SCALEREJECTIFERROR1, CALPROCEDUREHISTORY.SCALEREJECTIFERROR2, ") _
                        .Append(" CALPROCEDUREHISTORY.SCALEREJECTIFERROR3, ") _
                        .Append(" CALPROCEDUREHISTORY.SCALEREJECTIFERROR4, ") _
                        .Append(" CALPROCEDUREHISTORY.SCALEREJECTIFERROR5,")
                    sql.Append("CALPROCEDUREHISTORY.SCALEREJECTIFERROR6, CALPROCEDUREHISTORY.SCALEREJECTIFERROR7, ") _
                        .Append(" CALPROCEDUREHISTORY.SCALEREJECTIFERROR8, ") _
                        .Append(" CALPROCEDUREHISTORY.SCALEREJECTIFERROR9, ") _
                        .Append(" CALPROCEDUREHISTORY.SCALEREJECTIFERROR10 ")

                    ' History rows are selected by the class of their event rather than of their
                    ' function.
                    sql.Append("FROM EVENTHISTORY INNER JOIN CALPROCEDUREHISTORY ON EVENTHISTORY.EVENTCODE = CALPROCEDUREHISTORY.EVENTCODE ") _
                        .Append("WHERE (EVENTHISTORY.EVENTCLASSCODE = 3) ")
                    sql.Append("OR (CALPROCEDUREHISTORY.SCALEREJECTIFERRORRESOLUTION = 2147483647)")
                End If
                command = New System.Data.OleDb.OleDbCommand(sql.ToString, connection, transaction)
                reader = command.ExecuteReader(CommandBehavior.SingleResult)
                ' New lists for each pass, so the second pass never writes codes read by the
                ' first.
                Dim evCodeList As New ArrayList
                Dim resolList As New ArrayList
                While reader.Read
                    ' A row that throws is skipped before anything is added, which keeps the two
                    ' lists aligned.
                    Try
                        ' Starts at 0, so a row whose ten limits are all null is written with
                        ' resolution 0.
                        Dim resolution As Integer = 0
                        Dim codeOrEventCode As Integer

                        If index = 0 Then
                            codeOrEventCode = CInt(reader("CODE"))
                        Else
                            codeOrEventCode = CInt(reader("EVENTCODE"))
                        End If

                        ' Builds the names SCALEREJECTIFERROR1 through SCALEREJECTIFERROR10 and
                        ' keeps the largest Resolution among the non-null values.
                        For scaleIndex As Integer = 1 To 10
                            Dim fieldName As String = "SCALEREJECTIFERROR" & scaleIndex.ToString.Trim
                            If Not IsDBNull(reader(fieldName)) Then
                                ' The Value is built from the double's default text form with
                                ' Value.UseAwayFromZeroRounding, and its Resolution is what enters
                                ' the maximum.
                                Dim valueDef As New Value(ReadDb.GetDouble(reader, fieldName).ToString,
                                                          Value.UseAwayFromZeroRounding)
                                resolution = Math.Max(resolution, valueDef.Resolution)
                            End If
                        Next

                        evCodeList.Add(codeOrEventCode)
                        resolList.Add(resolution)
                    Catch ex As Exception
                    End Try
                End While
                ' Closed here so the updates below do not run while this pass's reader is still
                ' open on the connection.
                If Not reader.IsClosed Then
                    reader.Close()
                End If
                command.Dispose()
                If evCodeList.Count > 0 AndAlso resolList.Count > 0 AndAlso evCodeList.Count = resolList.Count Then
                    ' ind advances with the For Each, so resolList.Item(ind) pairs with the
                    ' current code.
                    Dim ind As Integer = 0
                    For Each evCode As Integer In evCodeList
                        Try
                            sql.Length = 0
                            sql.Append("UPDATE ")
                            If index = 0 Then
                                sql.Append("CALPROCEDURE")
                            Else
                                sql.Append("CALPROCEDUREHISTORY")
                            End If

                            ' The integer from resolList is appended straight into the SQL text.
                            sql.Append(" SET SCALEREJECTIFERRORRESOLUTION = ")
                            sql.Append(resolList.Item(ind))
                            sql.Append(" WHERE ")
                            If index = 0 Then
                                sql.Append("CODE = ")
                            Else
                                sql.Append("EVENTCODE = ")
                            End If
                            sql.Append(evCode)

                            ExecuteConversionSentence(sql.ToString, connection, transaction)
                        Catch ex As Exception
                        End Try

                        ind += 1
                    Next
                End If

            Next
        Catch ex As Exception
        Finally
            ' Cleanup covers the reader and command of the last pass, or of a pass cut short by an
            ' exception that the outer Catch swallows.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If reader IsNot Nothing Then
                reader.Dispose()
            End If
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "Copy WO from Position to Procedure"
    ''' <summary>
    ''' Collects seven status labels in a fixed order: open, delivered, completed, cancelled,
    ''' failed, not available and done. Each is looked up by key with an English text beside it. The
    ''' list is passed with the connection and transaction to the _convertWoStructure delegate,
    ''' which performs the conversion.
    ''' </summary>
    Private Sub WorkOrderStructureConversion(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        'only to extract existing WO codes and maybe statuses convert will be done outside, but I need here WO imports
        'I also need procedure selection
        Dim statusTexts As New List(Of String)
        statusTexts.Add(uiText.GetUniversalText("WOSTATUS_Open", "Open"))
        statusTexts.Add(uiText.GetUniversalText("WOSTATUS_Delivered", "Delivered"))
        statusTexts.Add(uiText.GetUniversalText("WOSTATUS_Completed", "Completed"))
        statusTexts.Add(uiText.GetUniversalText("WOSTATUS_Cancelled", "Cancelled"))
        statusTexts.Add(uiText.GetUniversalText("WOSTATUS_Failed", "Failed"))
        statusTexts.Add(uiText.GetUniversalText("WOSTATUS_NotAvailable", "Not Available"))
        statusTexts.Add(uiText.GetUniversalText("WOSTATUS_Done", "Done"))

        ' Invoking a delegate that was never assigned throws, so _convertWoStructure must be set
        ' before this runs; the delegate receives the labels in the order they were added.
        _convertWoStructure.Invoke(connection, transaction, statusTexts)

    End Sub

    'Inline with CR 500241
    Private Sub CopyWorkOrderNumberFromPositionToProcedure(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        ' Runs two updates in this order. First, active procedures take the work order of the
        ' position their function belongs to. Then procedures on device functions take the number
        ' from the procedure on the position function joined to them through JOINT, which the
        ' first update has just filled.
        Dim sql As New Text.StringBuilder
        'check the work order with the position to pick up the wo number of any active procedures
        sql.Length = 0
        With sql
            ' When IsOracle is true, a correlated subquery is used because that dialect has no
            ' UPDATE ... FROM; otherwise the SQL Server style UPDATE ... FROM join is used.
            If ValleRo.Helpers.IsOracle Then
                .Append("UPDATE CALPROCEDURE SET WORKORDERNUMBER = (SELECT DISTINCT POSITION.WORKORDER FROM POSITION INNER JOIN ")
                .Append("FUNC ON POSITION.POSCODE = FUNC.POSCODE INNER JOIN CALPROCEDURE CP1 ON FUNC.FUNCCODE = CP1.FUNCCODE ")
                .Append("WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1) ")
                ' WHERE EXISTS repeats the subquery, so rows with no matching position keep their
                ' current WORKORDERNUMBER instead of being set to null.
                .Append("WHERE EXISTS (SELECT DISTINCT POSITION.WORKORDER FROM POSITION INNER JOIN ")
                .Append("FUNC ON POSITION.POSCODE = FUNC.POSCODE INNER JOIN CALPROCEDURE CP1 ON FUNC.FUNCCODE = CP1.FUNCCODE ")
                .Append("WHERE FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1)")
            Else
                ' CP1 is a second reference to the target table; joining it on CODE applies the
                ' active filter and the FUNC join to the row being updated.
                .Append("UPDATE CALPROCEDURE SET WORKORDERNUMBER = POSITION.WORKORDER FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE ")
                .Append("INNER JOIN CALPROCEDURE AS CP1 ON FUNC.FUNCCODE = CP1.FUNCCODE WHERE CP1.ISACTIVE = 1 AND CP1.CODE = CALPROCEDURE.CODE")
            End If

        End With
        ExecuteConversionSentence(sql.ToString, connection, transaction)

        sql.Length = 0
        With sql
            If ValleRo.Helpers.IsOracle Then
                ' JOINT links a position function (POSFUNCCODE) to a device function
                ' (DEVFUNCCODE). The procedure on the device function F2 receives the number of
                ' procedure CP1 on the position side.
                .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERNUMBER = (SELECT DISTINCT CP1.WORKORDERNUMBER FROM CALPROCEDURE CP1 INNER JOIN ")
                .Append("FUNC F1 ON CP1.FUNCCODE = F1.FUNCCODE INNER JOIN ")
                .Append("JOINT ON F1.FUNCCODE = JOINT.POSFUNCCODE INNER JOIN ")
                .Append("FUNC F2 ON JOINT.DEVFUNCCODE = F2.FUNCCODE WHERE ")
                .Append("F2.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1) ")
                .Append("WHERE EXISTS (SELECT DISTINCT CP1.WORKORDERNUMBER FROM CALPROCEDURE CP1 INNER JOIN ")
                .Append("FUNC F1 ON CP1.FUNCCODE = F1.FUNCCODE INNER JOIN ")
                .Append("JOINT ON F1.FUNCCODE = JOINT.POSFUNCCODE INNER JOIN ")
                .Append("FUNC F2 ON JOINT.DEVFUNCCODE = F2.FUNCCODE WHERE ")
                .Append("F2.FUNCCODE = CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1)")
            Else
                ' In this form only the target procedure must be active; the source CP1 is read
                ' whether active or not.
                .Append("UPDATE CALPROCEDURE SET CALPROCEDURE.WORKORDERNUMBER = CP1.WORKORDERNUMBER FROM CALPROCEDURE AS CP1 INNER JOIN ")
                .Append("FUNC AS F1 ON CP1.FUNCCODE = F1.FUNCCODE INNER JOIN ")
                .Append("JOINT ON F1.FUNCCODE = JOINT.POSFUNCCODE INNER JOIN ")
                .Append("FUNC AS F2 ON JOINT.DEVFUNCCODE = F2.FUNCCODE INNER JOIN ")
                .Append("CALPROCEDURE ON F2.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE CALPROCEDURE.ISACTIVE = 1")
            End If
        End With

        ' Runs after the first statement, so the position-side numbers it copies are already in
        ' place.
        ExecuteConversionSentence(sql.ToString, connection, transaction)
    End Sub
#End Region

End Class

#Region "Support classes for DB and tests conversion"


#End Region
