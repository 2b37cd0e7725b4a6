' Builds the list of report variables for a certificate template from the column layout of six
' result queries, then appends a fixed set of extra variable names. An exclusion list is read
' first, and its names are dropped from the columns of every query. Each query adds one RecordObj
' per remaining column, holding the first row's value when a row exists and a placeholder chosen
' by type when none does. Fixed string variables with empty values follow, then the checklist
' variables from GetCheckListTotalVariables, and the combined list is returned as a RecordObj
' array. The command objects are fields of the component, so this method sets their connection and
' parameters on each call before it runs them.
Imports ValleRo.BxData
Imports ValleRo.RenleRo

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

#Region "Report dependent methods according to action plans of variables"
    ''' <summary>
    ''' Returns variables in a fixed order: regular, average regular, switch, average switch, scale
    ''' and checklist columns, then the fixed extras, then whatever GetCheckListTotalVariables adds.
    ''' resObj supplies RepeatCode for the per-type result queries and EventCode plus AsFound for
    ''' the two average queries. Each reader is opened, read, drained and closed before the next
    ''' command is executed, so at most one of these readers is open at any point.
    ''' </summary>
    Public Function GetDummyCertificateResults(ByVal dataConnection As ValleRo.IDataConnection, ByVal resObj As Result) As RecordObj() Implements ValleRo.IReportServices.GetDummyCertificateResults
        ' Collects every RecordObj in insertion order; at the end it is replaced by the list
        ' GetCheckListTotalVariables returns, and that list is what gets converted.
        Dim vars As New ArrayList
        ' One reader variable serves all six queries in turn; every reader it points to is closed
        ' before the variable takes the next ExecuteReader result.
        Dim dummyIR As IDataReader
        ' Placeholder for a column when its query returns no row; the Select Case below assigns it
        ' on every branch, so no value carries over from one column to the next.
        Dim defaultValue As Object
        ' Column names to leave out of every query below; it is filled once from ReadExcludeVars
        ' and is only read with Contains after that.
        Dim excludedVars As New ArrayList

        'get excluded variables 
        cmdSelectExcludeVars.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' The exclusion query takes twelve table-name parameters, TABLENAME and TABLENAME1 to
        ' TABLENAME11; only the first three receive table names here.
        CType(cmdSelectExcludeVars.Parameters("TABLENAME"), IDataParameter).Value = "REGULARRESULTPOINT"
        CType(cmdSelectExcludeVars.Parameters("TABLENAME1"), IDataParameter).Value = "SWITCHRESULTPOINT"
        CType(cmdSelectExcludeVars.Parameters("TABLENAME2"), IDataParameter).Value = "SCALERESULTPOINT"
        ' The remaining nine slots, TABLENAME3 to TABLENAME11, are set to DBNull instead of being
        ' left as they were, so a table name left on the shared command by an earlier call cannot
        ' carry over into this one.
        CType(cmdSelectExcludeVars.Parameters("TABLENAME3"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME4"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME5"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME6"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME7"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME8"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME9"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME10"), IDataParameter).Value = System.DBNull.Value
        CType(cmdSelectExcludeVars.Parameters("TABLENAME11"), IDataParameter).Value = System.DBNull.Value

        ' ReadExcludeVars turns the open reader into the list used by every Contains check below,
        ' so a name listed here disappears from all six queries, including the average and
        ' checklist ones, not only from the three tables named above. ArrayList.Contains compares
        ' with Equals, so for string entries a match must be exact, including case.
        excludedVars = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))

        'regular results
        cmdSelectRegularResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' The per-type result queries are keyed by resObj.RepeatCode; the two average queries
        ' further down use EventCode and AsFound instead.
        CType(cmdSelectRegularResult.Parameters("CODE"), IDataParameter).Value = resObj.RepeatCode
        ' SingleResult tells the provider that one result set is expected; only the first row of
        ' it is used below.
        dummyIR = cmdSelectRegularResult.ExecuteReader(CommandBehavior.SingleResult)

        ' i is the column index shared by every loop in the method; it starts at 0 here and is set
        ' back to 0 before each later query and before each second pass over the columns.
        Dim i As Integer = 0
        ' recCount is recomputed for every query; the value left by the checklist query is also
        ' passed to each fixed extra variable and to GetCheckListTotalVariables.
        Dim recCount As Integer
        ' Read moves to the first row and returns False when the query has none. Both branches
        ' still walk the columns, because FieldCount, GetName and GetFieldType describe the result
        ' schema and work without a current row, so the variable names do not depend on whether
        ' data exists.
        If dummyIR.Read Then
            recCount = 0 ' this is for getting record count
            ' First pass only counts the columns that survive the exclusion list; the count has to
            ' be known before any RecordObj is built, because every RecordObj of this query
            ' receives it.
            While i < dummyIR.FieldCount
                'exclude variables on Action Plan.
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Two is added to the surviving column count. Example: a reader with 12 columns of
            ' which 3 are excluded gives 9 + 2 = 11, and 11 is passed to every RecordObj built
            ' from this query.
            recCount = recCount + 2

            ' Second pass starts again from column 0 to build the records, using the same
            ' exclusion test as the count, so the number of records added equals recCount minus 2.
            i = 0
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    Dim vr As RecordObj
                    ' Each surviving column becomes a variable in the
                    ' Calibration_Points.Process_Instruments group, typed by the provider's field
                    ' type and holding the first row's GetValue result, which is DBNull.Value for
                    ' a null cell.
                    vr = New RecordObj("Calibration_Points.Process_Instruments", dummyIR.GetName(i), dummyIR.GetFieldType(i), dummyIR.GetValue(i), recCount)
                    vars.Add(vr)
                End If
                i = i + 1

            End While
        Else

            ' No row came back, so the same count is taken from the schema alone; recCount
            ' therefore comes out the same whether or not the query found data.
            recCount = 0 ' this is for getting record count
            While i < dummyIR.FieldCount
                'exclude variables on Action Plan.
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Same plus two as in the row branch, e.g. 4 surviving columns give 6.
            recCount = recCount + 2

            ' Reset so the placeholder pass visits the columns from the first one again.
            i = 0
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    ' GetFieldType returns the .NET type the provider maps the column to, and
                    ' ToString gives its full name such as System.Double, which is the text the
                    ' Case labels compare against.
                    Select Case dummyIR.GetFieldType(i).ToString
                        ' Numeric columns of the listed types get the Integer 123, so a Decimal
                        ' column carries a boxed Integer as its value while its RecordObj still
                        ' records System.Decimal as the field type.
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            defaultValue = 123
                        ' Boolean and Byte columns both get the Integer 1.
                        Case "System.Boolean", "System.Byte"
                            defaultValue = 1
                        ' DateTime columns get the current time, read separately for each such
                        ' column at the moment the loop reaches it.
                        Case "System.DateTime"
                            defaultValue = System.DateTime.Now
                        ' Any type not named above, for example System.String, System.Int64,
                        ' System.Int16 or System.Single, falls through to this text placeholder.
                        Case Else
                            defaultValue = "-Text-" 'not String Empty for excel cells
                    End Select
                    Dim vr As RecordObj
                    ' Group name and field type are the same as in the row branch and only the
                    ' value differs, so the variable set handed to the report does not change when
                    ' the query has no data.
                    vr = New RecordObj("Calibration_Points.Process_Instruments", dummyIR.GetName(i), dummyIR.GetFieldType(i), defaultValue, recCount)

                    vars.Add(vr)
                End If
                i = i + 1
            End While

        End If
        ' Any further rows are read and discarded so the reader is at the end of its result before
        ' Close; only the first row ever feeds a variable.
        While dummyIR.Read
            'skip all
        End While
        ' The regular reader is closed before any average command is executed.
        dummyIR.Close()
        ' Cleared here and then reassigned by whichever average command runs next.
        dummyIR = Nothing

        'Average Regular Results
        If ValleRo.Helpers.IsOracle Then
            ' ORA-01811, aggregate on Date on Oracle
            cmdSelectAverageRegularResultOracle.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' The Oracle-specific command takes the same two parameters as the general one below,
            ' so either branch leaves dummyIR reading the average result for the same EventCode
            ' and AsFound.
            CType(cmdSelectAverageRegularResultOracle.Parameters("EVENTCODE"), IDataParameter).Value = resObj.EventCode
            CType(cmdSelectAverageRegularResultOracle.Parameters("ASFOUND"), IDataParameter).Value = resObj.AsFound
            dummyIR = cmdSelectAverageRegularResultOracle.ExecuteReader(CommandBehavior.SingleResult)
        Else
            cmdSelectAverageRegularResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' Parameters are looked up by the names EVENTCODE and ASFOUND on both commands; the
            ' names used here must match those defined on each command.
            CType(cmdSelectAverageRegularResult.Parameters("EVENTCODE"), IDataParameter).Value = resObj.EventCode
            CType(cmdSelectAverageRegularResult.Parameters("ASFOUND"), IDataParameter).Value = resObj.AsFound
            dummyIR = cmdSelectAverageRegularResult.ExecuteReader(CommandBehavior.SingleResult)
        End If

        ' Reset because i was left at FieldCount by the last loop of the regular query.
        i = 0
        ' Same pattern as the regular query: first-row values if a row exists, otherwise typed
        ' placeholders. The averaged columns go into the same Process_Instruments group as the
        ' regular columns, and no check is made for a name already in vars, so a column name
        ' returned by both queries is added twice.
        If dummyIR.Read Then
            recCount = 0 ' this is for getting record count
            While i < dummyIR.FieldCount
                'exclude variables on Action Plan.
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' recCount now reflects only the average reader's surviving columns; the regular
            ' query's count is overwritten and not used again.
            recCount = recCount + 2

            ' Start the build pass over the average columns from the first column.
            i = 0
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    Dim vr As RecordObj
                    ' Values come from the first row of the average result; further rows are
                    ' skipped below.
                    vr = New RecordObj("Calibration_Points.Process_Instruments", dummyIR.GetName(i), dummyIR.GetFieldType(i), dummyIR.GetValue(i), recCount)
                    vars.Add(vr)
                End If
                i = i + 1
            End While
        Else

            ' Schema-only count for an average query that returned no row.
            recCount = 0 ' this is for getting record count
            While i < dummyIR.FieldCount
                'exclude variables on Action Plan.
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Same plus two, e.g. 3 surviving columns give 5.
            recCount = recCount + 2

            ' Start the placeholder pass over the average columns from the first column.
            i = 0
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    ' Placeholders are chosen from the full type name exactly as for the regular
                    ' query.
                    Select Case dummyIR.GetFieldType(i).ToString
                        ' Integer 123 for these numeric types.
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            defaultValue = 123
                        ' Integer 1 for Boolean and Byte.
                        Case "System.Boolean", "System.Byte"
                            defaultValue = 1
                        ' Current time, read per column.
                        Case "System.DateTime"
                            defaultValue = System.DateTime.Now
                        ' Unlisted types get the text placeholder.
                        Case Else
                            defaultValue = "-Text-" 'not String Empty for excel cells
                    End Select
                    Dim vr As RecordObj
                    ' Placeholder variables for averages also go into the Process_Instruments
                    ' group.
                    vr = New RecordObj("Calibration_Points.Process_Instruments", dummyIR.GetName(i), dummyIR.GetFieldType(i), defaultValue, recCount)

                    vars.Add(vr)
                End If
                i = i + 1
            End While

        End If
        ' Remaining rows of the average result are read through and discarded before closing.
        While dummyIR.Read
            'skip all
        End While
        ' dummyIR is not set to Nothing here; the next ExecuteReader call simply reassigns it.
        dummyIR.Close()


        'switch results
        cmdSelectSwitchResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' Switch results are keyed by RepeatCode like the regular and scale queries; their columns
        ' go into the Calibration_Points.Switches group.
        CType(cmdSelectSwitchResult.Parameters("CODE"), IDataParameter).Value = resObj.RepeatCode
        dummyIR = cmdSelectSwitchResult.ExecuteReader(CommandBehavior.SingleResult)

        ' Reset because the average loops left i at that reader's FieldCount.
        i = 0
        ' A row gives real first-row values, no row gives typed placeholders; the variable names
        ' come from the switch result schema in both cases.
        If dummyIR.Read Then
            recCount = 0 ' this is for getting record count
            ' Counting pass over the switch columns, using the same exclusion list as the other
            ' queries.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Example: 6 switch columns with none excluded give recCount 8 for every switch
            ' variable.
            recCount = recCount + 2

            ' Build pass restarts from column 0.
            i = 0
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    Dim vr As RecordObj
                    ' First-row value of a switch column, stored in the Switches group.
                    vr = New RecordObj("Calibration_Points.Switches", dummyIR.GetName(i), dummyIR.GetFieldType(i), dummyIR.GetValue(i), recCount)
                    vars.Add(vr)
                End If
                i = i + 1
            End While
        Else

            ' No switch row, so the count again comes from the schema.
            recCount = 0 ' this is for getting record count
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Plus two, matching the row branch.
            recCount = recCount + 2

            ' Placeholder pass restarts from column 0.
            i = 0
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    ' Same type-name mapping as for the process queries: 123, 1, the current time
                    ' or the text placeholder.
                    Select Case dummyIR.GetFieldType(i).ToString
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            defaultValue = 123
                        Case "System.Boolean", "System.Byte"
                            defaultValue = 1
                        Case "System.DateTime"
                            defaultValue = System.DateTime.Now
                        Case Else
                            defaultValue = "-Text-" 'not String Empty for excel cells
                    End Select
                    Dim vr As RecordObj
                    ' Placeholder switch variable with the column's field type and this query's
                    ' recCount.
                    vr = New RecordObj("Calibration_Points.Switches", dummyIR.GetName(i), dummyIR.GetFieldType(i), defaultValue, recCount)

                    vars.Add(vr)
                End If
                i = i + 1
            End While

        End If
        ' Extra switch rows are discarded so only the first row counts.
        While dummyIR.Read
            'skip all
        End While
        ' Switch reader closed before the average switch command is executed.
        dummyIR.Close()

        'average switch results 
        If ValleRo.Helpers.IsOracle Then
            ' ORA-01811, aggregate on Date on Oracle
            cmdSelectAverageSwitchResultOracle.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' Oracle variant of the average switch query, taking the same EVENTCODE and ASFOUND
            ' values as the general command.
            CType(cmdSelectAverageSwitchResultOracle.Parameters("EVENTCODE"), IDataParameter).Value = resObj.EventCode
            CType(cmdSelectAverageSwitchResultOracle.Parameters("ASFOUND"), IDataParameter).Value = resObj.AsFound
            dummyIR = cmdSelectAverageSwitchResultOracle.ExecuteReader(CommandBehavior.SingleResult)
        Else
            cmdSelectAverageSwitchResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' General average switch command; EventCode and AsFound select the rows to average,
            ' not RepeatCode.
            CType(cmdSelectAverageSwitchResult.Parameters("EVENTCODE"), IDataParameter).Value = resObj.EventCode
            CType(cmdSelectAverageSwitchResult.Parameters("ASFOUND"), IDataParameter).Value = resObj.AsFound
            dummyIR = cmdSelectAverageSwitchResult.ExecuteReader(CommandBehavior.SingleResult)
        End If

        ' Reset after the switch loops left i at that reader's FieldCount.
        i = 0
        ' Averaged switch columns are added to the Switches group after the plain switch columns,
        ' without checking for names already present.
        If dummyIR.Read Then
            recCount = 0 ' this is for getting record count
            ' Counting pass over the average switch columns.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Plus two; this overwrites the switch query's recCount.
            recCount = recCount + 2

            i = 0
            ' Build pass from the first average switch column.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    Dim vr As RecordObj
                    ' First-row value of the average switch result.
                    vr = New RecordObj("Calibration_Points.Switches", dummyIR.GetName(i), dummyIR.GetFieldType(i), dummyIR.GetValue(i), recCount)
                    vars.Add(vr)
                End If
                i = i + 1
            End While
        Else

            ' Schema-only count when the average switch query returns no row.
            recCount = 0 ' this is for getting record count
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Plus two, as in every other branch.
            recCount = recCount + 2

            i = 0
            ' Placeholder pass from the first column.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    ' Type-name mapping as above; unlisted types get the text placeholder.
                    Select Case dummyIR.GetFieldType(i).ToString
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            defaultValue = 123
                        Case "System.Boolean", "System.Byte"
                            defaultValue = 1
                        Case "System.DateTime"
                            defaultValue = System.DateTime.Now
                        Case Else
                            defaultValue = "-Text-" 'not String Empty for excel cells
                    End Select
                    Dim vr As RecordObj
                    ' Placeholder average switch variable in the Switches group.
                    vr = New RecordObj("Calibration_Points.Switches", dummyIR.GetName(i), dummyIR.GetFieldType(i), defaultValue, recCount)

                    vars.Add(vr)
                End If
                i = i + 1
            End While

        End If
        ' Discard remaining average switch rows.
        While dummyIR.Read
            'skip all
        End While
        ' Closed before the scale command is executed.
        dummyIR.Close()
        'scale results
        cmdSelectScaleResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' Scale results use RepeatCode and fill the Calibration_Points.Weighing_Instruments group.
        CType(cmdSelectScaleResult.Parameters("CODE"), IDataParameter).Value = resObj.RepeatCode
        dummyIR = cmdSelectScaleResult.ExecuteReader(CommandBehavior.SingleResult)

        ' Reset after the average switch loops.
        i = 0
        ' First-row values if the scale query has a row, placeholders otherwise.
        If dummyIR.Read Then
            recCount = 0 ' this is for getting record count
            ' Counting pass over the scale columns.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Plus two; e.g. 10 scale columns with 2 excluded give 10.
            recCount = recCount + 2

            i = 0
            ' Build pass from the first scale column.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    Dim vr As RecordObj
                    ' First-row value of a scale column in the Weighing_Instruments group.
                    vr = New RecordObj("Calibration_Points.Weighing_Instruments", dummyIR.GetName(i), dummyIR.GetFieldType(i), dummyIR.GetValue(i), recCount)
                    vars.Add(vr)
                End If
                i = i + 1
            End While
        Else

            ' Schema-only count when the scale query returns no row.
            recCount = 0 ' this is for getting record count
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' Plus two, matching the row branch.
            recCount = recCount + 2

            i = 0
            ' Placeholder pass from the first scale column.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    ' Type-name mapping as above.
                    Select Case dummyIR.GetFieldType(i).ToString
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            defaultValue = 123
                        Case "System.Boolean", "System.Byte"
                            defaultValue = 1
                        Case "System.DateTime"
                            defaultValue = System.DateTime.Now
                        Case Else
                            defaultValue = "-Text-" 'not String Empty for excel cells
                    End Select
                    Dim vr As RecordObj
                    ' Placeholder scale variable in the Weighing_Instruments group.
                    vr = New RecordObj("Calibration_Points.Weighing_Instruments", dummyIR.GetName(i), dummyIR.GetFieldType(i), defaultValue, recCount)

                    vars.Add(vr)
                End If
                i = i + 1
            End While

        End If
        ' Discard remaining scale rows.
        While dummyIR.Read
            'skip all
        End While
        ' Scale reader closed before the checklist command is executed.
        dummyIR.Close()
        'checklist results
        cmdSelectCheckListResult.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' Checklist results use RepeatCode and fill the Calibration_Points.Check_Lists group; this
        ' is the last query, so its recCount is the one the rest of the method uses.
        CType(cmdSelectCheckListResult.Parameters("CODE"), IDataParameter).Value = resObj.RepeatCode
        dummyIR = cmdSelectCheckListResult.ExecuteReader(CommandBehavior.SingleResult)

        ' Reset after the scale loops.
        i = 0
        ' First-row values if the checklist query has a row, placeholders otherwise.
        If dummyIR.Read Then
            recCount = 0 ' this is for getting record count
            ' Counting pass over the checklist columns.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' This value stays in recCount for every fixed extra below and for
            ' GetCheckListTotalVariables; e.g. 5 surviving checklist columns give 7 for all of
            ' them.
            recCount = recCount + 2

            i = 0
            ' Build pass from the first checklist column.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    Dim vr As RecordObj
                    ' First-row value of a checklist column in the Check_Lists group.
                    vr = New RecordObj("Calibration_Points.Check_Lists", dummyIR.GetName(i), dummyIR.GetFieldType(i), dummyIR.GetValue(i), recCount)
                    vars.Add(vr)
                End If
                i = i + 1
            End While
        Else

            ' Schema-only count when the checklist query returns no row; it still sets the
            ' recCount used below.
            recCount = 0 ' this is for getting record count
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    recCount = recCount + 1
                End If
                i = i + 1
            End While
            ' If every checklist column is excluded, or the result has no columns, recCount ends
            ' as 2 and that is what the extras receive.
            recCount = recCount + 2

            i = 0
            ' Placeholder pass from the first checklist column.
            While i < dummyIR.FieldCount
                If Not excludedVars.Contains(dummyIR.GetName(i)) Then
                    ' Type-name mapping as above.
                    Select Case dummyIR.GetFieldType(i).ToString
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            defaultValue = 123
                        Case "System.Boolean", "System.Byte"
                            defaultValue = 1
                        Case "System.DateTime"
                            defaultValue = System.DateTime.Now
                        Case Else
                            defaultValue = "-Text-" 'not String Empty for excel cells
                    End Select
                    Dim vr As RecordObj
                    ' Placeholder checklist variable in the Check_Lists group.
                    vr = New RecordObj("Calibration_Points.Check_Lists", dummyIR.GetName(i), dummyIR.GetFieldType(i), defaultValue, recCount)

                    vars.Add(vr)
                End If
                i = i + 1
            End While

        End If
        ' Discard remaining checklist rows.
        While dummyIR.Read
            'skip all
        End While
        ' Last reader closed; no further query runs in this method.
        dummyIR.Close()

        'extra added variables 
        Dim vr1, vr2, vr3, vr4, vr5, vr6 As RecordObj

        ' Fixed variables appended after the query columns. Every one is declared as String with
        ' an empty value, unlike the text placeholder used for unknown types above, and takes
        ' recCount as left by the checklist query.
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "INPUTNOMINALPOINT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr2 = New RecordObj("Calibration_Points.Process_Instruments", "OUTPUTNOMINALPOINT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr2)
        vr3 = New RecordObj("Calibration_Points.Process_Instruments", "NOMINALREMARK", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr3)

        ' The same three nominal names are added again under the Weighing_Instruments group.
        ' Reassigning vr1 to vr3 does not touch the entries already in vars, because each New
        ' creates a separate object that stays in the list.
        vr1 = New RecordObj("Calibration_Points.Weighing_Instruments", "INPUTNOMINALPOINT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr2 = New RecordObj("Calibration_Points.Weighing_Instruments", "OUTPUTNOMINALPOINT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr2)
        vr3 = New RecordObj("Calibration_Points.Weighing_Instruments", "NOMINALREMARK", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr3)

        ' Weight-related names for the Weighing_Instruments group: WEIGHTSETS and WEIGHTS, then
        ' six WEIGHTS-prefixed fields, eight in total.
        vr4 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETS", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr4)
        vr5 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTS", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr5)
        vr5 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSCALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr5)
        vr5 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSDUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr5)
        vr5 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSTRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr5)
        vr5 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSCALLABORATORY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr5)
        vr5 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSMANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr5)
        vr5 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSDOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr5)

        ' Five WEIGHTSETS-prefixed fields; this set has no CALLABORATORY entry, unlike the WEIGHTS
        ' set above.
        vr6 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSCALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr6)
        vr6 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSDUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr6)
        vr6 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSTRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr6)
        vr6 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSMANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr6)
        vr6 = New RecordObj("Calibration_Points.Weighing_Instruments", "WEIGHTSETSDOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr6)

        ' Switches group, SETCAL_ prefix: 19 names, including CALIBRATORS, COVERFACT and
        ' CALIBHIER, which the MOD lists do not have.
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_CALIBRATORS", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_COVERFACT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_CALIBHIER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)

        ' SETMOD_ prefix: 19 underscore names plus SETMODULEUNCERTAINTY, 20 in total; it has
        ' CALLABORATORY and CONNECTIONSTRING, which the CAL lists lack.
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_MODULES", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_CALLABORATORY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        ' Spelled without an underscore after SETMOD, so a template must use exactly this name.
        vr1 = New RecordObj("Calibration_Points.Switches", "SETMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)

        ' RESETCAL_ names repeat the SETCAL_ suffixes one for one and in the same order, still in
        ' the Switches group.
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALIBRATORS", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_COVERFACT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_CALIBHIER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)

        ' RESETMOD_ names mirror the SETMOD_ list, ending with RESETMODULEUNCERTAINTY without an
        ' underscore.
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_MODULES", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_CALLABORATORY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Switches", "RESETMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)

        ' Process_Instruments group, ICAL_ prefix: the same 19 suffixes as the SETCAL_ list, in
        ' the same order.
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALIBRATORS", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_COVERFACT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_CALIBHIER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "ICAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)

        ' IMOD_ prefix: the same 20 names as the SETMOD_ list, ending with IMODULEUNCERTAINTY.
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MODULES", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CALLABORATORY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "IMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)

        ' OCAL_ prefix: the same 19 suffixes as ICAL_, in the Process_Instruments group.
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALIBRATORS", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_COVERFACT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_CALIBHIER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OCAL_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)

        ' OMOD_ prefix: the same 20 names as IMOD_. With this block the fixed extras come to 175
        ' entries: 81 process, 16 weighing and 78 switch variables.
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MODULES", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MODEL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_SERNO", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ISNEWEST", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ISACTIVE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_REMOVED", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_ASSETNUMBER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_PURCHDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CALDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_DUEDATE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_TRACEDOC", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CALLABORATORY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_CONNECTIONSTRING", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_MANUFACTURER", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVAL", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVALUNIT", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_INTERVALUNITCODE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_NOTE", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMOD_DOCUMENTLINKXML", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)
        vr1 = New RecordObj("Calibration_Points.Process_Instruments", "OMODULEUNCERTAINTY", System.Type.GetType("System.String"), "", recCount)
        vars.Add(vr1)


        ' The checklist reader was closed above, so this guard calls Close only if the reader is
        ' still open.
        If dummyIR.IsClosed = False Then dummyIR.Close()

        '-- get checklist variables
        vars = GetCheckListTotalVariables(vars, "Calibration_Points.Check_Lists", dataConnection, resObj.RepeatCode, recCount)

        ' vars now holds the list GetCheckListTotalVariables returned for the Check_Lists group,
        ' the connection, RepeatCode and the checklist recCount. ToArray with the RecordObj type
        ' builds a typed array and throws InvalidCastException if any element is not a RecordObj;
        ' the outer CType only changes the static type.
        Return CType(vars.ToArray(GetType(ValleRo.BxData.RecordObj)), RecordObj())

    End Function
#End Region

End Class
