' Writes the stored description of one I/O entity by filling and running prepared OleDb update
' commands on the caller's connection and transaction. That description covers role, quantity,
' range, range unit and data I/O method, plus sensor, reference junction, signal and channel
' settings that depend on the block's type. Digital-category blocks go through one command and,
' when flagged, an extra digital instrument data update. All other blocks go through a second
' command filled by type-specific sections for pressure, temperature, electrical and state blocks.
' The range unit is resolved against the unit tables first, which can insert or update a unit row
' and report a new symbol back through a ByRef argument. For some save sources a third command
' follows, which reuses wire counts gathered while the second command was being filled.
Imports AldeNex.Helpers
Imports ValtaRa

Partial Public Class DbIOInstrument
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Updates the entity rows of function funcCode from ioBlock. sNewMeasUnit is assigned only
    ''' when a new unit row is inserted for a non-client block, and then holds that unit's symbol;
    ''' on every other path the caller's value is left as it was. Nothing runs when ioBlock is
    ''' Nothing. A failing command raises out of this method, and any rollback is left to the
    ''' caller's transaction.
    ''' </summary>
    Public Sub UpdateEntity(ByVal SaveSource As Constants.SaveSources, _
                            ByVal ioBlock As IOBlock, _
                            ByVal funcCode As Integer, _
                            ByRef sNewMeasUnit As Object, _
                            ByVal connection As IDbConnection, _
                            ByVal transaction As IDbTransaction)

        ' Both wire counts are gathered while the second command is filled and are written only by
        ' the third command. In the digital branch they stay 0, which later becomes null.
        Dim nWiresNbr As Integer = 0              'Variable used to store the wire count
        Dim nExtWiresNbr As Integer = 0           'Variable used to store the extension wire count
        Dim cmdParameters As OleDb.OleDbParameterCollection
        If ioBlock IsNot Nothing Then
            ' Digital-category blocks use a narrower command that only takes role, quantity,
            ' range, unit and data I/O method. Every other category uses the full command below.
            If ioBlock.Category = Constants.Categories.DigitalVariable Then
                cmdParameters = cmdUpdateDigitalEntity.Parameters
                ' The command objects are shared members reused on every call, so their parameters
                ' are reset before this entity's values are assigned. A parameter that a path
                ' below does not assign keeps whatever ClearParameters left in it.
                ClearParameters(cmdParameters)

                With cmdUpdateDigitalEntity
                    ' The command is rebound on each call so the update runs inside the caller's
                    ' transaction, next to the unit lookups and inserts made with the same pair.
                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("FUNCCODE").Value = funcCode
                    .Parameters("ENTITYROLECODE").Value = ioBlock.Role


                    '******* entity range

                    If ioBlock.Role = Constants.EntityRoles.Client AndAlso ioBlock.Unit.QuantityCode = 0 AndAlso TypeOf ioBlock Is IOBlockElectrical Then
                        'in this case, a signal symbol has already set the unit to 0
                        .Parameters("QUANTITYCODE").Value = Constants.Quantities.Undefined
                    Else
                        ' Quantity 0 is mapped to Undefined only for a client-role electrical
                        ' block; every other block writes its stored quantity code unchanged.
                        .Parameters("QUANTITYCODE").Value = ioBlock.Unit.QuantityCode
                    End If
                    .Parameters("RANGE0").Value = ioBlock.Range.Low
                    .Parameters("RANGE100").Value = ioBlock.Range.High
                    'the unit must be handled in three different ways
                    'if unit code is uptodate, use it
                    'if factor and constant are uptodate, get code from database
                    'if code is unknown, create a new unitcode in the database
                    If ioBlock.Unit.UnitCode <> Integer.MinValue Then
                        ' Integer.MinValue marks a unit whose code was never set. A negative code
                        ' on a non-temperature quantity is written as it stands, with no database
                        ' check. A temperature unit with a negative code falls through to the
                        ' lookups below.
                        If Not (ioBlock.Unit.QuantityCode = Constants.Quantities.TEMPERATURE) And ioBlock.Unit.UnitCode < 0 Then
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        ElseIf ioBlock.Unit.UnitCode <> 0 AndAlso ioBlock.Unit.UnitCode = _dbIOQuantity.GetCodeForUnit(ioBlock.Unit.Symbol, connection, transaction) Then
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        Else
                            ' The fallback lookup uses both quantity and symbol. Its result picks
                            ' one of three paths: update a user-defined unit, reuse the code, or
                            ' insert a new unit.
                            Dim code As Integer = _dbIOQuantity.GetCodeForQuantityUnit(ioBlock.Unit.QuantityCode, ioBlock.Unit.Symbol, connection, transaction)
                            ' A unit under the user-defined quantity is updated in place, and the
                            ' code returned by UpdateUserDefinedUnit is the one written. The code
                            ' found by the lookup is not written on this path.
                            If code > 0 AndAlso ioBlock.Unit.QuantityCode = Constants.Quantities.UserdefinedQuantity Then
                                code = _dbIOQuantity.UpdateUserDefinedUnit(ioBlock.Unit, code, connection, transaction)
                                .Parameters("RANGEUNITCODE").Value = code
                            ElseIf code <> 0 Then
                                ' Any other nonzero lookup result, negative ones included, is
                                ' written as the range unit code without changing the block's own
                                ' unit.
                                .Parameters("RANGEUNITCODE").Value = code
                            Else
                                ' Only non-client blocks may create a unit row. The inserted unit
                                ' replaces Range.Unit, its symbol is handed back through
                                ' sNewMeasUnit, and the parameter is then read back from
                                ' ioBlock.Unit. Client blocks whose unit is unknown get a null
                                ' range unit instead.
                                If ioBlock.Role <> Constants.EntityRoles.Client Then
                                    ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(ioBlock.Unit, connection, transaction)
                                    sNewMeasUnit = ioBlock.Range.Unit.Symbol
                                    .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                                Else
                                    .Parameters("RANGEUNITCODE").Value = DBNull.Value
                                End If
                            End If
                        End If

                    Else
                        ' le plus probable
                        Dim code As Integer = _dbIOQuantity.GetCodeForQuantityUnit(ioBlock.Unit.QuantityCode, ioBlock.Unit.Symbol, connection, transaction)
                        ' This branch handles a unit that has never been assigned a code. It uses
                        ' the same quantity-and-symbol lookup and the same user-defined update as
                        ' above.
                        If code > 0 AndAlso ioBlock.Unit.QuantityCode = Constants.Quantities.UserdefinedQuantity Then
                            code = _dbIOQuantity.UpdateUserDefinedUnit(ioBlock.Unit, code, connection, transaction)
                            .Parameters("RANGEUNITCODE").Value = code
                        ElseIf code <> 0 Then
                            ' Unlike the branch above, a found code is also pushed back into the
                            ' block. Range.Unit is rebuilt with that code and the existing symbol,
                            ' factor and constant, so later saves of this block take the
                            ' known-code path. The parameter is then read from ioBlock.Unit after
                            ' that replacement.
                            ioBlock.Range.Unit = New MeasUnit(ioBlock.Unit.QuantityCode, _
                                                              code, _
                                                              ioBlock.Unit.Symbol, _
                                                              ioBlock.Unit.Factor, _
                                                              ioBlock.Unit.Const, _
                                                              code)
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        Else
                            If ioBlock.Role <> Constants.EntityRoles.Client Then
                                ' With an empty symbol, a placeholder unit is inserted in its
                                ' place, with a single-space symbol, factor 1 and constant 0 under
                                ' the block's quantity. With a non-empty symbol, the block's own
                                ' unit is inserted.
                                If ioBlock.Unit.Symbol.Length > 0 Then
                                    ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(ioBlock.Unit, connection, transaction)
                                Else
                                    ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(New MeasUnit(ioBlock.Unit.QuantityCode, 0, " ", 1, 0, 1), connection, transaction)
                                End If
                                sNewMeasUnit = ioBlock.Range.Unit.Symbol
                                .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                            Else
                                .Parameters("RANGEUNITCODE").Value = DBNull.Value
                            End If
                        End If
                    End If

                    ' A data I/O method of 0 is stored as null rather than as the number 0.
                    If ioBlock.DataIOMethod = 0 Then
                        .Parameters("DIOMCODE").Value = DBNull.Value
                    Else
                        .Parameters("DIOMCODE").Value = ioBlock.DataIOMethod
                    End If
                    .ExecuteNonQuery()
                End With

                ' The extra digital instrument data update runs after the entity row is written,
                ' and only for IOBlockDigital instances whose DigitalInstrumentData test is true.
                If TypeOf ioBlock Is IOBlockDigital Then
                    If DirectCast(ioBlock, IOBlockDigital).DigitalInstrumentData Then
                        UpdateDigitalInstrumentData(SaveSource, ioBlock, funcCode, connection, transaction)
                    End If
                End If
            Else
                ' Non-digital categories use the full update command. Its extra type-specific
                ' parameters are filled in sections keyed on the block's runtime type.
                cmdParameters = cmdUpdateEntity.Parameters
                ClearParameters(cmdParameters)

                With cmdUpdateEntity
                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("FUNCCODE").Value = funcCode
                    .Parameters("ENTITYROLECODE").Value = ioBlock.Role

                    '******* entity range

                    If ioBlock.Role = Constants.EntityRoles.Client AndAlso _
                        ioBlock.Unit.QuantityCode = 0 AndAlso _
                        TypeOf ioBlock Is IOBlockElectrical Then
                        'in this case, a signal symbol has already set the unit to 0
                        .Parameters("QUANTITYCODE").Value = Constants.Quantities.Undefined
                    Else
                        .Parameters("QUANTITYCODE").Value = ioBlock.Unit.QuantityCode
                    End If
                    .Parameters("RANGE0").Value = ioBlock.Range.Low
                    .Parameters("RANGE100").Value = ioBlock.Range.High
                    'the unit must be handled in three different ways
                    'if unit code is uptodate, use it
                    'if factor and constant are uptodate, get code from database
                    'if code is unknown, create a new unitcode in the database
                    If ioBlock.Unit.UnitCode <> Integer.MinValue Then
                        ' This unit resolution repeats the digital branch step for step, so any
                        ' change to one must be made in both to keep the two commands storing
                        ' units alike.
                        If Not (ioBlock.Unit.QuantityCode = Constants.Quantities.TEMPERATURE) And ioBlock.Unit.UnitCode < 0 Then
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        ElseIf ioBlock.Unit.UnitCode <> 0 AndAlso ioBlock.Unit.UnitCode = _dbIOQuantity.GetCodeForUnit(ioBlock.Unit.Symbol, connection, transaction) Then
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        Else
                            Dim code As Integer = _dbIOQuantity.GetCodeForQuantityUnit(ioBlock.Unit.QuantityCode, ioBlock.Unit.Symbol, connection, transaction)
                            If code > 0 AndAlso ioBlock.Unit.QuantityCode = Constants.Quantities.UserdefinedQuantity Then
                                code = _dbIOQuantity.UpdateUserDefinedUnit(ioBlock.Unit, code, connection, transaction)
                                .Parameters("RANGEUNITCODE").Value = code
                            ElseIf code <> 0 Then
                                .Parameters("RANGEUNITCODE").Value = code
                            Else
                                If ioBlock.Role <> Constants.EntityRoles.Client Then
                                    ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(ioBlock.Unit, connection, transaction)
                                    sNewMeasUnit = ioBlock.Range.Unit.Symbol
                                    .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                                Else
                                    .Parameters("RANGEUNITCODE").Value = DBNull.Value
                                End If
                            End If
                        End If
                    Else
                        ' le plus probable
                        Dim code As Integer = _dbIOQuantity.GetCodeForQuantityUnit(ioBlock.Unit.QuantityCode, ioBlock.Unit.Symbol, connection, transaction)
                        If code > 0 AndAlso ioBlock.Unit.QuantityCode = Constants.Quantities.UserdefinedQuantity Then
                            code = _dbIOQuantity.UpdateUserDefinedUnit(ioBlock.Unit, code, connection, transaction)
                            .Parameters("RANGEUNITCODE").Value = code
                        ElseIf code <> 0 Then
                            ioBlock.Range.Unit = New MeasUnit(ioBlock.Unit.QuantityCode, _
                                                              code, _
                                                              ioBlock.Unit.Symbol, _
                                                              ioBlock.Unit.Factor, _
                                                              ioBlock.Unit.Const, _
                                                              code)
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        Else
                            If ioBlock.Role <> Constants.EntityRoles.Client Then
                                If ioBlock.Unit.Symbol.Length > 0 Then
                                    ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(ioBlock.Unit, connection, transaction)
                                Else
                                    ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(New MeasUnit(ioBlock.Unit.QuantityCode, 0, " ", 1, 0, 1), connection, transaction)
                                End If
                                sNewMeasUnit = ioBlock.Range.Unit.Symbol
                                .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                            Else
                                .Parameters("RANGEUNITCODE").Value = DBNull.Value
                            End If
                        End If
                    End If

                    If ioBlock.DataIOMethod = 0 Then
                        .Parameters("DIOMCODE").Value = DBNull.Value
                    Else
                        .Parameters("DIOMCODE").Value = ioBlock.DataIOMethod
                    End If

                    ' The pressure type is written only for pressure blocks with a nonzero type;
                    ' every other block gets null.
                    If TypeOf ioBlock Is IOBlockPressure Then
                        If DirectCast(ioBlock, IOBlockPressure).PressureType Then
                            .Parameters("PTYPECODE").Value = DirectCast(ioBlock, IOBlockPressure).PressureType
                        Else
                            .Parameters("PTYPECODE").Value = DBNull.Value
                        End If
                    Else
                        .Parameters("PTYPECODE").Value = DBNull.Value
                    End If

                    ' The temperature section sets scale, sensor type and reference junction
                    ' fields, and computes the wire count later used by the third command. When
                    ' TempSensor is Nothing, none of these parameters is assigned here.
                    If TypeOf ioBlock Is IOBlockTemperature Then
                        If DirectCast(ioBlock, IOBlockTemperature).TempSensor IsNot Nothing Then
                            ' A zero temperature scale counts as unset and is stored as null; any
                            ' other scale is stored as its integer value.
                            If DirectCast(ioBlock, IOBlockTemperature).TempSensor.TempScale Then
                                .Parameters("TEMPSCALECODE").Value = CInt(DirectCast(ioBlock, IOBlockTemperature).TempSensor.TempScale)
                            Else
                                .Parameters("TEMPSCALECODE").Value = DBNull.Value
                            End If
                            ' Callendar-Van Dusen sensors are custom sensors, matched by name
                            ' within their sensor family. An existing row is updated and a missing
                            ' one is saved, and the code either call returns becomes the sensor
                            ' type code.
                            If TypeOf DirectCast(ioBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                                cmdGetCustomSensorByValue.Connection = connection
                                cmdGetCustomSensorByValue.Transaction = transaction
                                cmdGetCustomSensorByValue.Parameters("VALUE").Value = DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name
                                cmdGetCustomSensorByValue.Parameters("SENSORFAMILYCODE").Value = Constants.SensorFamilies.CALLENDAR_VAN_DUSEN
                                Dim reader As IDataReader = cmdGetCustomSensorByValue.ExecuteReader()
                                If reader.Read() Then
                                    Dim nCode As Integer = reader("CODE")
                                    ' The reader is closed before the update call, which receives
                                    ' the same connection and transaction, so no reader is left
                                    ' open on that connection while it runs.
                                    reader.Close()
                                    nCode = UpdateSensorCallendarVanDusen(nCode, DirectCast(DirectCast((ioBlock), IOBlockTemperature).TempSensor, SensorCallendarVanDusen), connection, transaction)
                                    .Parameters("STYPECODE").Value = nCode
                                Else
                                    reader.Close()
                                    ' No matching custom sensor was found, so a new one is saved
                                    ' and its returned code is used as the sensor type.
                                    Dim nSTypeCode As Integer = SaveSensorCallendarVanDusen(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen), connection, transaction)
                                    .Parameters("STYPECODE").Value = nSTypeCode
                                End If
                            Else
                                ' Other sensor kinds store their Type directly, and a zero type is
                                ' written as null.
                                If DirectCast(ioBlock, IOBlockTemperature).TempSensor.Type Then
                                    .Parameters("STYPECODE").Value = DirectCast(ioBlock, IOBlockTemperature).TempSensor.Type
                                Else
                                    .Parameters("STYPECODE").Value = DBNull.Value
                                End If
                            End If

                            ' Only thermocouples carry reference junction data. A sensor of any
                            ' other kind gets null mode, value and unit below, and its external
                            ' sensor type is not assigned here.
                            If TypeOf DirectCast(ioBlock, IOBlockTemperature).TempSensor Is SensorTC Then
                                If DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ IsNot Nothing Then
                                    .Parameters("RJMODECODE").Value = DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ.Mode
                                Else
                                    .Parameters("RJMODECODE").Value = DBNull.Value
                                End If
                                ' A manual reference junction stores its reading and unit code
                                ' only when a temperature is present and not flagged illegal;
                                ' otherwise both are null. Any other junction kind also stores
                                ' null value and unit.
                                If TypeOf DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ManualRJ Then
                                    If DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is Nothing OrElse _
                                     DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature Is Nothing OrElse _
                                     DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature.Value.IsIllegalValue Then
                                        .Parameters("RJVALUE").Value = DBNull.Value
                                        .Parameters("RJUNITCODE").Value = DBNull.Value
                                    Else
                                        .Parameters("RJVALUE").Value = DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature.Value.Reading
                                        .Parameters("RJUNITCODE").Value = DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature.Unit.UnitCode
                                    End If
                                Else
                                    .Parameters("RJVALUE").Value = DBNull.Value
                                    .Parameters("RJUNITCODE").Value = DBNull.Value
                                End If
                                ' An external reference junction records its sensor's type code
                                ' and wire count. If the junction or its sensor is missing, or the
                                ' junction is not external, the external type is null and the
                                ' external wire count is 0.
                                If TypeOf DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ExternalRJ Then
                                    If DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ IsNot Nothing AndAlso _
                                        DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor IsNot Nothing Then
                                        ' An RTD reference sensor uses its Type directly. An
                                        ' external sensor that is neither RTD nor Callendar-Van
                                        ' Dusen sets neither the external type nor the external
                                        ' wire count here.
                                        If TypeOf DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor Is SensorRTD Then
                                            .Parameters("EXTSTYPECODE").Value = DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor.Type
                                            nExtWiresNbr = DirectCast(DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorRTD).WiresNbr
                                        ElseIf TypeOf DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor Is SensorCallendarVanDusen Then
                                            ' A Callendar-Van Dusen reference sensor is resolved
                                            ' the same way as a main sensor of that family, with
                                            ' the returned code written as the external sensor
                                            ' type.
                                            nExtWiresNbr = DirectCast(DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen).WiresNbr
                                            cmdGetCustomSensorByValue.Connection = connection
                                            cmdGetCustomSensorByValue.Transaction = transaction
                                            cmdGetCustomSensorByValue.Parameters("VALUE").Value = DirectCast(DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen).Name
                                            cmdGetCustomSensorByValue.Parameters("SENSORFAMILYCODE").Value = Constants.SensorFamilies.CALLENDAR_VAN_DUSEN
                                            Dim reader As IDataReader = cmdGetCustomSensorByValue.ExecuteReader()
                                            If reader.Read() Then
                                                Dim nCode As Integer = reader("CODE")
                                                reader.Close()
                                                nCode = UpdateSensorCallendarVanDusen(nCode, DirectCast(DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen), connection, transaction)
                                                .Parameters("EXTSTYPECODE").Value = nCode
                                            Else
                                                reader.Close()
                                                Dim nSTypeCode As Integer = SaveSensorCallendarVanDusen(DirectCast(DirectCast(DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen), connection, transaction)
                                                .Parameters("EXTSTYPECODE").Value = nSTypeCode
                                            End If
                                        End If
                                    Else
                                        .Parameters("EXTSTYPECODE").Value = DBNull.Value
                                        nExtWiresNbr = 0
                                    End If
                                Else
                                    .Parameters("EXTSTYPECODE").Value = DBNull.Value
                                    nExtWiresNbr = 0
                                End If
                            Else
                                .Parameters("RJMODECODE").Value = DBNull.Value
                                .Parameters("RJVALUE").Value = DBNull.Value
                                .Parameters("RJUNITCODE").Value = DBNull.Value
                            End If
                            ' The main sensor's wire count is kept for the third command. For
                            ' example, a 4-wire RTD leaves nWiresNbr at 4, which later becomes
                            ' WIRECOUNTCODE 4, while a thermocouple leaves 0, which becomes null.
                            If TypeOf DirectCast(ioBlock, IOBlockTemperature).TempSensor Is SensorRTD Then
                                If DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr Then
                                    nWiresNbr = DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr
                                Else
                                    nWiresNbr = 0
                                End If
                            ElseIf TypeOf DirectCast(ioBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                                If DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr Then
                                    nWiresNbr = DirectCast(DirectCast(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr
                                Else
                                    nWiresNbr = 0
                                End If
                            Else
                                nWiresNbr = 0
                            End If
                        End If
                    Else
                        ' For blocks that are not temperature blocks, every temperature field is
                        ' nulled and the wire count is reset. The external sensor type is not
                        ' assigned on this path.
                        nWiresNbr = 0
                        .Parameters("TEMPSCALECODE").Value = DBNull.Value
                        .Parameters("STYPECODE").Value = DBNull.Value
                        .Parameters("RJMODECODE").Value = DBNull.Value
                        .Parameters("RJVALUE").Value = DBNull.Value
                        .Parameters("RJUNITCODE").Value = DBNull.Value
                    End If


                    ' An electrical block's own wire count overrides whatever the temperature
                    ' section left, with zero meaning none.
                    If TypeOf ioBlock Is IOBlockElectrical Then
                        Dim electricalIOBlock As IOBlockElectrical = DirectCast(ioBlock, IOBlockElectrical)
                        If electricalIOBlock.WiresNbr Then
                            nWiresNbr = electricalIOBlock.WiresNbr
                        Else
                            nWiresNbr = 0
                        End If
                        ' A contact type is stored only for a frequency unit read with the pulse
                        ' method and a nonzero contact type; every other combination stores null.
                        If IsFrequencyUnit(electricalIOBlock.Unit.UnitCode) AndAlso _
                            electricalIOBlock.DataIOMethod = Constants.IOMethods.Pulse And _
                            electricalIOBlock.ContactType <> 0 Then
                            .Parameters("CONTACTTYPECODE").Value = CInt(electricalIOBlock.ContactType)
                        Else
                            .Parameters("CONTACTTYPECODE").Value = DBNull.Value
                        End If
                        'RIL048
                        'Input and output pulse frequency signals
                        If electricalIOBlock.DataIOMethod = Constants.IOMethods.Pulse And _
                            electricalIOBlock.TriggerLevel IsNot Nothing Then
                            ' Pulse signals store a trigger level, or null when its value is
                            ' flagged illegal. TRIGAMPLUNITCODE is shared with the amplitude case
                            ' and here takes the trigger's unit, while amplitude and waveform are
                            ' nulled.
                            If Not electricalIOBlock.TriggerLevel.Value.IsIllegalValue Then
                                .Parameters("FREQTRIG").Value = electricalIOBlock.TriggerLevel.Value.Reading
                            Else
                                .Parameters("FREQTRIG").Value = DBNull.Value
                            End If
                            .Parameters("TRIGAMPLUNITCODE").Value = CInt(electricalIOBlock.TriggerLevel.UnitCode)
                            .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                            .Parameters("WAVEFORMCODE").Value = DBNull.Value

                        ElseIf electricalIOBlock.DataIOMethod <> Constants.IOMethods.Pulse And _
                            electricalIOBlock.Amplitude IsNot Nothing Then
                            ' Non-pulse signals with an amplitude store the amplitude, its unit in
                            ' the shared unit column, and a nonzero waveform. The trigger level is
                            ' nulled.
                            If Not electricalIOBlock.Amplitude.Value.IsIllegalValue Then
                                .Parameters("FREQAMPLITUDE").Value = electricalIOBlock.Amplitude.Value.Reading
                            Else
                                .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                            End If
                            .Parameters("TRIGAMPLUNITCODE").Value = CInt(electricalIOBlock.Amplitude.UnitCode)
                            If electricalIOBlock.WaveForm Then
                                .Parameters("WAVEFORMCODE").Value = CInt(electricalIOBlock.WaveForm)
                            Else
                                .Parameters("WAVEFORMCODE").Value = DBNull.Value
                            End If
                            .Parameters("FREQTRIG").Value = DBNull.Value
                        Else
                            ' A pulse block without a trigger, or a non-pulse block without an
                            ' amplitude, stores null for all four signal fields.
                            .Parameters("FREQTRIG").Value = DBNull.Value
                            .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                            .Parameters("TRIGAMPLUNITCODE").Value = DBNull.Value
                            .Parameters("WAVEFORMCODE").Value = DBNull.Value
                        End If
                    Else
                        ' The temperature wire count must survive this reset, so only blocks that
                        ' are neither electrical nor temperature are reset to 0.
                        If Not TypeOf ioBlock Is IOBlockTemperature Then
                            nWiresNbr = 0
                        End If
                        .Parameters("FREQTRIG").Value = DBNull.Value
                        .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                        .Parameters("TRIGAMPLUNITCODE").Value = DBNull.Value
                        .Parameters("WAVEFORMCODE").Value = DBNull.Value
                    End If

                    If TypeOf ioBlock Is IOBlockState Then
                        'RIL048
                        Dim stateIOBlock As IOBlockState = DirectCast(ioBlock, IOBlockState)
                        ' State blocks set the contact type on their own rule, pulse method with a
                        ' nonzero contact type, with no frequency unit test.
                        If stateIOBlock.DataIOMethod = Constants.IOMethods.Pulse And _
                            stateIOBlock.ContactType <> 0 Then
                            .Parameters("CONTACTTYPECODE").Value = CInt(stateIOBlock.ContactType)
                        Else
                            .Parameters("CONTACTTYPECODE").Value = DBNull.Value
                        End If
                        ' A present, legal trigger level writes reading and unit, and the GoTo
                        ' jumps past the null assignment. Any other case nulls only the trigger
                        ' value and leaves the unit column as it was already set.
                        If stateIOBlock.TriggerLevel IsNot Nothing Then
                            If Not stateIOBlock.TriggerLevel.Value.IsIllegalValue Then
                                .Parameters("FREQTRIG").Value = stateIOBlock.TriggerLevel.Value.Reading
                                .Parameters("TRIGAMPLUNITCODE").Value = CInt(stateIOBlock.TriggerLevel.UnitCode)
                                GoTo NEXTSTEPs3
                            End If
                        End If
                        .Parameters("FREQTRIG").Value = DBNull.Value
NEXTSTEPs3:
                    End If

                    If TypeOf ioBlock Is IOBlockElectrical _
                        Or TypeOf ioBlock Is IOBlockTemperature Then
                        If TypeOf ioBlock Is IOBlockElectrical Then
                            'RIL48
                            Dim electricalioBlock As IOBlockElectrical = DirectCast(ioBlock, IOBlockElectrical)

                            ' A positive port is stored as the channel. Otherwise a technical I/O
                            ' block read without the pulse method gets channel 1, and an
                            ' electrical block also needs a Pa or hPa unit. For example, port 0,
                            ' technical role, analog method and hPa gives 1, while the same block
                            ' in any other unit gives null.
                            If electricalioBlock.Port > 0 Then
                                .Parameters("MEASUREMENTCHANNEL").Value = electricalioBlock.Port
                            Else
                                If ioBlock.Role = Constants.EntityRoles.TechnicalIO AndAlso ioBlock.DataIOMethod <> Constants.IOMethods.Pulse AndAlso _
                                    (ioBlock.Unit.UnitCode = Constants.Units.Pa Or ioBlock.Unit.UnitCode = Constants.Units.Hpa) Then
                                    .Parameters("MEASUREMENTCHANNEL").Value = 1
                                Else
                                    .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                                End If
                            End If
                        Else
                            'RIL48
                            Dim temperatureIOBlock As IOBlockTemperature = DirectCast(ioBlock, IOBlockTemperature)
                            ' Temperature blocks get default channel 1 under the same role and
                            ' method test, with no unit condition.
                            If temperatureIOBlock.Port > 0 Then
                                .Parameters("MEASUREMENTCHANNEL").Value = temperatureIOBlock.Port
                            Else
                                If ioBlock.Role = Constants.EntityRoles.TechnicalIO AndAlso ioBlock.DataIOMethod <> Constants.IOMethods.Pulse Then
                                    .Parameters("MEASUREMENTCHANNEL").Value = 1
                                Else
                                    .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                                End If
                            End If
                        End If
                    Else
                        .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                    End If

                    ' The entity row is written before the optional third command, which reads
                    ' wire counts gathered while this command was being filled.
                    .ExecuteNonQuery()
                End With

            End If
            ' The third command runs only for the listed save sources. The last test matches the
            ' combined PocketPC and ScaledAnalogDefinition value, which none of the single
            ' equality tests accepts.
            If SaveSource = Constants.SaveSources.PocketPC Or SaveSource = Constants.SaveSources.CommonInterface Or SaveSource = Constants.SaveSources.CIUserDefined Or SaveSource = Constants.SaveSources.ScaledAnalogDefinition Or SaveSource = (Constants.SaveSources.PocketPC Or Constants.SaveSources.ScaledAnalogDefinition) Then
                cmdParameters = cmdUpdateEntityFromPDAandCI.Parameters
                ClearParameters(cmdParameters)

                With cmdUpdateEntityFromPDAandCI
                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("FUNCCODE").Value = funcCode
                    .Parameters("ENTITYROLECODE").Value = ioBlock.Role
                    ' Technical I/O and client entities are stored with an undefined category;
                    ' every other role stores the block's own category.
                    If ioBlock.Role = Constants.EntityRoles.TechnicalIO Or ioBlock.Role = Constants.EntityRoles.Client Then
                        .Parameters("CATEGORYCODE").Value = Constants.Categories.Undefined
                    Else
                        .Parameters("CATEGORYCODE").Value = ioBlock.Category
                    End If
                    ' A required resolution is stored only when one is defined and the category is
                    ' Temperature or Pressure; otherwise null.
                    If ioBlock.RequiredResolutionDefined And _
                        (ioBlock.Category = Constants.Categories.Temperature Or _
                            ioBlock.Category = Constants.Categories.Pressure) Then
                        .Parameters("REQUIREDRESOLUTION").Value = ioBlock.RequiredResolution
                    Else
                        .Parameters("REQUIREDRESOLUTION").Value = DBNull.Value
                    End If
                    If TypeOf ioBlock Is IOBlockState Then
                        .Parameters("SWITCHINVERTOPENCLOSE").Value = DirectCast(ioBlock, IOBlockState).InvertOpenClose
                    Else
                        .Parameters("SWITCHINVERTOPENCLOSE").Value = DBNull.Value
                    End If
                    ' A nonzero wire count converts to True and is stored; 0 is stored as null.
                    ' For example, a 3-wire block writes 3, and a digital block, whose count
                    ' stayed 0, writes null. The same rule applies to the external count below.
                    If nWiresNbr Then
                        .Parameters("WIRECOUNTCODE").Value = nWiresNbr
                    Else
                        .Parameters("WIRECOUNTCODE").Value = DBNull.Value
                    End If
                    If nExtWiresNbr Then
                        .Parameters("EXTWIRECOUNTCODE").Value = nExtWiresNbr
                    Else
                        .Parameters("EXTWIRECOUNTCODE").Value = DBNull.Value
                    End If

                    If TypeOf ioBlock Is IOBlockElectrical Then
                        Dim electricalIOBlock As IOBlockElectrical = DirectCast(ioBlock, IOBlockElectrical)
                        ' The duty cycle follows the same condition as the amplitude branch of the
                        ' second command: a non-pulse method with an amplitude present.
                        If electricalIOBlock.DataIOMethod <> Constants.IOMethods.Pulse And _
                            electricalIOBlock.Amplitude IsNot Nothing Then
                            .Parameters("FREQUENCYDUTYCYCLE").Value = electricalIOBlock.FrequencyDutyCycle
                        Else
                            .Parameters("FREQUENCYDUTYCYCLE").Value = DBNull.Value
                        End If
                    Else
                        .Parameters("FREQUENCYDUTYCYCLE").Value = DBNull.Value
                    End If
                    ' This channel rule repeats the second command's rule, so both commands store
                    ' the same channel; a change to one must be matched in the other.
                    If TypeOf ioBlock Is IOBlockElectrical _
                        Or TypeOf ioBlock Is IOBlockTemperature Then
                        If TypeOf ioBlock Is IOBlockElectrical Then
                            Dim electricalioBlock As IOBlockElectrical = DirectCast(ioBlock, IOBlockElectrical)
                            If electricalioBlock.Port > 0 Then
                                .Parameters("MEASUREMENTCHANNEL").Value = electricalioBlock.Port
                            Else
                                If ioBlock.Role = Constants.EntityRoles.TechnicalIO AndAlso ioBlock.DataIOMethod <> Constants.IOMethods.Pulse AndAlso _
                                    (ioBlock.Unit.UnitCode = Constants.Units.Pa Or ioBlock.Unit.UnitCode = Constants.Units.Hpa) Then
                                    .Parameters("MEASUREMENTCHANNEL").Value = 1
                                Else
                                    .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                                End If
                            End If
                        Else
                            Dim TemperatureIOBlock As IOBlockTemperature = DirectCast(ioBlock, IOBlockTemperature)
                            If TemperatureIOBlock.Port > 0 Then
                                .Parameters("MEASUREMENTCHANNEL").Value = TemperatureIOBlock.Port
                            ElseIf ioBlock.Role = Constants.EntityRoles.TechnicalIO AndAlso ioBlock.DataIOMethod <> Constants.IOMethods.Pulse Then
                                .Parameters("MEASUREMENTCHANNEL").Value = 1
                            Else
                                .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                            End If
                        End If
                    Else
                        .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                    End If

                    ' This third write runs after the entity update and within the same
                    ' transaction.
                    .ExecuteNonQuery()
                End With
            End If

        End If
    End Sub

End Class
