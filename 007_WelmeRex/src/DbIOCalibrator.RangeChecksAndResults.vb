' Compares the range specifications of a calibrator module object with the stored MODRANGE rows
' and logs every field that differs. It also tells whether a calibrator or module is referenced by
' stored results. GetModuleSpecs runs first and builds the dataset of MODRANGE rows, joined with
' unit and sensor type data, for a set of module codes. CheckModRangeDataChanged receives that
' dataset and, for each spec of the module, builds a range name used as the key against RANGENAME,
' then compares field by field and writes differences into the shared _LogRows through
' CreateLogRow. GetIfInResult chains three table lookups and stops at the first one that reports
' True.
Imports System.Data.OleDb
Imports ValtaRa
Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component
#Region " Local attributes "


#End Region
#Region " Private methods for checking modules "

    ''' <summary>
    ''' Returns True when any compared field differs, when any spec has no matching row, or when any
    ''' exception is raised. The loop is not cut short after the first difference, so every
    ''' difference of every spec is logged. dsModuleSpecs must be supplied, normally from
    ''' GetModuleSpecs, because its first table is read for each spec. mulAllMeasUnitData is only
    ''' read for specs that are neither temperature nor pressure specs.
    ''' </summary>
    Private Function CheckModRangeDataChanged(ByVal CalModuleCode As Integer, _
        ByVal calModule As [Module], _
        ByVal connection As IDbConnection, _
        ByVal transaction As IDbTransaction, _
        Optional ByVal mulAllMeasUnitData As MeasUnitsList = Nothing, _
        Optional ByVal dsValueCode() As DataSet = Nothing, _
        Optional ByVal dsModuleSpecs As DataSet = Nothing) As Boolean

        'this function goes record by record through the module specifications in order to check all the ranges of a module
        'it checks every record separately with the corresponding range of the calModule calibrator file object
        'if the range does not exist in the results the function returns changed = true

        Dim ModuleSpecs As ModuleSpecs

        ' Holds the quantity or sensor part of the range name and is reset to empty for each spec.
        Dim rangeNameid As String = ""
        ' These hold the stored column values of the matching row. They are reset before each
        ' spec, so a column that is null keeps its reset value.
        Dim quantity As Integer
        Dim dioMethod As Integer
        Dim ptype As Integer
        Dim range0 As Double
        Dim range0Res As Integer
        Dim range100 As Double
        Dim range100Res As Integer
        Dim unit As Integer
        Dim relativeError As Double
        Dim relativeErrorRes As Double
        Dim baseError As Double
        Dim baseErrorRes As Double
        Dim superPosMethod As Integer

        ' The table name map is passed to every code-to-text lookup below.
        Dim htTableNames As Hashtable = Me.gethtTableNames
        Dim Changed As Boolean = False


        Try
            ' calModule must be a MeasModule. Any other type fails the cast, and the Catch then
            ' reports a change.
            For Each ModuleSpecs In CType(calModule, MeasModule).Specs
                rangeNameid = ""

                'range name (measured quantity)
                If TypeOf ModuleSpecs Is TemperatureModuleSpecs Then
                    With CType(ModuleSpecs, TemperatureModuleSpecs)
                        ' For temperature specs the name starts with the sensor type text. A
                        ' thermocouple whose reference junction exists and has a nonzero mode gets
                        ' "/" and the mode text appended, giving for example "<sensor>/<rjmode>".
                        rangeNameid = _dbIOQuantity.GetValueForCodeFromAdapter("SENSORTYPE", .Sensor.Type, htTableNames, dsValueCode)
                        If TypeOf .Sensor Is SensorTC AndAlso Not CType(.Sensor, SensorTC).RJ Is Nothing AndAlso CType(.Sensor, SensorTC).RJ.Mode <> 0 Then
                            rangeNameid &= "/" & _dbIOQuantity.GetValueForCodeFromAdapter("RJMODE", CType(.Sensor, SensorTC).RJ.Mode, htTableNames, dsValueCode)
                        End If
                    End With
                ElseIf TypeOf ModuleSpecs Is PressureModuleSpecs Then
                    ' For pressure specs the name starts with the pressure type text, lowercased.
                    rangeNameid = _dbIOQuantity.GetValueForCodeFromAdapter("PRESSTYPE", CType(ModuleSpecs, PressureModuleSpecs).PressureType, htTableNames, dsValueCode).ToLower
                Else
                    ' For other specs the unit list is searched for the spec's unit code, and the
                    ' last matching entry's text is used. If nothing matches, rangeNameid stays
                    ' empty. If the list is Nothing, the exception makes the method report a
                    ' change.
                    For i As Integer = 0 To mulAllMeasUnitData.Count - 1
                        If mulAllMeasUnitData.Item(i).UnitCode = ModuleSpecs.Range.Unit.UnitCode Then
                            rangeNameid = mulAllMeasUnitData.Item(i).ToString
                        End If
                    Next
                End If
                'rangename for electr modules
                Dim rangeName As String = rangeNameid & "/" & ModuleSpecs.Range.Low.Reading.ToString & "-" & ModuleSpecs.Range.High.Reading.ToString & "/" & _dbIOQuantity.GetValueForCodeFromAdapter("DIOMETHOD", ModuleSpecs.DataIOMethod, htTableNames, dsValueCode).ToLower

                ' The rangeName built above joins the prefix, the low and high readings and the
                ' lowercased method text. For example, low 0 and high 10 give
                ' "<prefix>/0-10/<method>". This must equal RANGENAME exactly for a row to match,
                ' and readings turn into text with the current culture.
                quantity = 0
                dioMethod = 0
                ptype = 0
                range0 = Double.NaN
                range0Res = 0
                range100 = Double.NaN
                range100Res = 0
                unit = 0
                relativeError = Double.NaN
                relativeErrorRes = Double.NaN
                baseError = Double.NaN
                baseErrorRes = Double.NaN
                superPosMethod = 0

                Dim drMod As DataRow
                Dim rangeFound As Boolean
                ' Only the first table is read, which is the one GetModuleSpecs fills.
                Dim dtMod As DataTable = dsModuleSpecs.Tables(0)
                rangeFound = False
                ' Every row is scanned. Each row whose RANGENAME and CALMODULECODE both match is
                ' compared, so duplicate rows are compared and logged separately.
                For Each drMod In dtMod.Rows
                    If drMod("RANGENAME").ToString = rangeName AndAlso CType(drMod("CALMODULECODE"), Double) = CalModuleCode Then
                        rangeFound = True
                        ' A null column leaves its reset value in place. For example, a null
                        ' QUANTITYCODE leaves 0, which then differs from any nonzero quantity code
                        ' of the spec.
                        If Not IsDBNull(drMod("QUANTITYCODE")) Then quantity = CType(drMod("QUANTITYCODE"), Integer)
                        If Not IsDBNull(drMod("DIOMCODE")) Then dioMethod = CType(drMod("DIOMCODE"), Integer)
                        If Not IsDBNull(drMod("PTYPECODE")) Then ptype = CType(drMod("PTYPECODE"), Integer)
                        If Not IsDBNull(drMod("DIOMCODE")) Then dioMethod = CType(drMod("DIOMCODE"), Integer)
                        If Not IsDBNull(drMod("RANGE0")) Then range0 = CType(drMod("RANGE0"), Double)
                        If Not IsDBNull(drMod("RANGE0RESOLUTION")) Then range0Res = CType(drMod("RANGE0RESOLUTION"), Integer)
                        If Not IsDBNull(drMod("RANGE100")) Then range100 = CType(drMod("RANGE100"), Double)
                        If Not IsDBNull(drMod("RANGE100RESOLUTION")) Then range100Res = CType(drMod("RANGE100RESOLUTION"), Integer)
                        If Not IsDBNull(drMod("RANGEUNITCODE")) Then unit = CType(drMod("RANGEUNITCODE"), Integer)
                        If Not IsDBNull(drMod("BASEERROR")) Then baseError = CType(drMod("BASEERROR"), Double)
                        If Not IsDBNull(drMod("BASEERRORRESOLUTION")) Then baseErrorRes = CType(drMod("BASEERRORRESOLUTION"), Integer)
                        If Not IsDBNull(drMod("RELATIVEERROR")) Then relativeError = CType(drMod("RELATIVEERROR"), Double)
                        If Not IsDBNull(drMod("RELATIVEERRORRESOLUTION")) Then relativeErrorRes = CType(drMod("RELATIVEERRORRESOLUTION"), Integer)
                        If Not IsDBNull(drMod("SUPERPOSMETHODCODE")) Then superPosMethod = CType(drMod("SUPERPOSMETHODCODE"), Integer)


                        ' Each mismatch logs the column name, MODRANGE and the range name, then
                        ' the stored value's text, then the object's value text.
                        If quantity <> ModuleSpecs.Range.LowQty.QuantityCode Then
                            CreateLogRow(_LogRows, "QUANTITYCODE", "MODRANGE", "MODRANGE", rangeName, _dbIOQuantity.GetValueForCodeFromAdapter("QUANTITY", quantity, htTableNames, dsValueCode), _dbIOQuantity.GetValueForCodeFromAdapter("QUANTITY", ModuleSpecs.Range.LowQty.QuantityCode, htTableNames, dsValueCode))
                            Changed = True
                        End If
                        ' The pressure type is compared only for pressure specs. For other specs
                        ' ptype is read but not checked.
                        If TypeOf ModuleSpecs Is PressureModuleSpecs AndAlso ptype <> CType(ModuleSpecs, PressureModuleSpecs).PressureType Then
                            CreateLogRow(_LogRows, "PTYPECODE", "MODRANGE", "MODRANGE", rangeName, _dbIOQuantity.GetValueForCodeFromAdapter("PRESSTYPE", ptype, htTableNames, dsValueCode), _dbIOQuantity.GetValueForCodeFromAdapter("PRESSTYPE", CType(ModuleSpecs, PressureModuleSpecs).PressureType, htTableNames, dsValueCode))
                            Changed = True
                        End If
                        If dioMethod <> ModuleSpecs.DataIOMethod Then
                            CreateLogRow(_LogRows, "DIOMCODE", "MODRANGE", "MODRANGE", rangeName, _dbIOQuantity.GetValueForCodeFromAdapter("DIOMETHOD", dioMethod, htTableNames, dsValueCode), _dbIOQuantity.GetValueForCodeFromAdapter("DIOMETHOD", ModuleSpecs.DataIOMethod, htTableNames, dsValueCode))
                            Changed = True
                        End If
                        'range0 and range100 for soft electr modules: ranges may vary with the selected range
                        If range0.ToString <> ModuleSpecs.Range.Low.Reading.ToString Then
                            ' Readings are compared as text. A null RANGE0 leaves NaN, whose text
                            ' differs from any numeric reading, so the difference is logged.
                            CreateLogRow(_LogRows, "RANGE0", "MODRANGE", "MODRANGE", rangeName, range0.ToString, ModuleSpecs.Range.Low.Reading.ToString)
                            Changed = True
                        End If
                        ' A resolution below 100 is compared directly. At 100 or more, the
                        ' expected resolution is recomputed by parsing the value's own text into a
                        ' new Value with away-from-zero rounding. The same recomputed figure is
                        ' what gets logged.
                        If (ModuleSpecs.Range.Low.Resolution < 100 AndAlso range0Res <> ModuleSpecs.Range.Low.Resolution) _
                            Or (ModuleSpecs.Range.Low.Resolution >= 100 AndAlso range0Res <> New Value(ModuleSpecs.Range.Low.ToString, Value.UseAwayFromZeroRounding).Resolution) Then
                            CreateLogRow(_LogRows, "RANGE0RESOLUTION", "MODRANGE", "MODRANGE", rangeName, range0Res.ToString, New Value(ModuleSpecs.Range.Low.ToString, Value.UseAwayFromZeroRounding).Resolution.ToString)
                            Changed = True
                        End If
                        ' Same text comparison as RANGE0, applied to the high end of the range.
                        If range100.ToString <> ModuleSpecs.Range.High.Reading.ToString Then
                            CreateLogRow(_LogRows, "RANGE100", "MODRANGE", "MODRANGE", rangeName, range100.ToString, ModuleSpecs.Range.High.Reading.ToString)
                            Changed = True
                        End If
                        ' Same resolution rule as RANGE0RESOLUTION, applied to the high end.
                        If (ModuleSpecs.Range.High.Resolution < 100 AndAlso range100Res <> ModuleSpecs.Range.High.Resolution) _
                            Or (ModuleSpecs.Range.High.Resolution >= 100 AndAlso range100Res <> New Value(ModuleSpecs.Range.High.ToString, Value.UseAwayFromZeroRounding).Resolution) Then
                            CreateLogRow(_LogRows, "RANGE100RESOLUTION", "MODRANGE", "MODRANGE", rangeName, range100Res.ToString, New Value(ModuleSpecs.Range.High.ToString, Value.UseAwayFromZeroRounding).Resolution.ToString)
                            Changed = True
                        End If
                        ' Only on a mismatch are both unit symbols fetched, through the given
                        ' connection and transaction, so each such mismatch costs two lookups.
                        If unit <> ModuleSpecs.Range.Unit.UnitCode Then
                            CreateLogRow(_LogRows, "RANGEUNITCODE", "MODRANGE", "MODRANGE", rangeName, _dbIOQuantity.GetMeasUnitData(unit, connection, transaction).Symbol, _dbIOQuantity.GetMeasUnitData(ModuleSpecs.Range.Unit.UnitCode, connection, transaction).Symbol)
                            Changed = True
                        End If
                        ' A null BASEERROR counts as a difference only when the spec's additive
                        ' part is legal and nonzero. For example, a null with a spec reading of
                        ' 0.5 logs NaN against 0.5, while a null with a spec reading of 0 logs
                        ' nothing. A stored value is compared as text.
                        If (Double.IsNaN(baseError) AndAlso Not ModuleSpecs.AdditivePart.Value.IsIllegalValue AndAlso ModuleSpecs.AdditivePart.Value.Reading <> 0) _
                        Or (Double.IsNaN(baseError) = False And baseError.ToString <> ModuleSpecs.AdditivePart.Value.Reading.ToString) Then
                            CreateLogRow(_LogRows, "BASEERROR", "MODRANGE", "MODRANGE", rangeName, baseError.ToString, ModuleSpecs.AdditivePart.Value.Reading.ToString)
                            Changed = True
                        End If
                        ' The resolution follows the same null rule. A stored resolution is
                        ' compared with the one recomputed from the additive part's text.
                        If (Double.IsNaN(baseErrorRes) AndAlso Not ModuleSpecs.AdditivePart.Value.IsIllegalValue AndAlso ModuleSpecs.AdditivePart.Value.Reading <> 0) _
                        Or (Double.IsNaN(baseErrorRes) = False And baseErrorRes <> New Value(ModuleSpecs.AdditivePart.Value.ToString, Value.UseAwayFromZeroRounding).Resolution) Then
                            CreateLogRow(_LogRows, "BASEERRORRESOLUTION", "MODRANGE", "MODRANGE", rangeName, baseErrorRes.ToString, New Value(ModuleSpecs.AdditivePart.Value.ToString, Value.UseAwayFromZeroRounding).Resolution.ToString)
                            Changed = True
                        End If

                        ' Same null and text rule as BASEERROR, applied to the percent part.
                        If (Double.IsNaN(relativeError) AndAlso Not ModuleSpecs.PercentPart.Value.IsIllegalValue AndAlso ModuleSpecs.PercentPart.Value.Reading <> 0) _
                        Or (Double.IsNaN(relativeError) = False And relativeError.ToString <> ModuleSpecs.PercentPart.Value.Reading.ToString) Then
                            CreateLogRow(_LogRows, "RELATIVEERROR", "MODRANGE", "MODRANGE", rangeName, relativeError.ToString, ModuleSpecs.PercentPart.Value.Reading.ToString)
                            Changed = True
                        End If
                        ' Same resolution rule as BASEERRORRESOLUTION, applied to the percent
                        ' part.
                        If (Double.IsNaN(relativeErrorRes) AndAlso Not ModuleSpecs.PercentPart.Value.IsIllegalValue AndAlso ModuleSpecs.PercentPart.Value.Reading <> 0) _
                            Or (Double.IsNaN(relativeErrorRes) = False And relativeErrorRes <> New Value(ModuleSpecs.PercentPart.Value.ToString, Value.UseAwayFromZeroRounding).Resolution) Then
                            CreateLogRow(_LogRows, "RELATIVEERRORRESOLUTION", "MODRANGE", "MODRANGE", rangeName, relativeErrorRes.ToString, New Value(ModuleSpecs.PercentPart.Value.ToString, Value.UseAwayFromZeroRounding).Resolution.ToString)
                            Changed = True
                        End If
                        ' Superposition method codes are compared as numbers and logged as their
                        ' texts.
                        If superPosMethod <> ModuleSpecs.SuperPosMethod Then
                            CreateLogRow(_LogRows, "SUPERPOSMETHODCODE", "MODRANGE", "MODRANGE", rangeName, _dbIOQuantity.GetValueForCodeFromAdapter("SUPERPOSMETHOD", superPosMethod, htTableNames, dsValueCode), _dbIOQuantity.GetValueForCodeFromAdapter("SUPERPOSMETHOD", ModuleSpecs.SuperPosMethod, htTableNames, dsValueCode))
                            Changed = True
                        End If
                    End If

                Next
                ' A spec with no matching row marks a change without writing a log row.
                If Not rangeFound Then Changed = True

            Next

        Catch
            ' Any exception marks a change. Log rows already written before the exception remain
            ' in _LogRows.
            Changed = True
        End Try
        Return Changed
    End Function


    ''' <summary>
    ''' Builds one SELECT over MODRANGE, left-joined to MEASUNIT and to SENSORTYPE twice: once
    ''' directly and once aliased EXTSENSORTYPE for the external sensor type. It adds one positional
    ''' "?" per row of the first table of dsCalModuleCode, taking that row's CODE. With three rows
    ''' the filter reads WHERE (..=?) OR (..=?) OR (..=?). With no rows there is no WHERE clause, so
    ''' every MODRANGE row is returned.
    ''' </summary>
    Public Function GetModuleSpecs(ByVal dsCalModuleCode As DataSet, _
                ByVal connection As IDbConnection, _
                ByVal transaction As IDbTransaction) As DataSet
        'data of the selected modules are retrieved from the mods
        Dim sql As New System.Text.StringBuilder
        ' OleDb parameters are bound by position, so the values are collected in the same order as
        ' the "?" markers they fill.
        Dim parameters As New ArrayList


        With sql
            .Append("SELECT MODRANGE.CODE, MODRANGE.CALMODULECODE, MODRANGE.RANGENAME, MODRANGE.ISMANUFSPEC, MODRANGE.QUANTITYCODE, ")
            .Append("MODRANGE.DIOMCODE, MODRANGE.RANGE0, MODRANGE.RANGE0RESOLUTION, MODRANGE.RANGE100, MODRANGE.RANGE100RESOLUTION, ")
            .Append("MODRANGE.RANGEUNITCODE, MODRANGE.PTYPECODE, MODRANGE.TEMPSCALECODE, SENSORTYPE.SENSORFAMILYCODE AS SNSRFAMILY, ")
            .Append("MODRANGE.STYPECODE AS SNSRTYPE, MODRANGE.RJMODECODE AS RJMODE, MODRANGE.RJVALUE, MODRANGE.RJUNITCODE, ")
            .Append("MODRANGE.WIRECOUNTCODE, EXTSENSORTYPE.SENSORFAMILYCODE AS EXTSNSRFAMILY, MODRANGE.EXTSTYPECODE AS EXTSNSRTYPE, ")
            .Append("MODRANGE.EXTWIRECOUNTCODE, MODRANGE.MINOPTEMP, MODRANGE.MAXOPTEMP, MODRANGE.MINREFTEMP, MODRANGE.MAXREFTEMP, ")
            .Append("MODRANGE.TEMPCOEFF, MODRANGE.TEMPUNITCODE, MODRANGE.BASEERROR, MODRANGE.RELATIVEERROR, ")
            .Append("MODRANGE.SUPERPOSMETHODCODE, MODRANGE.SPECFORMCODE, MEASUNIT.SIUNIT, MEASUNIT.REFERUNITCODE, MEASUNIT.FACTOR, ")
            .Append("MEASUNIT.CONSTANT, MODRANGE.TEMPCOEFFRESOLUTION, MODRANGE.BASEERRORRESOLUTION, MODRANGE.RELATIVEERRORRESOLUTION, ")
            .Append("MEASUNIT.UNITNAME, MEASUNIT.QUANTITYCODE AS Expr1, MEASUNIT.SYSTEMCODE ")
            ' Left outer joins keep range rows whose unit or sensor codes have no match; the
            ' joined columns then come back null.
            .Append("FROM MODRANGE LEFT OUTER JOIN ")
            .Append("MEASUNIT ON MODRANGE.RANGEUNITCODE = MEASUNIT.CODE LEFT OUTER JOIN ")
            .Append("SENSORTYPE EXTSENSORTYPE ON MODRANGE.EXTSTYPECODE = EXTSENSORTYPE.CODE LEFT OUTER JOIN ")
            .Append("SENSORTYPE ON MODRANGE.STYPECODE = SENSORTYPE.CODE ")
            'if value data specified, they should be retrieved together with the calibrator/modules/series/logsheets
            Dim dr As DataRow
            ' i starts at 0, so only the first row writes WHERE and every later row writes OR.
            Dim i As Integer
            For Each dr In dsCalModuleCode.Tables(0).Rows
                If i = 0 Then
                    .Append("WHERE (CALMODULECODE = ?) ")
                Else
                    .Append("OR (CALMODULECODE = ?) ")
                End If
                parameters.Add(dr("CODE"))
                i += 1
            Next
        End With

        Dim dsModuleSpecs As New DataSet

        Dim da As New OleDbDataAdapter(sql.ToString, CType(connection, OleDbConnection))
        ' The command must carry the transaction, since an OleDb command on a connection with a
        ' pending transaction fails without it.
        da.SelectCommand.Transaction = transaction
        For Each value As Object In parameters
            ' The "?" name given to AddWithValue is not used for binding; only the order of the
            ' calls counts.
            da.SelectCommand.Parameters.AddWithValue("?", value)
        Next
        ' Fill opens and closes the connection itself if it is closed. The rows land in Tables(0),
        ' the table CheckModRangeDataChanged reads.
        da.Fill(dsModuleSpecs)
        da.Dispose()

        Return dsModuleSpecs

    End Function

