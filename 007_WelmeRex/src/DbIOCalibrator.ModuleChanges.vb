' Compares a stored calibrator-module row with an in-memory module to decide whether the stored
' data needs updating, and inserts a module's manufacturer range specification into MODRANGE.
' CheckModDataChanged reads only the first row of the first table of the given DataSet. It returns
' at once on some differences and, for others, records old and new values through CreateLogRow
' into the shared _LogRows collection. AddModRangeFromCalibrator builds matching column and value
' lists and runs one INSERT inside the caller's OleDb connection and transaction. Both methods use
' _dbIOQuantity to turn codes into display text and unit symbols.
Option Strict On
Option Explicit On 

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text
Imports ValtaRa
Imports BwDbCache
Imports ValleRo.Helpers
Imports PrivoTia
Imports TalbedexLang
Imports TalbedexLang.Localizer
Imports AldeNex.Helpers

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component


#Region "Update Specs"
    ''' <summary>
    ''' Returns True immediately when the calibrator, model or serial differs, or, for a BxModule,
    ''' when any compared field differs; those cases are not logged. For other modules each
    ''' difference is logged and the method returns the accumulated flag. The DataSet must hold a
    ''' first table with at least one row; Rows(0) is read outside any Try.
    ''' </summary>
    Private Function CheckModDataChanged(ByVal ds As DataSet, ByVal CalibCode As Integer,
                                         ByVal ModModelCode As Integer, ByVal calModule As [Module], ByVal connection As System.Data.IDbConnection,
                                         ByVal transaction As System.Data.IDbTransaction, Optional ByVal dsAllModModelCode As System.Data.DataSet = Nothing) As Boolean

        ' Collects differences that are logged rather than returned at once: the certification,
        ' and for non-BxModule modules the calibration date, due date and interval.
        Dim localHasDataChanged As Boolean = False
        'if external calibrator department or service center or any other without a serial number
        If Not (IsExternal(ModModelCode, connection, transaction, dsAllModModelCode)) AndAlso Not IsDBNull(ds.Tables(0).Rows(0)("CALIBRATORCODE")) Then
            ' Compared as text: stored 42 and CalibCode 42 both become "42" and count as equal.
            If CStr(ds.Tables(0).Rows(0)("CALIBRATORCODE")) <> CalibCode.ToString Then
                Return True
            End If
        End If
        'if different calibrator model then change
        If CStr(ds.Tables(0).Rows(0)("MODMODELCODE")) <> ModModelCode.ToString Then Return True
        If CStr(ds.Tables(0).Rows(0)("SERNO")) <> calModule.SerialNbr Then Return True
        ' AndAlso binds tighter than Or, so this reads (stored not null and certification
        ' non-empty and different) Or (stored null and certification non-empty). An empty or
        ' Nothing certification never counts as a change.
        If Not IsDBNull(ds.Tables(0).Rows(0)("TRACEDOC")) AndAlso calModule.Certification IsNot Nothing AndAlso calModule.Certification.Length > 0 AndAlso ds.Tables(0).Rows(0)("TRACEDOC").ToString <> calModule.Certification Or
           IsDBNull(ds.Tables(0).Rows(0)("TRACEDOC")) AndAlso calModule.Certification IsNot Nothing AndAlso calModule.Certification.Length > 0 Then
            ' The log key is model and serial joined by "-". A null stored TRACEDOC gives an empty
            ' old value, because DBNull.ToString returns an empty string.
            CreateLogRow(_LogRows, "TRACEDOC", "CALMODULE",
                                             "CALMODULE",
                                             calModule.Model.Model & "-" & calModule.SerialNbr,
                                             ds.Tables(0).Rows(0)("TRACEDOC").ToString,
                                             calModule.Certification)
            ' Does not return here, so the remaining fields are still compared and logged.
            localHasDataChanged = True
        End If

        ' On the BxModule path every compared field that differs returns True immediately, without
        ' writing a log row.
        If TypeOf (calModule) Is BxModule Then
            ' Any exception while reading or converting the stored columns, for example CStr on a
            ' null CALDATE, makes the method report a change instead of failing.
            Try
                ' A date of 1900-01-01 marks an unset date and is skipped. The comparison uses
                ' ToShortDateString, which follows the current culture, so stored text in another
                ' format also counts as a change.
                If Not CType(calModule, BxModule).CalibrationDate.Equals(New Date(1900, 1, 1)) Then
                    If CStr(ds.Tables(0).Rows(0)("CALDATE")) <> CType(calModule, BxModule).CalibrationDate.ToShortDateString Then Return True
                End If
                ' An interval of zero means unset, so the stored INTERVAL is not checked.
                If CType(calModule, BxModule).Interval <> 0 Then
                    If CStr(ds.Tables(0).Rows(0)("INTERVAL")) <> CType(calModule, BxModule).Interval.ToString Then Return True
                End If
                If CType(calModule, BxModule).IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED Then
                    If CStr(ds.Tables(0).Rows(0)("INTERVALUNITCODE")) <> CType(calModule, BxModule).IntervalUnit.ToString Then Return True
                End If
                ' The due date is compared only when both the interval and its unit are set.
                If Not CType(calModule, BxModule).DueDate.Equals(New Date(1900, 1, 1)) Then
                    If CType(calModule, BxModule).IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso CType(calModule, BxModule).Interval <> 0 Then
                        If CStr(ds.Tables(0).Rows(0)("DUEDATE")) <> CType(calModule, BxModule).DueDate.ToShortDateString Then Return True
                    End If
                End If
            Catch ex As Exception
                ' Any error on this path counts as a change.
                Return True
            End Try

        Else
            'Calibration - Calibration date
            If calModule.DueCaln IsNot Nothing Then
                ' Flags CALDATE only when the stored date is earlier than LastCalnDate. For
                ' example, a stored date one day earlier is logged, while a stored date one day
                ' later is left alone, so only forward moves are recorded.
                If Not calModule.DueCaln.LastCalnDate.Equals(New Date(1900, 1, 1)) AndAlso Not IsDBNull(ds.Tables(0).Rows(0)("CALDATE")) AndAlso CType(ds.Tables(0).Rows(0)("CALDATE"), Date) < calModule.DueCaln.LastCalnDate Then
                    CreateLogRow(_LogRows, "CALDATE", "CALMODULE", "CALMODULE", calModule.Model.Model & "-" & calModule.SerialNbr, CType(ds.Tables(0).Rows(0)("CALDATE"), Date).ToShortDateString, calModule.DueCaln.LastCalnDate.ToShortDateString)
                    localHasDataChanged = True
                ElseIf IsDBNull(ds.Tables(0).Rows(0)("CALDATE")) Then
                    'Update
                    If Not calModule.DueCaln.LastCalnDate.Equals(New Date(1900, 1, 1)) Then
                        ' A null stored CALDATE is logged with an empty old value, as long as the
                        ' module's date is set.
                        CreateLogRow(_LogRows, "CALDATE", "CALMODULE", "CALMODULE", calModule.Model.Model & "-" & calModule.SerialNbr, "", calModule.DueCaln.LastCalnDate.ToShortDateString)
                        localHasDataChanged = True
                    End If
                End If

                ' The due date follows the same forward-only rule, and it also requires a defined
                ' interval unit and a non-zero DispValue.
                If Not calModule.DueCaln.DueDate.Equals(New Date(1900, 1, 1)) AndAlso calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0)("DUEDATE")) AndAlso CType(ds.Tables(0).Rows(0)("DUEDATE"), Date) < calModule.DueCaln.DueDate Then
                    CreateLogRow(_LogRows, "DUEDATE", "CALMODULE", "CALMODULE", calModule.Model.Model & "-" & calModule.SerialNbr, CType(ds.Tables(0).Rows(0)("DUEDATE"), Date).ToShortDateString, calModule.DueCaln.DueDate.ToShortDateString)
                    localHasDataChanged = True
                ElseIf IsDBNull(ds.Tables(0).Rows(0)("DUEDATE")) Then
                    If Not calModule.DueCaln.DueDate.Equals(New Date(1900, 1, 1)) AndAlso calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 Then
                        ' A null stored DUEDATE is logged with an empty old value when the
                        ' module's due date and interval are both set.
                        CreateLogRow(_LogRows, "DUEDATE", "CALMODULE", "CALMODULE", calModule.Model.Model & "-" & calModule.SerialNbr, "", calModule.DueCaln.DueDate.ToShortDateString)
                        localHasDataChanged = True
                    End If
                End If
                'Interval is here an Interval-Couple Interval and Interval units.
                If (calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso Not IsDBNull(ds.Tables(0).Rows(0)("INTERVALUNITCODE")) AndAlso CStr(ds.Tables(0).Rows(0)("INTERVALUNITCODE")) <> CType(calModule.DueCaln.IntervalUnit, Integer).ToString) Or (calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0)("INTERVAL")) AndAlso CStr(ds.Tables(0).Rows(0)("INTERVAL")) <> calModule.DueCaln.DispValue.ToString) Then
                    ' Fires when the stored unit code differs from the unit's integer value, or
                    ' the stored interval differs from DispValue, each only when that stored
                    ' column is not null. Both the old and new values are shown as the interval, a
                    ' space and the unit symbol. The old symbol is looked up within the given
                    ' connection and transaction.
                    CreateLogRow(_LogRows, "INTERVAL", "CALMODULE",
                                     "CALMODULE",
                                     calModule.Model.Model & "-" & calModule.SerialNbr,
                                     ds.Tables(0).Rows(0)("INTERVAL").ToString & " " & If(IsDBNull(ds.Tables(0).Rows(0)("INTERVALUNITCODE")), "", _dbIOQuantity.GetMeasUnitData(CInt(ds.Tables(0).Rows(0)("INTERVALUNITCODE")), connection, transaction).Symbol),
                                     calModule.DueCaln.DispValue.ToString & " " & _dbIOQuantity.GetMeasUnitData(calModule.DueCaln.IntervalUnit).Symbol)
                    localHasDataChanged = True
                ElseIf IsDBNull(ds.Tables(0).Rows(0)("INTERVAL")) Or IsDBNull(ds.Tables(0).Rows(0)("INTERVALUNITCODE")) Then
                    ' Reached when either stored column is null and the other check did not fire.
                    ' Logs only when the module has both a unit and a non-zero interval.
                    If calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 Then
                        CreateLogRow(_LogRows, "INTERVAL", "CALMODULE",
                             "CALMODULE",
                             calModule.Model.Model & "-" & calModule.SerialNbr,
                             "",
                             calModule.DueCaln.DispValue.ToString & " " & _dbIOQuantity.GetMeasUnitData(calModule.DueCaln.IntervalUnit).Symbol)
                        localHasDataChanged = True
                    End If
                End If
            End If
            ' Non-BxModule modules return here. When DueCaln is Nothing, only the certification
            ' check can set the flag.
            Return localHasDataChanged

        End If

        ' Reached only on the BxModule path. Its differences return True earlier, so arriving here
        ' means none of its compared fields differed; only the certification check decides.
        Return localHasDataChanged
    End Function

    ''' <summary>
    ''' Builds an INSERT into MODRANGE flagged ISMANUFSPEC = 1. Each column name and its value are
    ''' appended together, so positions in the two lists stay aligned. Every entry ends in ", ", and
    ''' the final statement appends CALMODULECODE and ISMANUFSPEC. Values go into the SQL as literal
    ''' text, and only the range name is escaped for apostrophes.
    ''' </summary>
    Private Sub AddModRangeFromCalibrator(ByVal modSpecs As ModuleSpecs, ByVal modCode As Integer, ByVal connection As System.Data.IDbConnection,
                                          ByVal transaction As System.Data.IDbTransaction)
        ' Declared outside the Try so that Finally can dispose it.
        Dim comm As System.Data.IDbCommand = Nothing
        Dim strName As String = ""
        Try
            Dim Attributes As New StringBuilder, Values As New StringBuilder
            Attributes.Length = 0 : Values.Length = 0

            ' RANGENAME is built from slash-separated parts. Temperature uses sensor type, then
            ' reference-junction mode, then wire count. Pressure uses the lowercased pressure
            ' type. Other specs use the unit symbol, plus the wire count for electrical specs. The
            ' range low-high and the lowercased IO method are then appended to every name.
            Attributes.Append("RANGENAME, ")
            If TypeOf modSpecs Is TemperatureModuleSpecs Then
                strName = _dbIOQuantity.GetValueForCode("SENSORTYPE", CType(modSpecs, TemperatureModuleSpecs).Sensor.Type, connection, transaction)
                If TypeOf CType(modSpecs, TemperatureModuleSpecs).Sensor Is ValtaRa.SensorTC Then
                    ' The reference-junction mode is added only for thermocouple sensors whose RJ
                    ' exists and has a defined mode.
                    If CType(CType(modSpecs, TemperatureModuleSpecs).Sensor, ValtaRa.SensorTC).RJ IsNot Nothing AndAlso CType(CType(modSpecs, TemperatureModuleSpecs).Sensor, ValtaRa.SensorTC).RJ.Mode <> ValtaRa.Constants.RJModes.UNDEFINED Then
                        strName += "/" & _dbIOQuantity.GetValueForCode("RJMODE", CType(CType(modSpecs, TemperatureModuleSpecs).Sensor, ValtaRa.SensorTC).RJ.Mode, connection, transaction)
                    End If
                End If

                If CType(modSpecs, TemperatureModuleSpecs).WireCount <> ValtaRa.Constants.WireCounts.UNDEFINED Then
                    strName += "/" & _dbIOQuantity.GetValueForCode("WIRECOUNT", CType(modSpecs, TemperatureModuleSpecs).WireCount, connection, transaction)
                End If
            ElseIf TypeOf modSpecs Is PressureModuleSpecs Then
                strName = _dbIOQuantity.GetValueForCode("PRESSTYPE", CType(modSpecs, PressureModuleSpecs).PressureType, connection, transaction).ToLower
            Else
                strName = _dbIOQuantity.GetMeasUnitData(modSpecs.Range.Unit.UnitCode, connection, transaction).Symbol
                If TypeOf modSpecs Is ElectricalModuleSpecs Then
                    If CType(modSpecs, ElectricalModuleSpecs).WireCount <> ValtaRa.Constants.WireCounts.UNDEFINED Then
                        strName += "/" & _dbIOQuantity.GetValueForCode("WIRECOUNT", CType(modSpecs, ElectricalModuleSpecs).WireCount, connection, transaction)
                    End If
                End If
            End If
            strName += "/" & modSpecs.Range.Low.Reading.ToString & "-" & modSpecs.Range.High.Reading.ToString & "/" &
                       _dbIOQuantity.GetValueForCode("DIOMETHOD", CInt(modSpecs.DataIOMethod), connection, transaction).ToLower
            ' Commas become dots, so a name whose range text came out as "0,5-10" is stored as
            ' "0.5-10".
            strName = strName.Replace(",", ".")
            ' The N prefix makes a Unicode literal, and DuplicateApostrophe keeps quotes inside
            ' the name from ending the literal early.
            Values.Append("N'" + DuplicateApostrophe(strName) + "', ")

            Attributes.Append("QUANTITYCODE, ")
            ' QUANTITYCODE comes from the quantity of the range's low end.
            Values.Append(CInt(modSpecs.Range.LowQty.QuantityCode).ToString & ", ")

            If TypeOf modSpecs Is PressureModuleSpecs Then
                Attributes.Append("PTYPECODE, ")
                Values.Append(CInt(CType(modSpecs, PressureModuleSpecs).PressureType).ToString & ", ")
            End If

            If TypeOf modSpecs Is TemperatureModuleSpecs Then
                Attributes.Append("STYPECODE, ")
                Values.Append(CType(modSpecs, TemperatureModuleSpecs).Sensor.Type.ToString & ", ")

                Attributes.Append("TEMPSCALECODE, ")
                Values.Append(CInt(CType(modSpecs, TemperatureModuleSpecs).Sensor.TempScale).ToString & ", ")

                If TypeOf CType(modSpecs, TemperatureModuleSpecs).Sensor Is ValtaRa.SensorTC Then
                    If CType(CType(modSpecs, TemperatureModuleSpecs).Sensor, ValtaRa.SensorTC).RJ IsNot Nothing AndAlso CType(CType(modSpecs, TemperatureModuleSpecs).Sensor, ValtaRa.SensorTC).RJ.Mode <> ValtaRa.Constants.RJModes.UNDEFINED Then
                        Attributes.Append("RJMODECODE, ")
                        Values.Append(CType(CType(modSpecs, TemperatureModuleSpecs).Sensor, ValtaRa.SensorTC).RJ.Mode.ToString & ", ")
                    End If
                End If
            End If

            Attributes.Append("DIOMCODE, ")
            ' An undefined IO method is stored as -1 rather than as its enum value.
            If modSpecs.DataIOMethod = ValtaRa.Constants.IOMethods.UNDEFINED Then
                Values.Append((-1).ToString & ", ")
            Else
                Values.Append(CInt(modSpecs.DataIOMethod).ToString & ", ")
            End If

            Attributes.Append("RANGE0, ")
            Values.Append(sSQLDecimalPoint(modSpecs.Range.Low.Reading.ToString) & ", ")

            Attributes.Append("RANGE0RESOLUTION, ")
            If modSpecs.Range.Low.Resolution < 100 Then ' Resolution 100 => Nothing
                Values.Append(modSpecs.Range.Low.Resolution.ToString & ", ")
            Else
                ' The resolution is derived again by parsing the reading text into a new Value
                ' with away-from-zero rounding.
                Values.Append((New Value(modSpecs.Range.Low.Reading.ToString, Value.UseAwayFromZeroRounding)).Resolution.ToString & ", ")
            End If

            Attributes.Append("RANGE100, ")
            Values.Append(sSQLDecimalPoint(modSpecs.Range.High.Reading.ToString) & ", ")

            Attributes.Append("RANGE100RESOLUTION, ")
            If modSpecs.Range.High.Resolution < 100 Then
                Values.Append(modSpecs.Range.High.Resolution.ToString & ", ")
            Else
                Values.Append((New Value(modSpecs.Range.High.Reading.ToString, Value.UseAwayFromZeroRounding)).Resolution.ToString & ", ")
            End If


            Attributes.Append("RANGEUNITCODE, ")
            Values.Append(modSpecs.Range.Unit.UnitCode.ToString + ", ")

            ' These casts require modSpecs to be an UncertaintySpecs; otherwise CType raises
            ' InvalidCastException, which the OleDbException handler does not catch.
            If CType(modSpecs, UncertaintySpecs).AdditivePart IsNot Nothing Then
                ' A missing, illegal or zero additive part writes NULL to both BASEERROR columns,
                ' so the column list is the same in every case.
                If Not CType(modSpecs, UncertaintySpecs).AdditivePart.Value.IsIllegalValue AndAlso
                         CType(modSpecs, UncertaintySpecs).AdditivePart.Value <> New Value(0, Value.UseAwayFromZeroRounding) Then
                    Attributes.Append("BASEERROR, ")
                    Values.Append(sSQLDecimalPoint(CType(modSpecs, UncertaintySpecs).AdditivePart.Value.Reading.ToString) + ", ")

                    Attributes.Append("BASEERRORRESOLUTION, ")
                    If CType(modSpecs, UncertaintySpecs).AdditivePart.Value.Resolution < 100 Then
                        Values.Append(CType(modSpecs, UncertaintySpecs).AdditivePart.Value.Resolution.ToString + ", ")
                    Else
                        Values.Append((New Value(CType(modSpecs, UncertaintySpecs).AdditivePart.Value.Reading.ToString, Value.UseAwayFromZeroRounding)).Resolution.ToString & ", ")
                    End If
                Else
                    Attributes.Append("BASEERROR, ")
                    Values.Append("NULL, ")

                    Attributes.Append("BASEERRORRESOLUTION, ")
                    Values.Append("NULL, ")
                End If
            Else
                Attributes.Append("BASEERROR, ")
                Values.Append("NULL, ")

                Attributes.Append("BASEERRORRESOLUTION, ")
                Values.Append("NULL, ")
            End If


            ' The percent part follows the same rules and fills the RELATIVEERROR columns.
            If CType(modSpecs, UncertaintySpecs).PercentPart IsNot Nothing Then
                If Not CType(modSpecs, UncertaintySpecs).PercentPart.Value.IsIllegalValue AndAlso
                    CType(modSpecs, UncertaintySpecs).PercentPart.Value <> New Value(0, Value.UseAwayFromZeroRounding) Then
                    Attributes.Append("RELATIVEERROR, ")
                    Values.Append(sSQLDecimalPoint(CType(modSpecs, UncertaintySpecs).PercentPart.Value.Reading.ToString) + ", ")

                    Attributes.Append("RELATIVEERRORRESOLUTION, ")
                    If CType(modSpecs, UncertaintySpecs).PercentPart.Value.Resolution < 100 Then
                        Values.Append(CType(modSpecs, UncertaintySpecs).PercentPart.Value.Resolution.ToString + ", ")
                    Else
                        Values.Append((New Value(CType(modSpecs, UncertaintySpecs).PercentPart.Value.Reading.ToString, Value.UseAwayFromZeroRounding)).Resolution.ToString & ", ")
                    End If
                Else
                    Attributes.Append("RELATIVEERROR, ")
                    Values.Append("NULL, ")
                    Attributes.Append("RELATIVEERRORRESOLUTION, ")
                    Values.Append("NULL, ")
                End If
            Else
                Attributes.Append("RELATIVEERROR, ")
                Values.Append("NULL, ")
                Attributes.Append("RELATIVEERRORRESOLUTION, ")
                Values.Append("NULL, ")
            End If

            Attributes.Append("SUPERPOSMETHODCODE, ")
            Values.Append(CInt(CType(modSpecs, UncertaintySpecs).SuperPosMethod).ToString & ", ")

            Attributes.Append("SPECFORMCODE, ")
            Values.Append(CInt(modSpecs.SpecsCalcAlgorithm).ToString & ", ")

            If modSpecs.OperatingTemperature IsNot Nothing Then 'Operating temperature
                ' Both operating-temperature columns are written when at least one bound is legal
                ' and non-zero. Format "0.##" keeps at most two decimals, so 23.456 becomes
                ' "23.46". When neither bound qualifies, both columns are left out.
                If Not modSpecs.OperatingTemperature.Low.IsIllegalValue AndAlso modSpecs.OperatingTemperature.Low <> New Value(0, Value.UseAwayFromZeroRounding) Or
                    Not modSpecs.OperatingTemperature.High.IsIllegalValue AndAlso modSpecs.OperatingTemperature.High <> New Value(0, Value.UseAwayFromZeroRounding) Then
                    Attributes.Append("MINOPTEMP, ")
                    Values.Append(sSQLDecimalPoint(Format(modSpecs.OperatingTemperature.Low.Reading, "0.##")) & ", ")

                    Attributes.Append("MAXOPTEMP, ")
                    Values.Append(sSQLDecimalPoint(Format(modSpecs.OperatingTemperature.High.Reading, "0.##")) & ", ")
                End If
            End If
            If CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange IsNot Nothing Then
                ' The excluded temperature range fills MINREFTEMP and MAXREFTEMP under the same
                ' rule.
                If Not CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange.Low.IsIllegalValue AndAlso CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange.Low <> New Value(0, Value.UseAwayFromZeroRounding) Or
                    Not CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange.High.IsIllegalValue AndAlso CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange.High <> New Value(0, Value.UseAwayFromZeroRounding) Then
                    Attributes.Append("MINREFTEMP, ")
                    Values.Append(sSQLDecimalPoint(Format(CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange.Low.Reading, "0.##")) & ", ")

                    Attributes.Append("MAXREFTEMP, ")
                    Values.Append(sSQLDecimalPoint(Format(CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange.High.Reading, "0.##")) & ", ")
                End If
            End If
            ' TEMPUNITCODE comes from the operating temperature when one exists, otherwise from
            ' the excluded range. When neither exists, the column is omitted.
            If modSpecs.OperatingTemperature IsNot Nothing Then
                If modSpecs.OperatingTemperature.Unit.ToString IsNot "" Then
                    Attributes.Append("TEMPUNITCODE, ")
                    Values.Append(modSpecs.OperatingTemperature.Unit.UnitCode.ToString + ", ")

                Else
                    Attributes.Append("TEMPUNITCODE, ")
                    Values.Append("NULL, ")
                End If
            ElseIf CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange IsNot Nothing Then
                Attributes.Append("TEMPUNITCODE, ")
                Values.Append(CType(modSpecs, UncertaintySpecs).TemperatureExcludeRange.Unit.UnitCode.ToString + ", ")
            End If

            ' TEMPCOEFF is written only when a coefficient exists, and an illegal value becomes
            ' NULL. Unlike the other resolutions, its resolution is used as it is, with no
            ' fallback for 100 or more.
            If CType(modSpecs, UncertaintySpecs).TemperatureCoefficient IsNot Nothing Then
                If Not CType(modSpecs, UncertaintySpecs).TemperatureCoefficient.Value.IsIllegalValue Then
                    Attributes.Append("TEMPCOEFF, ")
                    Values.Append(sSQLDecimalPoint(CType(modSpecs, UncertaintySpecs).TemperatureCoefficient.Value.Reading.ToString) + ", ")
                    Attributes.Append("TEMPCOEFFRESOLUTION, ")
                    Values.Append(CType(modSpecs, UncertaintySpecs).TemperatureCoefficient.Value.Resolution.ToString + ", ")
                Else
                    Attributes.Append("TEMPCOEFF, ")
                    Values.Append("NULL, ")
                    Attributes.Append("TEMPCOEFFRESOLUTION, ")
                    Values.Append("NULL, ")
                End If
            End If

            ' WIRECOUNTCODE is added only for electrical or temperature specs with a defined wire
            ' count.
            If TypeOf modSpecs Is ElectricalModuleSpecs Then
                If CType(modSpecs, ElectricalModuleSpecs).WireCount <> ValtaRa.Constants.WireCounts.UNDEFINED Then
                    Attributes.Append("WIRECOUNTCODE, ")
                    Values.Append(CInt(CType(modSpecs, ElectricalModuleSpecs).WireCount).ToString & ", ")
                    strName += "/" & _dbIOQuantity.GetValueForCode("WIRECOUNT", CType(modSpecs,
                                                                                      ElectricalModuleSpecs).WireCount, connection, transaction)
                End If
            ElseIf TypeOf modSpecs Is TemperatureModuleSpecs Then
                If CType(modSpecs, TemperatureModuleSpecs).WireCount <> ValtaRa.Constants.WireCounts.UNDEFINED Then
                    Attributes.Append("WIRECOUNTCODE, ")
                    Values.Append(CInt(CType(modSpecs, TemperatureModuleSpecs).WireCount).ToString & ", ")

                    strName += "/" & _dbIOQuantity.GetValueForCode("WIRECOUNT", CType(modSpecs, TemperatureModuleSpecs).WireCount, connection, transaction)
                End If

            End If


            ' The casts require the caller's connection and transaction to be OleDb objects.
            ' CALMODULECODE takes modCode, and ISMANUFSPEC is always 1.
            comm = New OleDbCommand("INSERT INTO MODRANGE (" & Attributes.ToString & "CALMODULECODE,ISMANUFSPEC) VALUES(" & Values.ToString & modCode & ",1)", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))

            comm.ExecuteNonQuery()
            comm.Dispose()
        Catch ex As OleDbException
            ' Rethrows the original OleDbException unchanged; Finally still disposes the command.
            Throw
        Finally
            If Not comm Is Nothing Then comm.Dispose()
        End Try
    End Sub

#End Region

End Class
