' Writes one IOBlock as a row through the shared cmdInsertEntity OleDb command, using the caller's
' connection and transaction. InsertIntoEntity fills the command's parameters from the block's
' role, category, range, unit and subtype fields (pressure, temperature, electrical, state,
' digital), and stores DBNull where a value is absent, zero-as-none or illegal. Before the insert
' it may resolve or create supporting rows: units through _dbIOQuantity lookups or InsertUnit, and
' Callendar–Van Dusen sensors through cmdGetCustomSensorByValue followed by
' UpdateSensorCallendarVanDusen or SaveSensorCallendarVanDusen. Every one of these calls is given
' the same connection and transaction. Later sections overwrite parameters written by earlier
' ones, so the order of the type checks matters.
Imports ValtaRa
Imports ValtaRa.Constants
Imports System.Data.OleDb


Partial Public Class DbIOInstrument
    Inherits System.ComponentModel.Component

#Region "Component Designer generated code"

#End Region

    ''' <summary>
    ''' Does nothing when ioBlock is Nothing. connection and transaction are cast to their OleDb
    ''' types, so a connection from another provider raises InvalidCastException. sNewMeasUnit is
    ''' written only when a new unit row is inserted, and it then receives that unit's symbol. On
    ''' every other path it keeps the caller's value, so a changed value shows that a unit was
    ''' created.
    ''' </summary>
    Public Sub InsertIntoEntity(ByVal ioBlock As IOBlock, ByVal funcCode As Integer, ByRef sNewMeasUnit As Object, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        If ioBlock IsNot Nothing Then
            ' cmdInsertEntity is a field reused across calls, so its parameters are reset first.
            ' Several parameters below, such as the digital ones, are assigned only for some block
            ' types.
            AldeNex.Helpers.ClearParameters(cmdInsertEntity.Parameters)
            With cmdInsertEntity
                .Connection = CType(connection, OleDbConnection)
                .Transaction = CType(transaction, OleDbTransaction)
                .Parameters("FUNCCODE").Value = funcCode
                .Parameters("ENTITYROLECODE").Value = ioBlock.Role
                ' Reference and auxiliary rows always store Categories.Undefined, whatever category the
                ' block holds.
                If ioBlock.Role = EntityRoles.Reference Or ioBlock.Role = EntityRoles.Auxiliary Then
                    .Parameters("CATEGORYCODE").Value = Categories.Undefined
                Else
                    .Parameters("CATEGORYCODE").Value = ioBlock.Category
                End If

                ' An auxiliary electrical block with quantity code 0 stores Quantities.UNDEFINED
                ' instead.
                If ioBlock.Role = EntityRoles.Auxiliary AndAlso ioBlock.Unit.QuantityCode = 0 AndAlso TypeOf ioBlock Is IOBlockElectrical Then
                    .Parameters("QUANTITYCODE").Value = Quantities.UNDEFINED
                Else
                    .Parameters("QUANTITYCODE").Value = ioBlock.Unit.QuantityCode
                End If

                ' RANGE0 and RANGE100 are filled independently, so a legal low with an illegal
                ' high stores the low and NULL. A missing range gives NULL for both, but the unit
                ' branches below that assign ioBlock.Range.Unit need Range to be set.
                If ioBlock.Range Is Nothing OrElse ioBlock.Range.Low.IsIllegalValue Then
                    .Parameters("RANGE0").Value = DBNull.Value
                Else
                    .Parameters("RANGE0").Value = ioBlock.Range.Low
                End If
                If ioBlock.Range Is Nothing OrElse ioBlock.Range.High.IsIllegalValue Then
                    .Parameters("RANGE100").Value = DBNull.Value
                Else
                    .Parameters("RANGE100").Value = ioBlock.Range.High
                End If

                ' Integer.MinValue marks a unit code that was never assigned. Such blocks are
                ' resolved by symbol in the Else branch further down.
                If ioBlock.Unit.UnitCode <> Integer.MinValue Then
                    ' A negative code is taken as it is unless the quantity code is -14. For
                    ' example, UnitCode -3 with QuantityCode 5 stores -3 without any lookup. And
                    ' does not short-circuit, so both comparisons are always evaluated.
                    If ioBlock.Unit.QuantityCode <> -14 And ioBlock.Unit.UnitCode < 0 Then
                        .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                    ElseIf ioBlock.Unit.UnitCode <> 0 AndAlso ioBlock.Unit.UnitCode = _dbIOQuantity.GetCodeForUnit(ioBlock.Unit.Symbol, connection, transaction) Then
                        .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                    Else
                        ' A result of 0 means no match. An auxiliary block with no match stores
                        ' NULL. Any other role inserts the unit, reports its symbol through
                        ' sNewMeasUnit and points the range at the inserted unit.
                        Dim iUnitCode As Integer = _dbIOQuantity.GetCodeForQuantityUnit(ioBlock.Unit.QuantityCode, ioBlock.Unit.Symbol, connection, transaction)
                        If iUnitCode <> 0 Then
                            .Parameters("RANGEUNITCODE").Value = iUnitCode
                        ElseIf ioBlock.Role = EntityRoles.Auxiliary Then
                            .Parameters("RANGEUNITCODE").Value = DBNull.Value
                        Else
                            ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(ioBlock.Unit, connection, transaction)
                            sNewMeasUnit = ioBlock.Range.Unit.Symbol
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        End If
                    End If
                Else
                    ' Without a stored code, the symbol decides. A non-empty symbol is looked up
                    ' by quantity, and a match rebuilds the range unit around the found code while
                    ' keeping the block's factor and constant.
                    If ioBlock.Unit.Symbol.Length > 0 Then
                        Dim iUnitCode As Integer = _dbIOQuantity.GetCodeForQuantityUnit(ioBlock.Unit.QuantityCode, ioBlock.Unit.Symbol, connection, transaction)
                        If iUnitCode <> 0 Then
                            ioBlock.Range.Unit = New MeasUnit(ioBlock.Unit.QuantityCode, iUnitCode, ioBlock.Unit.Symbol, ioBlock.Unit.Factor, ioBlock.Unit.[Const], iUnitCode)
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        ElseIf ioBlock.Role = EntityRoles.Auxiliary Then
                            .Parameters("RANGEUNITCODE").Value = DBNull.Value
                        Else
                            ' No existing unit matched, so a non-auxiliary block creates it inside
                            ' the caller's transaction.
                            ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(ioBlock.Unit, connection, transaction)
                            sNewMeasUnit = ioBlock.Range.Unit.Symbol
                            .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                        End If
                    ElseIf ioBlock.Role = EntityRoles.Auxiliary Then
                        ' An auxiliary block with neither a code nor a symbol stores NULL instead
                        ' of creating a placeholder unit.
                        .Parameters("RANGEUNITCODE").Value = DBNull.Value
                    Else
                        ' Other roles get a placeholder unit for the block's quantity whose symbol
                        ' is a single space, with factor 1 and constant 0. An existing row with
                        ' that symbol is reused; only a missing one is inserted and reported
                        ' through sNewMeasUnit.
                        Dim emptyUnit As New MeasUnit(ioBlock.Unit.QuantityCode, 0, " ", 1.0, 0.0, 1)
                        Dim iEmptyUnitCode As Integer = _dbIOQuantity.GetCodeForUnit(emptyUnit.Symbol, connection, transaction)
                        If iEmptyUnitCode <> 0 Then
                            ioBlock.Range.Unit = New MeasUnit(ioBlock.Unit.QuantityCode, iEmptyUnitCode, emptyUnit.Symbol, emptyUnit.Factor, emptyUnit.[Const], iEmptyUnitCode)
                        Else
                            ioBlock.Range.Unit = _dbIOQuantity.InsertUnit(emptyUnit, connection, transaction)
                            sNewMeasUnit = ioBlock.Range.Unit.Symbol
                        End If
                        .Parameters("RANGEUNITCODE").Value = ioBlock.Unit.UnitCode
                    End If
                End If

                ' IOMethods.UNDEFINED is stored as NULL, not as its code.
                If ioBlock.DataIOMethod = IOMethods.UNDEFINED Then
                    .Parameters("DIOMCODE").Value = DBNull.Value
                Else
                    .Parameters("DIOMCODE").Value = ioBlock.DataIOMethod
                End If

                ' Resolution is stored only for the analog and digital readout categories, and
                ' only when flagged as defined. A defined resolution on any other category is
                ' written as NULL.
                If ioBlock.RequiredResolutionDefined And (ioBlock.Category = Categories.AnalogReadOut Or ioBlock.Category = Categories.DigitalReadOut) Then
                    .Parameters("REQUIREDRESOLUTION").Value = ioBlock.RequiredResolution
                Else
                    .Parameters("REQUIREDRESOLUTION").Value = DBNull.Value
                End If

                ' Pressure type 0 means none and is stored as NULL. Non-pressure blocks always get
                ' NULL here.
                If TypeOf ioBlock Is IOBlockPressure Then
                    If CType(ioBlock, IOBlockPressure).PressureType = 0 Then
                        .Parameters("PTYPECODE").Value = DBNull.Value
                    Else
                        .Parameters("PTYPECODE").Value = CType(ioBlock, IOBlockPressure).PressureType
                    End If
                Else
                    .Parameters("PTYPECODE").Value = DBNull.Value
                End If

                If TypeOf ioBlock Is IOBlockTemperature Then
                    ' A temperature block without a sensor skips this whole section, so its
                    ' sensor, scale, junction and wire parameters are not assigned here.
                    If CType(ioBlock, IOBlockTemperature).TempSensor IsNot Nothing Then
                        If CType(ioBlock, IOBlockTemperature).TempSensor.TempScale <> TempScales.None Then
                            .Parameters("TEMPSCALECODE").Value = CInt(CType(ioBlock, IOBlockTemperature).TempSensor.TempScale)
                        Else
                            .Parameters("TEMPSCALECODE").Value = DBNull.Value
                        End If

                        ' Callendar–Van Dusen sensors are custom rows looked up by name within
                        ' their sensor family. A found row is updated, and the code returned by
                        ' the update is stored; otherwise a new row is saved and its returned code
                        ' is stored.
                        If TypeOf CType(ioBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                            cmdGetCustomSensorByValue.Connection = CType(connection, OleDbConnection)
                            cmdGetCustomSensorByValue.Transaction = CType(transaction, OleDbTransaction)
                            cmdGetCustomSensorByValue.Parameters("VALUE").Value = CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name
                            cmdGetCustomSensorByValue.Parameters("SENSORFAMILYCODE").Value = SensorFamilies.CALLENDAR_VAN_DUSEN
                            Dim sensorReader As IDataReader = cmdGetCustomSensorByValue.ExecuteReader()
                            If sensorReader.Read() Then
                                Dim iSensorCode As Integer = CInt(sensorReader("CODE"))
                                ' The reader is closed before the update or save runs. Those calls
                                ' issue further commands on the same connection and transaction,
                                ' which cannot run while this reader is still open.
                                sensorReader.Close()
                                iSensorCode = UpdateSensorCallendarVanDusen(iSensorCode, CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen), connection, transaction)
                                .Parameters("STYPECODE").Value = iSensorCode
                            Else
                                sensorReader.Close()
                                Dim iNewSensorCode As Integer = SaveSensorCallendarVanDusen(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen), connection, transaction)
                                .Parameters("STYPECODE").Value = iNewSensorCode
                            End If
                        ElseIf CType(ioBlock, IOBlockTemperature).TempSensor.[Type] <> 0 Then
                            .Parameters("STYPECODE").Value = CType(ioBlock, IOBlockTemperature).TempSensor.[Type]
                        Else
                            .Parameters("STYPECODE").Value = DBNull.Value
                        End If

                        ' Only thermocouples carry a reference junction. Its mode is stored when
                        ' it is present. A manual junction adds its temperature reading and unit,
                        ' and an external junction adds the sensor that measures it.
                        If TypeOf CType(ioBlock, IOBlockTemperature).TempSensor Is SensorTC Then
                            If CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ IsNot Nothing Then
                                .Parameters("RJMODECODE").Value = CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ.Mode
                            Else
                                .Parameters("RJMODECODE").Value = DBNull.Value
                            End If

                            If TypeOf CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ManualRJ Then
                                ' Value and unit are written together or both set to NULL. A
                                ' manual junction with no temperature, or with an illegal reading,
                                ' stores neither.
                                If CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature IsNot Nothing AndAlso Not CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature.Value.IsIllegalValue Then
                                    .Parameters("RJVALUE").Value = CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature.Value.Reading
                                    .Parameters("RJUNITCODE").Value = CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ).Temperature.Unit.UnitCode
                                Else
                                    .Parameters("RJVALUE").Value = DBNull.Value
                                    .Parameters("RJUNITCODE").Value = DBNull.Value
                                End If
                            Else
                                .Parameters("RJVALUE").Value = DBNull.Value
                                .Parameters("RJUNITCODE").Value = DBNull.Value
                            End If

                            If TypeOf CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ExternalRJ Then
                                If CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor IsNot Nothing Then
                                    ' An RTD junction sensor stores its built-in type and wire
                                    ' count. A Callendar–Van Dusen junction sensor stores its wire
                                    ' count and a custom sensor code, found or created exactly as
                                    ' for the main sensor above.
                                    If TypeOf CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor Is SensorRTD Then
                                        .Parameters("EXTSTYPECODE").Value = CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor.[Type]
                                        .Parameters("EXTWIRECOUNTCODE").Value = CType(CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorRTD).WiresNbr
                                    ElseIf TypeOf CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor Is SensorCallendarVanDusen Then
                                        .Parameters("EXTWIRECOUNTCODE").Value = CType(CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen).WiresNbr
                                        cmdGetCustomSensorByValue.Connection = CType(connection, OleDbConnection)
                                        cmdGetCustomSensorByValue.Transaction = CType(transaction, OleDbTransaction)
                                        cmdGetCustomSensorByValue.Parameters("VALUE").Value = CType(CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen).Name
                                        cmdGetCustomSensorByValue.Parameters("SENSORFAMILYCODE").Value = SensorFamilies.CALLENDAR_VAN_DUSEN
                                        Dim extSensorReader As IDataReader = cmdGetCustomSensorByValue.ExecuteReader()
                                        If extSensorReader.Read() Then
                                            Dim iExtSensorCode As Integer = CInt(extSensorReader("CODE"))
                                            extSensorReader.Close()
                                            iExtSensorCode = UpdateSensorCallendarVanDusen(iExtSensorCode, CType(CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen), connection, transaction)
                                            .Parameters("EXTSTYPECODE").Value = iExtSensorCode
                                        Else
                                            extSensorReader.Close()
                                            Dim iNewExtSensorCode As Integer = SaveSensorCallendarVanDusen(CType(CType(CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ).Sensor, SensorCallendarVanDusen), connection, transaction)
                                            .Parameters("EXTSTYPECODE").Value = iNewExtSensorCode
                                        End If
                                    End If
                                Else
                                    .Parameters("EXTSTYPECODE").Value = DBNull.Value
                                    .Parameters("EXTWIRECOUNTCODE").Value = DBNull.Value
                                End If
                            Else
                                .Parameters("EXTSTYPECODE").Value = DBNull.Value
                                .Parameters("EXTWIRECOUNTCODE").Value = DBNull.Value
                            End If
                        Else
                            ' Sensors that are not thermocouples store NULL for the junction mode,
                            ' value and unit.
                            .Parameters("RJMODECODE").Value = DBNull.Value
                            .Parameters("RJVALUE").Value = DBNull.Value
                            .Parameters("RJUNITCODE").Value = DBNull.Value
                        End If

                        ' The wire count comes only from RTD or Callendar–Van Dusen sensors, and 0
                        ' gives NULL. The electrical section further down leaves this value
                        ' unchanged for temperature blocks.
                        If TypeOf CType(ioBlock, IOBlockTemperature).TempSensor Is SensorRTD Then
                            If CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr <> 0 Then
                                .Parameters("WIRECOUNTCODE").Value = CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr
                            Else
                                .Parameters("WIRECOUNTCODE").Value = DBNull.Value
                            End If
                        ElseIf TypeOf CType(ioBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                            If CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr <> 0 Then
                                .Parameters("WIRECOUNTCODE").Value = CType(CType(ioBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr
                            Else
                                .Parameters("WIRECOUNTCODE").Value = DBNull.Value
                            End If
                        Else
                            .Parameters("WIRECOUNTCODE").Value = DBNull.Value
                        End If
                    End If
                Else
                    ' Non-temperature blocks clear every temperature parameter. WIRECOUNTCODE can
                    ' still be replaced by the electrical section that follows.
                    .Parameters("WIRECOUNTCODE").Value = DBNull.Value
                    .Parameters("TEMPSCALECODE").Value = DBNull.Value
                    .Parameters("STYPECODE").Value = DBNull.Value
                    .Parameters("RJMODECODE").Value = DBNull.Value
                    .Parameters("RJVALUE").Value = DBNull.Value
                    .Parameters("RJUNITCODE").Value = DBNull.Value
                    .Parameters("EXTSTYPECODE").Value = DBNull.Value
                    .Parameters("EXTWIRECOUNTCODE").Value = DBNull.Value
                End If

                ' Electrical blocks overwrite WIRECOUNTCODE with their own wire count.
                If TypeOf ioBlock Is IOBlockElectrical Then
                    Dim electricalBlock As IOBlockElectrical = CType(ioBlock, IOBlockElectrical)
                    If electricalBlock.WiresNbr <> 0 Then
                        .Parameters("WIRECOUNTCODE").Value = electricalBlock.WiresNbr
                    Else
                        .Parameters("WIRECOUNTCODE").Value = DBNull.Value
                    End If
                    ' Contact type is stored only for a measured block in a frequency unit with a
                    ' nonzero type. For example, such a block with contact type 3 stores 3, while
                    ' the same block when sourced stores NULL.
                    If (IsFrequencyUnit(ioBlock.Unit.UnitCode) AndAlso ioBlock.DataIOMethod = IOMethods.MEASURED) And electricalBlock.ContactType <> 0 Then
                        .Parameters("CONTACTTYPECODE").Value = CInt(electricalBlock.ContactType)
                    Else
                        .Parameters("CONTACTTYPECODE").Value = DBNull.Value
                    End If
                    ' Measured blocks store the trigger level, and sourced blocks store amplitude,
                    ' waveform and duty cycle. Both cases share TRIGAMPLUNITCODE. The trigger unit
                    ' is written even when the trigger reading is illegal and stored as NULL.
                    If ioBlock.DataIOMethod = IOMethods.MEASURED And electricalBlock.TriggerLevel IsNot Nothing Then
                        If Not electricalBlock.TriggerLevel.Value.IsIllegalValue Then
                            .Parameters("FREQTRIG").Value = electricalBlock.TriggerLevel.Value.Reading
                        Else
                            .Parameters("FREQTRIG").Value = DBNull.Value
                        End If
                        .Parameters("TRIGAMPLUNITCODE").Value = CInt(electricalBlock.TriggerLevel.UnitCode)
                        .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                        .Parameters("WAVEFORMCODE").Value = DBNull.Value
                        .Parameters("FREQUENCYDUTYCYCLE").Value = DBNull.Value
                    ElseIf ioBlock.DataIOMethod <> IOMethods.MEASURED And electricalBlock.Amplitude IsNot Nothing Then
                        If Not electricalBlock.Amplitude.Value.IsIllegalValue Then
                            .Parameters("FREQAMPLITUDE").Value = electricalBlock.Amplitude.Value.Reading
                        Else
                            .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                        End If
                        .Parameters("TRIGAMPLUNITCODE").Value = CInt(electricalBlock.Amplitude.UnitCode)
                        If electricalBlock.WaveForm <> WaveFormTypes.NOT_USED Then
                            .Parameters("WAVEFORMCODE").Value = CInt(electricalBlock.WaveForm)
                        Else
                            .Parameters("WAVEFORMCODE").Value = DBNull.Value
                        End If
                        .Parameters("FREQTRIG").Value = DBNull.Value
                        ' A duty cycle of 0 is stored as 50. A sourced signal with no duty cycle
                        ' set gets 50, while one set to 25 keeps 25.
                        If electricalBlock.FrequencyDutyCycle <> 0 Then
                            .Parameters("FREQUENCYDUTYCYCLE").Value = electricalBlock.FrequencyDutyCycle
                        Else
                            .Parameters("FREQUENCYDUTYCYCLE").Value = 50
                        End If
                    Else
                        ' A block that lacks the trigger or amplitude object its method needs
                        ' stores NULL for every signal parameter.
                        .Parameters("FREQTRIG").Value = DBNull.Value
                        .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                        .Parameters("TRIGAMPLUNITCODE").Value = DBNull.Value
                        .Parameters("WAVEFORMCODE").Value = DBNull.Value
                        .Parameters("FREQUENCYDUTYCYCLE").Value = DBNull.Value
                    End If
                Else
                    ' Temperature blocks keep the wire count set by the sensor section above.
                    If Not TypeOf ioBlock Is IOBlockTemperature Then
                        .Parameters("WIRECOUNTCODE").Value = DBNull.Value
                    End If
                    .Parameters("FREQTRIG").Value = DBNull.Value
                    .Parameters("FREQAMPLITUDE").Value = DBNull.Value
                    .Parameters("TRIGAMPLUNITCODE").Value = DBNull.Value
                    .Parameters("WAVEFORMCODE").Value = DBNull.Value
                    .Parameters("FREQUENCYDUTYCYCLE").Value = DBNull.Value
                End If

                ' This runs after the electrical section, so for state blocks the trigger values
                ' written here replace the NULLs set in the non-electrical branch above.
                If TypeOf ioBlock Is IOBlockState Then
                    Dim stateBlock As IOBlockState = CType(ioBlock, IOBlockState)
                    .Parameters("SWITCHINVERTOPENCLOSE").Value = stateBlock.InvertOpenClose
                    If ioBlock.DataIOMethod = IOMethods.MEASURED And stateBlock.ContactType <> 0 Then
                        .Parameters("CONTACTTYPECODE").Value = CInt(stateBlock.ContactType)
                    Else
                        ' Sourced state blocks, and measured ones with contact type 0, store
                        ' contact type 2.
                        .Parameters("CONTACTTYPECODE").Value = 2
                    End If
                    ' Trigger reading and unit are stored together. Both are NULL when there is no
                    ' trigger level or its reading is illegal.
                    If stateBlock.TriggerLevel IsNot Nothing AndAlso Not stateBlock.TriggerLevel.Value.IsIllegalValue Then
                        .Parameters("FREQTRIG").Value = stateBlock.TriggerLevel.Value.Reading
                        .Parameters("TRIGAMPLUNITCODE").Value = CInt(stateBlock.TriggerLevel.UnitCode)
                    Else
                        .Parameters("FREQTRIG").Value = DBNull.Value
                        .Parameters("TRIGAMPLUNITCODE").Value = DBNull.Value
                    End If
                Else
                    .Parameters("SWITCHINVERTOPENCLOSE").Value = DBNull.Value
                End If

                ' Port numbers above 0 are stored as the channel. A reference block that is not
                ' measuring gets channel 1 by default; for electrical blocks this applies only to
                ' the units OHM and KOHM.
                If TypeOf ioBlock Is IOBlockElectrical Or TypeOf ioBlock Is IOBlockTemperature Then
                    If TypeOf ioBlock Is IOBlockElectrical Then
                        Dim electricalPortBlock As IOBlockElectrical = CType(ioBlock, IOBlockElectrical)
                        If electricalPortBlock.Port > 0 Then
                            .Parameters("MEASUREMENTCHANNEL").Value = electricalPortBlock.Port
                        ElseIf ioBlock.Role = EntityRoles.Reference AndAlso ioBlock.DataIOMethod <> IOMethods.MEASURED AndAlso (ioBlock.Unit.UnitCode = Units.OHM Or ioBlock.Unit.UnitCode = Units.KOHM) Then
                            .Parameters("MEASUREMENTCHANNEL").Value = 1
                        Else
                            .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                        End If
                    Else
                        Dim temperatureBlock As IOBlockTemperature = CType(ioBlock, IOBlockTemperature)
                        If temperatureBlock.Port > 0 Then
                            .Parameters("MEASUREMENTCHANNEL").Value = temperatureBlock.Port
                        ElseIf ioBlock.Role = EntityRoles.Reference AndAlso ioBlock.DataIOMethod <> IOMethods.MEASURED Then
                            .Parameters("MEASUREMENTCHANNEL").Value = 1
                        Else
                            .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                        End If
                    End If
                Else
                    .Parameters("MEASUREMENTCHANNEL").Value = DBNull.Value
                End If

                ' Digital parameters are assigned only for digital blocks. Nonzero instrument data
                ' stores both it and the variable index, while 0 stores NULL for both, so the
                ' index is dropped without instrument data.
                If TypeOf ioBlock Is IOBlockDigital Then
                    If CType(ioBlock, IOBlockDigital).DigitalInstrumentData <> 0 Then
                        .Parameters("DIGITALINSTRUMENTDATA").Value = CType(ioBlock, IOBlockDigital).DigitalInstrumentData
                        .Parameters("DIGITALVARIABLEINDEX").Value = CType(ioBlock, IOBlockDigital).DigitalVariableIndex
                    Else
                        .Parameters("DIGITALINSTRUMENTDATA").Value = DBNull.Value
                        .Parameters("DIGITALVARIABLEINDEX").Value = DBNull.Value
                    End If
                End If

                ' Runs the insert on the caller's connection and transaction. This method neither
                ' commits nor rolls back, and any exception propagates to the caller.
                .ExecuteNonQuery()
            End With
        End If
    End Sub

End Class