#Region "Check for result"

    ''' <summary>
    ''' The regular result table is checked first, then the switch table, then the scale table. A
    ''' later check runs only while the earlier ones return False.
    ''' </summary>
    Friend Function GetIfInResult(ByVal calCode As Integer, ByVal modCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        Dim inResult As Boolean
        inResult = InRegularResult(calCode, modCode, connection, transaction)
        If Not inResult Then inResult = InSwitchResult(calCode, modCode, connection, transaction)
        If Not inResult Then inResult = InScaleResult(calCode, modCode, connection, transaction)
        Return inResult
    End Function

    ''' <summary>
    ''' The query returns the CODE of the first matching row, converted to Boolean: a nonzero code
    ''' gives True, a zero code gives False, and no row gives False. A nonzero calCode filters by
    ''' calibrator, otherwise a nonzero modCode filters by module, and with both zero there is no
    ''' filter at all. An OleDbException leaves the result False.
    ''' </summary>
    Private Function InRegularResult(ByVal calCode As Integer, ByVal modCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        'retrieve data from database
        Dim cmd As IDbCommand = Nothing
        Dim sql As String
        'check if entities are in a result of any of the four result types --> if one (one module) is in a result then it cannot be deleted/modified!!!
        InRegularResult = False
        Try
            Dim sb As New Text.StringBuilder
            sb.Append(" SELECT CODE FROM REGULARRESULTPOINTREFERENCES")
            If calCode <> 0 Then
                sb.Append(" WHERE REGULARRESULTPOINTREFERENCES.CALIBRATORCODE = ")
                sb.Append(calCode)
            ElseIf modCode <> 0 Then
                sb.Append(" WHERE REGULARRESULTPOINTREFERENCES.CALMODULECODE = ")
                sb.Append(modCode)
            End If
            sql = sb.ToString
            cmd = New OleDbCommand(sql, connection, transaction)
            Dim obj As Object = cmd.ExecuteScalar
            If Not obj Is Nothing AndAlso Not obj Is DBNull.Value Then InRegularResult = CType(obj, Boolean)
        Catch odbce As OleDbException
        Finally
            ' The command is disposed in Finally, so this also happens when the query throws.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Works the same way as InRegularResult, but against the switch result references table.
    ''' </summary>
    Private Function InSwitchResult(ByVal calCode As Integer, ByVal modCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        'retrieve data from database
        Dim cmd As IDbCommand = Nothing
        Dim sql As String
        'check if entities are in a result of any of the four result types --> if one (one module) is in a result then it cannot be deleted/modified!!!
        InSwitchResult = False
        Try
            Dim sb As New Text.StringBuilder
            sb.Append(" SELECT CODE FROM SWITCHRESULTPOINTREFERENCES")
            If calCode <> 0 Then
                sb.Append(" WHERE SWITCHRESULTPOINTREFERENCES.CALIBRATORCODE = ")
                sb.Append(calCode)
            ElseIf modCode <> 0 Then
                sb.Append(" WHERE SWITCHRESULTPOINTREFERENCES.CALMODULECODE = ")
                sb.Append(modCode)
            End If
            sql = sb.ToString
            cmd = New OleDbCommand(sql, connection, transaction)
            Dim obj As Object = cmd.ExecuteScalar
            If Not obj Is Nothing AndAlso Not obj Is DBNull.Value Then InSwitchResult = CType(obj, Boolean)
        Catch odbce As OleDbException
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Works the same way against SCALEWEIGHT. Here calCode is matched against WEIGHTSETCODE and
    ''' modCode against WEIGHTCODE.
    ''' </summary>
    Private Function InScaleResult(ByVal calCode As Integer, ByVal modCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        'retrieve data from database
        Dim cmd As IDbCommand = Nothing
        Dim sql As String
        'check if entities are in a result of any of the four result types --> if one (one module) is in a result then it cannot be deleted/modified!!!
        InScaleResult = False
        Try
            Dim sb As New Text.StringBuilder
            sb.Append(" SELECT CODE FROM SCALEWEIGHT")

            If calCode <> 0 Then
                sb.Append(" WHERE (SCALEWEIGHT.WEIGHTSETCODE = ")
                sb.Append(calCode)
                sb.Append(")")
            ElseIf modCode <> 0 Then
                sb.Append(" WHERE (SCALEWEIGHT.WEIGHTCODE = ")
                sb.Append(modCode)
                sb.Append(")")
            End If
            sql = sb.ToString
            cmd = New OleDbCommand(sql, connection, transaction)
            Dim obj As Object = cmd.ExecuteScalar
            ' As in the other two lookups, the Boolean comes from converting the first returned
            ' CODE. A missing row or a null value leaves False.
            If Not obj Is Nothing AndAlso Not obj Is DBNull.Value Then InScaleResult = CType(obj, Boolean)
        Catch odbce As OleDbException
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Function

#End Region

#End Region

End Class
