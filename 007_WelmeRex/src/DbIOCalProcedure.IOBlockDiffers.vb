Imports System.Data.OleDb
Imports ValtaRa


Partial Public Class DbIOCalProcedure
    Inherits ComponentModel.Component

    ''' <summary>
    ''' Compares one ELVILIX I/O block with the matching transferred result block and appends a row to
    ''' LogRows for each difference. The LogRows list passed in is the one returned, with rows
    ''' added. The result block may also be changed: in some cases its port, reference junction,
    ''' trigger level, amplitude, pressure type or contact type is filled from the ELVILIX block without
    ''' a log row. Each block type is checked by its own If. Only a pair of the same type has its
    ''' fields compared. When the ELVILIX block is of one type and the result block is not, a single
    ''' FUNC row is logged that names the quantity on each side.
    ''' </summary>
    Private Function IOBlockDiffers(ByVal saveSource As ValtaRa.Constants.SaveSources, ByVal CMXIOBlock As ValtaRa.IOBlock, _
                                   ByVal ResultIOBlock As ValtaRa.IOBlock, ByVal LogRows As ArrayList, ByVal CMXinstrument As ValtaRa.CalnProcedure, _
                                   ByVal PosDevID As String, ByVal connection As System.Data.IDbConnection, _
                        ByVal transaction As System.Data.IDbTransaction) As ArrayList
        'Parameters passed into this private routine are validated in the calling routine.
        Dim strCapFun As String = ""
        ' strCapFun is the log key for type mismatch rows. It stays empty when the ELVILIX block is
        ' Nothing or its role is not one of these three.
        If Not CMXIOBlock Is Nothing Then
            Select Case CMXIOBlock.Role
                Case Constants.EntityRoles.Input
                    strCapFun = "INPUTQUANTITY"
                Case Constants.EntityRoles.Output
                    strCapFun = "OUTPUTQUANTITY"
                Case Constants.EntityRoles.Supply
                    strCapFun = "SUPPLYQUANTITY"
            End Select
        End If
        ' TypeOf is False for Nothing, so a Nothing ELVILIX block skips every type check and LogRows
        ' is returned unchanged.
        If TypeOf CMXIOBlock Is IOBlockTemperature And TypeOf ResultIOBlock Is IOBlockTemperature Then
            Dim intSensorPass As Integer
            ' Scale, sensor type and coefficients are compared only when both sensors exist. The
            ' thermocouple and RTD checks further down run even when a sensor is missing, because
            ' TypeOf is False for Nothing.
            If Not CType(CMXIOBlock, IOBlockTemperature).TempSensor Is Nothing And _
                Not CType(ResultIOBlock, IOBlockTemperature).TempSensor Is Nothing Then
                ' The temperature scale is compared for every save source.
                If CType(CMXIOBlock, IOBlockTemperature).TempSensor.TempScale <> CType(ResultIOBlock, IOBlockTemperature).TempSensor.TempScale Then
                    'Test data with IBC and the ELVILIX lacks field Temperature Scale
                    CreateLogRow(LogRows, "TEMPSCALECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("TEMPERATURESCALE", CType(CMXIOBlock, IOBlockTemperature).TempSensor.TempScale, connection, transaction), GetValueForCode("TEMPERATURESCALE", CType(ResultIOBlock, IOBlockTemperature).TempSensor.TempScale, connection, transaction))
                End If
                intSensorPass = 0
                ' The four branches cover each side being or not being SensorCallendarVanDusen.
                ' The name can only be read from a Callendar-Van Dusen sensor. The other side is
                ' therefore shown as the text for its SENSORTYPE code.
                If Not TypeOf CType(CMXIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen AndAlso Not TypeOf CType(ResultIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                    If CType(CMXIOBlock, IOBlockTemperature).TempSensor.Type <> CType(ResultIOBlock, IOBlockTemperature).TempSensor.Type Then
                        CreateLogRow(LogRows, "STYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("SENSORTYPE", CType(CMXIOBlock, IOBlockTemperature).TempSensor.Type, connection, transaction), GetValueForCode("SENSORTYPE", CType(ResultIOBlock, IOBlockTemperature).TempSensor.Type, connection, transaction))
                    End If
                ElseIf Not TypeOf CType(CMXIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen AndAlso TypeOf CType(ResultIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                    ' These five DCT save sources form the set used throughout for full
                    ' comparison. DCTCopyIOBlock is not in it. Outside the set, a ELVILIX sensor that
                    ' is not Callendar-Van Dusen paired with a Callendar-Van Dusen result sensor
                    ' is neither compared nor logged.
                    If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                        saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                        saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                        'Transducer does not handle sensor types that are User defined unless Sensor Name matches ITS 90 Coefficients
                        intSensorPass = 1 'lsSensorName may only be Callendar-Van Dusene
                        ' The text returned for the ELVILIX sensor type code is compared with the
                        ' result sensor name. A name spelled differently from the code text is
                        ' logged as a sensor type difference.
                        If GetValueForCode("SENSORTYPE", CType(CMXIOBlock, IOBlockTemperature).TempSensor.Type, connection, transaction) <> CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name Then
                            CreateLogRow(LogRows, "STYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("SENSORTYPE", CType(CMXIOBlock, IOBlockTemperature).TempSensor.Type, connection, transaction), CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name)
                            intSensorPass = 2
                        End If
                    End If
                ElseIf TypeOf CType(CMXIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen AndAlso Not TypeOf CType(ResultIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                    'Transducer does not handle sensor types that are User defined unless Sensor Name matches ITS 90 Coefficients
                    If CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name <> GetValueForCode("SENSORTYPE", CType(ResultIOBlock, IOBlockTemperature).TempSensor.Type, connection, transaction) Then
                        ' This case is compared for every save source and never sets
                        ' intSensorPass, so no coefficient comparison follows it.
                        CreateLogRow(LogRows, "STYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name, GetValueForCode("SENSORTYPE", CType(ResultIOBlock, IOBlockTemperature).TempSensor.Type, connection, transaction))
                    End If
                ElseIf TypeOf CType(CMXIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen And TypeOf CType(ResultIOBlock, IOBlockTemperature).TempSensor Is SensorCallendarVanDusen Then
                    If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                        saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                        saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                        'Transducer does not handle sensor types that are User defined unless Sensor Name matches ITS 90 Coefficients
                        intSensorPass = 1 'lsSensorName may only be Callendar-Van Dusene
                        If CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name <> CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name Then
                            CreateLogRow(LogRows, "STYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name, CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).Name)
                            intSensorPass = 2
                        End If
                        ' The wire count of two Callendar-Van Dusen sensors is compared only for
                        ' the five DCT save sources.
                        If CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr <> CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr Then
                            CreateLogRow(LogRows, "WIRECOUNTCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr), CStr(CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen).WiresNbr))
                        End If
                    End If
                End If
                ' intSensorPass is 0 when user defined coefficients are not compared. It is 1 when
                ' they are compared and the names matched, and 2 when a name mismatch was already
                ' logged. It only becomes nonzero in branches where the result sensor is
                ' SensorCallendarVanDusen, which keeps this cast valid. Any new branch that sets
                ' it must keep that rule.
                If intSensorPass > 0 Then CompareUserDefinedSensorType((intSensorPass = 2), CType(CMXIOBlock, IOBlockTemperature).TempSensor, CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorCallendarVanDusen), PosDevID & "/" & CMXinstrument.InstruFunction.Name, LogRows, connection, transaction)
            End If
            ' The thermocouple and RTD branches are exclusive. A pair of different sensor kinds
            ' gets no junction or wire comparison.
            If TypeOf CType(CMXIOBlock, IOBlockTemperature).TempSensor Is SensorTC And TypeOf CType(ResultIOBlock, IOBlockTemperature).TempSensor Is SensorTC Then
                If Not CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is Nothing And _
                    Not CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is Nothing Then
                    ' A copied block with no data I/O method takes the ELVILIX reference junction
                    ' outright, so the mode is not compared and no row is logged. Any other case
                    ' compares only the modes.
                    If saveSource = Constants.SaveSources.DCTCopyIOBlock AndAlso ResultIOBlock.DataIOMethod = ValtaRa.Constants.IOMethods.UNDEFINED Then
                        CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ = CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ
                    Else
                        If CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ.Mode <> CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ.Mode Then
                            CreateLogRow(LogRows, "RJMODECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("RJMODE", CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ.Mode, connection, transaction), GetValueForCode("RJMODE", CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ.Mode, connection, transaction))
                        End If
                    End If
                End If


                ' TypeOf is False for a Nothing RJ, so a missing junction on either side skips the
                ' manual and external checks without an error. This check also runs after the RJ
                ' was taken from ELVILIX above.
                If TypeOf CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ManualRJ And TypeOf CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ManualRJ Then
                    Dim objManRJCMX As ManualRJ = CType(CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ)
                    Dim objManRJTransducer As ManualRJ = CType(CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ManualRJ)
                    If Not objManRJCMX.Temperature Is Nothing And Not objManRJTransducer.Temperature Is Nothing Then
                        If objManRJCMX.Temperature.Value.Reading <> objManRJTransducer.Temperature.Value.Reading Then
                            CreateLogRow(LogRows, "RJVALUE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(objManRJCMX.Temperature.Value.Reading), CStr(objManRJTransducer.Temperature.Value.Reading))
                        End If

                        ' Units are compared by code but logged by symbol.
                        If objManRJCMX.Temperature.Unit.UnitCode <> objManRJTransducer.Temperature.Unit.UnitCode Then
                            CreateLogRow(LogRows, "RJUNITCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, objManRJCMX.Temperature.Unit.Symbol, objManRJTransducer.Temperature.Unit.Symbol)
                        End If
                    End If
                End If

                'External RJ requires calibration items in addition to I/O items

                If TypeOf CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ExternalRJ And TypeOf CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ Is ExternalRJ Then
                    Dim objExtRJCMX As ExternalRJ = CType(CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ)
                    Dim objExtRJTransducer As ExternalRJ = CType(CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorTC).RJ, ExternalRJ)
                    If Not objExtRJCMX.Sensor Is Nothing And Not objExtRJTransducer.Sensor Is Nothing Then
                        'RJ sensor may be web sensor or existing curve sensor which may include user defined coefficients
                        intSensorPass = 0 'Not ITS 90 string so pass by value is false A need to compare lsSensorName to ITS 90 strings
                        If Not TypeOf objExtRJCMX.Sensor Is SensorCallendarVanDusen AndAlso Not TypeOf objExtRJTransducer.Sensor Is SensorCallendarVanDusen Then
                            If objExtRJCMX.Sensor.Type <> objExtRJTransducer.Sensor.Type Then
                                CreateLogRow(LogRows, "EXTSTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("SENSORTYPE", objExtRJCMX.Sensor.Type, connection, transaction), GetValueForCode("SENSORTYPE", objExtRJTransducer.Sensor.Type, connection, transaction))
                            End If
                        ElseIf Not TypeOf objExtRJCMX.Sensor Is SensorCallendarVanDusen AndAlso TypeOf objExtRJTransducer.Sensor Is SensorCallendarVanDusen Then
                            If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                                saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                                saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                                'Transducer does not handle sensor types that are User defined unless Sensor Name matches ITS 90 Coefficients
                                intSensorPass = 1 'lsSensorName may only be Callendar-Van Dusene
                                If GetValueForCode("SENSORTYPE", objExtRJCMX.Sensor.Type, connection, transaction) <> CType(objExtRJTransducer.Sensor, SensorCallendarVanDusen).Name Then
                                    CreateLogRow(LogRows, "EXTSTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("SENSORTYPE", objExtRJCMX.Sensor.Type, connection, transaction), CType(objExtRJTransducer.Sensor, SensorCallendarVanDusen).Name)
                                    intSensorPass = 2
                                End If
                            End If
                        ElseIf TypeOf objExtRJCMX.Sensor Is SensorCallendarVanDusen AndAlso Not TypeOf objExtRJTransducer.Sensor Is SensorCallendarVanDusen Then
                            If CType(objExtRJCMX.Sensor, SensorCallendarVanDusen).Name <> GetValueForCode("SENSORTYPE", objExtRJTransducer.Sensor.Type, connection, transaction) Then
                                CreateLogRow(LogRows, "EXTSTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CType(objExtRJCMX.Sensor, SensorCallendarVanDusen).Name, GetValueForCode("SENSORTYPE", objExtRJTransducer.Sensor.Type, connection, transaction))
                            End If
                        ElseIf TypeOf objExtRJCMX.Sensor Is SensorCallendarVanDusen And TypeOf objExtRJTransducer.Sensor Is SensorCallendarVanDusen Then
                            If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                                saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                                saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                                'Transducer does not handle sensor types that are User defined unless Sensor Name matches ITS 90 Coefficients
                                intSensorPass = 1 'lsSensorName may only be Callendar-Van Dusene
                                If CType(objExtRJCMX.Sensor, SensorCallendarVanDusen).Name <> CType(objExtRJTransducer.Sensor, SensorCallendarVanDusen).Name Then
                                    CreateLogRow(LogRows, "EXTSTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CType(objExtRJCMX.Sensor, SensorCallendarVanDusen).Name, CType(objExtRJTransducer.Sensor, SensorCallendarVanDusen).Name)
                                    intSensorPass = 2
                                End If
                            End If
                        End If
                        ' The external RJ wire counts are compared for RTD pairs or Callendar-Van
                        ' Dusen pairs, and only for the five DCT save sources.
                        If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                            saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                            saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                            If TypeOf objExtRJCMX.Sensor Is SensorRTD And TypeOf objExtRJTransducer.Sensor Is SensorRTD Then
                                'Check for differences in wires
                                If CType(objExtRJCMX.Sensor, SensorRTD).WiresNbr <> CType(objExtRJTransducer.Sensor, SensorRTD).WiresNbr Then
                                    CreateLogRow(LogRows, "EXTWIRECOUNTCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(objExtRJCMX.Sensor, SensorRTD).WiresNbr), CStr(CType(objExtRJTransducer.Sensor, SensorRTD).WiresNbr))
                                End If
                            ElseIf TypeOf objExtRJCMX.Sensor Is SensorCallendarVanDusen And TypeOf objExtRJTransducer.Sensor Is SensorCallendarVanDusen Then
                                'Check for differences in wires
                                If CType(objExtRJCMX.Sensor, SensorCallendarVanDusen).WiresNbr <> CType(objExtRJTransducer.Sensor, SensorCallendarVanDusen).WiresNbr Then
                                    CreateLogRow(LogRows, "EXTWIRECOUNTCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(objExtRJCMX.Sensor, SensorCallendarVanDusen).WiresNbr), CStr(CType(objExtRJTransducer.Sensor, SensorCallendarVanDusen).WiresNbr))
                                End If
                            End If
                            ' This runs only for the five DCT save sources. intSensorPass can only
                            ' be nonzero in those sources, so no case is lost by the guard.
                            If intSensorPass > 0 Then CompareUserDefinedSensorType((intSensorPass = 2), objExtRJCMX.Sensor, CType(objExtRJTransducer.Sensor, SensorCallendarVanDusen), PosDevID & "/" & CMXinstrument.InstruFunction.Name, LogRows, connection, transaction)
                        End If
                    End If
                End If
            ElseIf TypeOf CType(CMXIOBlock, IOBlockTemperature).TempSensor Is SensorRTD And TypeOf CType(ResultIOBlock, IOBlockTemperature).TempSensor Is SensorRTD Then
                ' RTD wire counts are compared only for the five DCT save sources.
                If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                                        saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                                        saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                    If CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr <> CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr Then
                        CreateLogRow(LogRows, "WIRECOUNTCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CType(CMXIOBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr), CStr(CType(CType(ResultIOBlock, IOBlockTemperature).TempSensor, SensorRTD).WiresNbr))
                    End If
                End If
            End If

            ' The port is handled for every temperature pair, whether or not the sensors exist.
            If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                        saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                        saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then

                'Don't test for a zero value port here just provide a log warning.
                If CType(CMXIOBlock, IOBlockTemperature).Port <> CType(ResultIOBlock, IOBlockTemperature).Port AndAlso CType(ResultIOBlock, IOBlockTemperature).Port > 0 Then
                    CreateLogRow(LogRows, "MEASUREMENTCHANNEL", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CMXIOBlock, IOBlockTemperature).Port), CStr(CType(ResultIOBlock, IOBlockTemperature).Port))
                Else
                    ' The port is taken from the ELVILIX block when both ports are equal or the result
                    ' port is zero or negative, and no row is logged. Example: ELVILIX 3 and result 0
                    ' leaves the result at 3 with no row. ELVILIX 3 and result 5 logs "3" against "5",
                    ' and the result keeps 5.
                    CType(ResultIOBlock, IOBlockTemperature).Port = CType(CMXIOBlock, IOBlockTemperature).Port
                End If
            Else
                ' Outside the five DCT save sources, the result port is always set to the ELVILIX port
                ' without a log row, even when they differ.
                CType(ResultIOBlock, IOBlockTemperature).Port = CType(CMXIOBlock, IOBlockTemperature).Port
            End If
        ElseIf TypeOf CMXIOBlock Is IOBlockTemperature And Not TypeOf ResultIOBlock Is IOBlockTemperature Then
            ' A type mismatch is logged once in table FUNC with the quantity name of each side. No
            ' field of the pair is compared.
            CreateLogRow(LogRows, strCapFun, "FUNC", "FUNC", PosDevID & "/" & CMXinstrument.InstruFunction.Name, _
                _dbIOQuantity.GetValueForCode("QUANTITY", CMXIOBlock.Unit.QuantityCode, connection, transaction), _
                _dbIOQuantity.GetValueForCode("QUANTITY", ResultIOBlock.Unit.QuantityCode, connection, transaction))
        End If

        If TypeOf CMXIOBlock Is IOBlockElectrical And TypeOf ResultIOBlock Is IOBlockElectrical Then
            'If CMXIOBlock is Nothing Then the IsFrequencyUnit test faslely completes.
            'Populates measurement if transducer is nothing else it returns no entry to the supply unit code
            If CMXIOBlock.Role = Constants.EntityRoles.Supply And ResultIOBlock.Role = Constants.EntityRoles.Supply Then
                'Test against low only
                If CType(CMXIOBlock, IOBlockElectrical).Range.Low.Reading <> CType(ResultIOBlock, IOBlockElectrical).Range.Low.Reading Then
                    CreateLogRow(LogRows, "SENSORSUPPLYLEVELRANGE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CMXIOBlock, IOBlockElectrical).Range.Low.Reading), CStr(CType(ResultIOBlock, IOBlockElectrical).Range.Low.Reading))
                End If
                If CType(CMXIOBlock, IOBlockElectrical).Range.Unit.UnitCode <> CType(ResultIOBlock, IOBlockElectrical).Range.Unit.UnitCode Then
                    CreateLogRow(LogRows, "SENSORSUPPLYLEVELUNITCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CType(CMXIOBlock, IOBlockElectrical).Range.Unit.Symbol, CType(ResultIOBlock, IOBlockElectrical).Range.Unit.Symbol)
                End If
            End If
            ' The wire count is compared only when both units are OHM or KOHM. It is also
            ' compared only for DCTSaveIOBlocks and DCTImportSaveIOBlocks, a narrower set than the
            ' five DCT save sources used elsewhere.
            If ((CMXIOBlock.Unit.UnitCode = Constants.Units.OHM Or CMXIOBlock.Unit.UnitCode = Constants.Units.KOHM) _
                And (ResultIOBlock.Unit.UnitCode = Constants.Units.OHM Or ResultIOBlock.Unit.UnitCode = Constants.Units.KOHM)) Then
                If (saveSource = Constants.SaveSources.DCTSaveIOBlocks Or saveSource = Constants.SaveSources.DCTImportSaveIOBlocks) Then
                    If CType(CMXIOBlock, IOBlockElectrical).WiresNbr <> CType(ResultIOBlock, IOBlockElectrical).WiresNbr Then
                        CreateLogRow(LogRows, "WIRECOUNTCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CMXIOBlock, IOBlockElectrical).WiresNbr), CStr(CType(ResultIOBlock, IOBlockElectrical).WiresNbr))
                    End If
                End If
            End If

            ' The contact type is compared only for frequency units and only when the ELVILIX block is
            ' read by ELVILIX.
            If IsFrequencyUnit(CMXIOBlock.Unit.UnitCode) Then
                'Frequency function contact type may be set to pulse for a Unable condition
                If CMXIOBlock.DataIOMethod = Constants.IOMethods.READ Then
                    'Test contact type
                    If (CType(CMXIOBlock, IOBlockElectrical).ContactType <> CType(ResultIOBlock, IOBlockElectrical).ContactType) Then
                        CreateLogRow(LogRows, "CONTACTTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & _
                                 CMXinstrument.InstruFunction.Name, GetValueForCode("CONTACTTYPE", CType(CMXIOBlock, IOBlockElectrical).ContactType, connection, transaction), _
                                 GetValueForCode("CONTACTTYPE", CType(ResultIOBlock, IOBlockElectrical).ContactType, connection, transaction))
                    End If
                End If
            End If


            If Not CType(CMXIOBlock, IOBlockElectrical).TriggerLevel Is Nothing And Not _
                CType(ResultIOBlock, IOBlockElectrical).TriggerLevel Is Nothing Then
                If CType(CMXIOBlock, IOBlockElectrical).TriggerLevel.Value.Reading _
                    <> CType(ResultIOBlock, IOBlockElectrical).TriggerLevel.Value.Reading Then
                    ' The reading difference and the unit difference are both logged under the key
                    ' FREQTRIG.
                    CreateLogRow(LogRows, "FREQTRIG", "ENTITY", "ENTITY", PosDevID & "/" &
                                CMXinstrument.InstruFunction.Name, _
                                CStr(CType(CMXIOBlock, IOBlockElectrical).TriggerLevel.Value.Reading), _
                                CStr(CType(ResultIOBlock, IOBlockElectrical).TriggerLevel.Value.Reading))
                End If
                If CType(CMXIOBlock, IOBlockElectrical).TriggerLevel.UnitCode <> _
                    CType(ResultIOBlock, IOBlockElectrical).TriggerLevel.UnitCode Then
                    CreateLogRow(LogRows, "FREQTRIG", "ENTITY", "ENTITY", PosDevID & "/" &
                                 CMXinstrument.InstruFunction.Name, _
                                 CType(CMXIOBlock, IOBlockElectrical).TriggerLevel.Unit.Symbol, _
                                 CType(ResultIOBlock, IOBlockElectrical).TriggerLevel.Unit.Symbol)
                End If
            ElseIf CType(CMXIOBlock, IOBlockElectrical).TriggerLevel Is Nothing And Not _
                CType(ResultIOBlock, IOBlockElectrical).TriggerLevel Is Nothing Then
                CreateLogRow(LogRows, "FREQTRIG", "ENTITY", "ENTITY", PosDevID & "/" &
                CMXinstrument.InstruFunction.Name, "", CStr(CType(ResultIOBlock, IOBlockElectrical).TriggerLevel.Value.Reading))
                CreateLogRow(LogRows, "FREQTRIG", "ENTITY", "ENTITY", PosDevID & "/" &
                    CMXinstrument.InstruFunction.Name, "", CType(ResultIOBlock, IOBlockElectrical).TriggerLevel.Unit.Symbol)
            ElseIf Not CType(CMXIOBlock, IOBlockElectrical).TriggerLevel Is Nothing And _
                CType(ResultIOBlock, IOBlockElectrical).TriggerLevel Is Nothing Then
                ' The ELVILIX trigger level fills a missing result trigger level with no log row. A
                ' trigger level present only on the result is logged against an empty ELVILIX value,
                ' with one row for the reading and one for the unit.
                CType(ResultIOBlock, IOBlockElectrical).TriggerLevel = CType(CMXIOBlock, IOBlockElectrical).TriggerLevel
            End If

            ' The amplitude unit, waveform and duty cycle are compared only when both blocks have
            ' an amplitude.
            If Not CType(CMXIOBlock, IOBlockElectrical).Amplitude Is Nothing And Not Object.ReferenceEquals(CType(ResultIOBlock, IOBlockElectrical).Amplitude, Nothing) Then
                If CType(CMXIOBlock, IOBlockElectrical).Amplitude.Value.Reading <> CType(ResultIOBlock, IOBlockElectrical).Amplitude.Value.Reading Then
                    CreateLogRow(LogRows, "FREQAMPLITUDE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CMXIOBlock, IOBlockElectrical).Amplitude.Value.Reading), CStr(CType(ResultIOBlock, IOBlockElectrical).Amplitude.Value.Reading))
                End If
                If CType(CMXIOBlock, IOBlockElectrical).Amplitude.UnitCode <> CType(ResultIOBlock, IOBlockElectrical).Amplitude.UnitCode Then
                    CreateLogRow(LogRows, "FREQAMPLUNITCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CType(CMXIOBlock, IOBlockElectrical).Amplitude.Unit.Symbol, CType(ResultIOBlock, IOBlockElectrical).Amplitude.Unit.Symbol)
                End If
                If CType(CMXIOBlock, IOBlockElectrical).WaveForm <> CType(ResultIOBlock, IOBlockElectrical).WaveForm Then
                    CreateLogRow(LogRows, "WAVEFORMCODE", "ENTITY", "ENTITY", PosDevID & "/" & _
                             CMXinstrument.InstruFunction.Name, GetValueForCode("WAVEFORM", CType(CMXIOBlock, IOBlockElectrical).WaveForm, connection, transaction), _
                             GetValueForCode("WAVEFORM", CType(ResultIOBlock, IOBlockElectrical).WaveForm, connection, transaction))
                End If
                ' The duty cycle is compared only for the five DCT save sources.
                If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                                    saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                                    saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                    If CType(CMXIOBlock, IOBlockElectrical).FrequencyDutyCycle <> CType(ResultIOBlock, IOBlockElectrical).FrequencyDutyCycle Then
                        CreateLogRow(LogRows, "FREQUENCYDUTYCYCLE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CMXIOBlock, IOBlockElectrical).FrequencyDutyCycle), CStr(CType(ResultIOBlock, IOBlockElectrical).FrequencyDutyCycle))
                    End If
                End If
            ElseIf CType(CMXIOBlock, IOBlockElectrical).Amplitude Is Nothing And Not Object.ReferenceEquals(CType(ResultIOBlock, IOBlockElectrical).Amplitude, Nothing) Then
                ' An amplitude present only on the result is logged only when the result unit is a
                ' frequency unit. Otherwise it is ignored.
                If IsFrequencyUnit(ResultIOBlock.Unit.UnitCode) Then
                    CreateLogRow(LogRows, "FREQAMPLITUDE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, "", CStr(CType(ResultIOBlock, IOBlockElectrical).Amplitude.Value.Reading))
                    CreateLogRow(LogRows, "FREQAMPLUNITCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, "", CType(ResultIOBlock, IOBlockElectrical).Amplitude.Unit.Symbol)
                    If CType(ResultIOBlock, IOBlockElectrical).WaveForm Then
                        CreateLogRow(LogRows, "WAVEFORMCODE", "ENTITY", "ENTITY", PosDevID & "/" & _
                                 CMXinstrument.InstruFunction.Name, "", GetValueForCode("WAVEFORM", CType(ResultIOBlock, IOBlockElectrical).WaveForm, connection, transaction))
                    End If
                End If
            ElseIf Not CType(CMXIOBlock, IOBlockElectrical).Amplitude Is Nothing And CType(ResultIOBlock, IOBlockElectrical).Amplitude Is Nothing Then
                ' The ELVILIX amplitude fills a missing result amplitude with no row for the amplitude
                ' itself.
                CType(ResultIOBlock, IOBlockElectrical).Amplitude = CType(CMXIOBlock, IOBlockElectrical).Amplitude
                If CType(CMXIOBlock, IOBlockElectrical).WaveForm <> CType(ResultIOBlock, IOBlockElectrical).WaveForm Then
                    CreateLogRow(LogRows, "WAVEFORMCODE", "ENTITY", "ENTITY", PosDevID & "/" & _
                             CMXinstrument.InstruFunction.Name, GetValueForCode("WAVEFORM", CType(CMXIOBlock, IOBlockElectrical).WaveForm, connection, transaction), _
                             GetValueForCode("WAVEFORM", CType(ResultIOBlock, IOBlockElectrical).WaveForm, connection, transaction))
                End If
            End If

            ' This follows the same port rule as the temperature block. A result port of zero or
            ' less is overwritten from ELVILIX without a warning.
            If (saveSource = Constants.SaveSources.DCTSaveIOBlocks Or saveSource = Constants.SaveSources.DCTModifyIOBlock Or _
                saveSource = Constants.SaveSources.DCTAddIOBlock Or saveSource = Constants.SaveSources.DCTImportIOBlocks Or _
                saveSource = Constants.SaveSources.DCTImportSaveIOBlocks) Then
                'Don't test for a zero value port here just provide a log warning.
                If CType(CMXIOBlock, IOBlockElectrical).Port <> CType(ResultIOBlock, IOBlockElectrical).Port AndAlso _
                    CType(ResultIOBlock, IOBlockElectrical).Port > 0 Then
                    CreateLogRow(LogRows, "MEASUREMENTCHANNEL", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CMXIOBlock, IOBlockElectrical).Port), CStr(CType(ResultIOBlock, IOBlockElectrical).Port))
                Else
                    CType(ResultIOBlock, IOBlockElectrical).Port = CType(CMXIOBlock, IOBlockElectrical).Port
                End If
            Else
                ' Outside the five DCT save sources, the port is copied from ELVILIX unconditionally.
                CType(ResultIOBlock, IOBlockElectrical).Port = CType(CMXIOBlock, IOBlockElectrical).Port
            End If


        ElseIf TypeOf CMXIOBlock Is IOBlockElectrical And Not TypeOf ResultIOBlock Is IOBlockElectrical Then
            CreateLogRow(LogRows, strCapFun, "FUNC", "FUNC", PosDevID & "/" & CMXinstrument.InstruFunction.Name, _
                _dbIOQuantity.GetValueForCode("QUANTITY", CMXIOBlock.Unit.QuantityCode, connection, transaction), _
                _dbIOQuantity.GetValueForCode("QUANTITY", ResultIOBlock.Unit.QuantityCode, connection, transaction))
        End If

        If TypeOf CMXIOBlock Is IOBlockPressure And TypeOf ResultIOBlock Is IOBlockPressure Then
            ' For a copied output block, a ELVILIX pressure type other than 1 replaces the result's
            ' without a log row. For a ELVILIX pressure type of 1, for another role or for another
            ' save source, the Else below runs. In that Else, a source outside the five DCT save
            ' sources only has the pressure type compared.
            If saveSource = Constants.SaveSources.DCTCopyIOBlock AndAlso CMXIOBlock.Role = Constants.EntityRoles.Output AndAlso CType(CMXIOBlock, IOBlockPressure).PressureType <> 1 Then
                CType(ResultIOBlock, IOBlockPressure).PressureType = CType(CMXIOBlock, IOBlockPressure).PressureType
            Else
                If saveSource = Constants.SaveSources.DCTSaveIOBlocks OrElse saveSource = Constants.SaveSources.DCTModifyIOBlock OrElse _
                    saveSource = Constants.SaveSources.DCTAddIOBlock OrElse saveSource = Constants.SaveSources.DCTImportIOBlocks OrElse _
                    saveSource = Constants.SaveSources.DCTImportSaveIOBlocks Then
                    ' The reference unit and factor are compared only when the range symbols are
                    ' equal, the ELVILIX unit code is positive and the quantity is PRESSURE. These
                    ' checks read the block Unit, not Range.Unit.
                    If CType(CMXIOBlock, IOBlockPressure).Range.Unit.Symbol = CType(ResultIOBlock, IOBlockPressure).Range.Unit.Symbol AndAlso _
                        CType(CMXIOBlock, IOBlockPressure).Range.Unit.UnitCode > 0 AndAlso _
                        CType(CMXIOBlock, IOBlockPressure).Range.Unit.QuantityCode = Constants.Quantities.PRESSURE Then
                        'If units match compare must be by unit code not by name.
                        'Check differences in factor for user defined units.
                        'Test for Gauge to absolute
                        If CMXIOBlock.Unit.RefUnit <> ResultIOBlock.Unit.RefUnit Then
                            ' Unit rows use table MEASUNIT and add the unit symbol to the row
                            ' path, for example "A/B/C" for device A, function B and symbol C.
                            CreateLogRow(LogRows, "REFERUNITCODE", "MEASUNIT", "MEASUNIT", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & CMXIOBlock.Unit.Symbol, _
                                          _dbIOQuantity.GetMeasUnitData(CMXIOBlock.Unit.RefUnit).Symbol, _dbIOQuantity.GetMeasUnitData(ResultIOBlock.Unit.RefUnit).Symbol)
                        End If
                        If CMXIOBlock.Unit.Factor <> ResultIOBlock.Unit.Factor Then
                            CreateLogRow(LogRows, "FACTOR", "MEASUNIT", "MEASUNIT", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & CMXIOBlock.Unit.Symbol, _
                                          CMXIOBlock.Unit.Factor.ToString, ResultIOBlock.Unit.Factor.ToString)
                        End If
                        'its pressure so skip the test for temperature scale
                    ElseIf CType(CMXIOBlock, IOBlockPressure).Range.Unit.Symbol <> CType(ResultIOBlock, IOBlockPressure).Range.Unit.Symbol Then
                        'user defined unit but the unit symbol text values are different
                        'Not sure if this test is necessary unless ELVILIX transfers the units by unit codes and transducer by name
                        'ELVILIX may support modification of User Units. Transducer current does not.
                        If CType(ResultIOBlock, IOBlockPressure).Range.Unit.QuantityCode = Constants.Quantities.PRESSURE Then
                            Dim UnitInst As ValtaRa.MeasUnit = Nothing
                            UnitInst = GetUnitDataForUDUnit(CType(ResultIOBlock, IOBlockPressure).Range.Unit, connection, transaction)
                            ' The user defined unit found for the result range symbol is compared
                            ' only when its unit code is positive. Otherwise nothing is logged for
                            ' the differing symbols.
                            If UnitInst.UnitCode > 0 Then
                                If UnitInst.RefUnit <> ResultIOBlock.Unit.RefUnit Then
                                    'reference unit code from the user defined unit is different 
                                    'the ResultIOBlock.Unit.RefUnit
                                    'If the reference units for the ResultIOBlock.Unit and UnitInst are .unit.refunit is different for the units
                                    CreateLogRow(LogRows, "REFERUNITCODE", "MEASUNIT", "MEASUNIT", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & UnitInst.Symbol, _
                                          _dbIOQuantity.GetMeasUnitData(UnitInst.RefUnit).Symbol, _dbIOQuantity.GetMeasUnitData(ResultIOBlock.Unit.RefUnit).Symbol)
                                End If
                                If UnitInst.Factor <> ResultIOBlock.Unit.Factor Then
                                    'Is the factor the same as UnitInst.Factor different from the ResultIOBlock.Unit.Factor
                                    CreateLogRow(LogRows, "FACTOR", "MEASUNIT", "MEASUNIT", PosDevID & "/" & CMXinstrument.InstruFunction.Name & "/" & UnitInst.Symbol, _
                                          UnitInst.Factor.ToString, ResultIOBlock.Unit.Factor.ToString)
                                End If
                            End If
                        End If
                    End If
                    ' For the five DCT save sources, the pressure type is compared after any unit
                    ' checks, whether or not the unit checks logged anything.
                    If CType(CMXIOBlock, IOBlockPressure).PressureType <> CType(ResultIOBlock, IOBlockPressure).PressureType Then
                        CreateLogRow(LogRows, "PTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("PRESSTYPE", CType(CMXIOBlock, IOBlockPressure).PressureType, connection, transaction), GetValueForCode("PRESSTYPE", CType(ResultIOBlock, IOBlockPressure).PressureType, connection, transaction))
                    End If
                ElseIf CType(CMXIOBlock, IOBlockPressure).PressureType <> CType(ResultIOBlock, IOBlockPressure).PressureType Then
                    CreateLogRow(LogRows, "PTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("PRESSTYPE", CType(CMXIOBlock, IOBlockPressure).PressureType, connection, transaction), GetValueForCode("PRESSTYPE", CType(ResultIOBlock, IOBlockPressure).PressureType, connection, transaction))
                End If
            End If
        ElseIf TypeOf CMXIOBlock Is IOBlockPressure And Not TypeOf ResultIOBlock Is IOBlockPressure Then
            CreateLogRow(LogRows, strCapFun, "FUNC", "FUNC", PosDevID & "/" & CMXinstrument.InstruFunction.Name, _
                _dbIOQuantity.GetValueForCode("QUANTITY", CMXIOBlock.Unit.QuantityCode, connection, transaction), _
                _dbIOQuantity.GetValueForCode("QUANTITY", ResultIOBlock.Unit.QuantityCode, connection, transaction))
        End If
        If TypeOf CMXIOBlock Is IOBlockState And TypeOf ResultIOBlock Is IOBlockState Then
            ' When the contact types differ, the five DCT save sources always log the difference.
            ' Any other source fills an empty result contact type from ELVILIX and logs otherwise.
            ' Example: a non-save source with ELVILIX 2 and result 0 sets the result to 2 with no row.
            ' ELVILIX 2 and result 3 logs both.
            If CType(CMXIOBlock, IOBlockState).ContactType <> CType(ResultIOBlock, IOBlockState).ContactType Then

                If (saveSource = Constants.SaveSources.DCTSaveIOBlocks Or saveSource = Constants.SaveSources.DCTModifyIOBlock Or _
                    saveSource = Constants.SaveSources.DCTAddIOBlock Or saveSource = Constants.SaveSources.DCTImportIOBlocks Or _
                    saveSource = Constants.SaveSources.DCTImportSaveIOBlocks) Then
                    CreateLogRow(LogRows, "CONTACTTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("CONTACTTYPE", CType(CMXIOBlock, IOBlockState).ContactType, connection, transaction), GetValueForCode("CONTACTTYPE", CType(ResultIOBlock, IOBlockState).ContactType, connection, transaction))
                ElseIf CType(CMXIOBlock, IOBlockState).ContactType <> 0 And (CType(ResultIOBlock, IOBlockState).ContactType = 0) Then
                    CType(ResultIOBlock, IOBlockState).ContactType = CType(CMXIOBlock, IOBlockState).ContactType
                Else
                    CreateLogRow(LogRows, "CONTACTTYPECODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, GetValueForCode("CONTACTTYPE", CType(CMXIOBlock, IOBlockState).ContactType, connection, transaction), GetValueForCode("CONTACTTYPE", CType(ResultIOBlock, IOBlockState).ContactType, connection, transaction))
                End If
            End If


            ' This follows the same trigger level rules as the electrical block, under the keys
            ' TRIGAMPL and TRIGAMPLUNITCODE.
            If Not CType(CMXIOBlock, IOBlockState).TriggerLevel Is Nothing And Not _
                CType(ResultIOBlock, IOBlockState).TriggerLevel Is Nothing Then
                If CType(CMXIOBlock, IOBlockState).TriggerLevel.Value.Reading _
                    <> CType(ResultIOBlock, IOBlockState).TriggerLevel.Value.Reading Then
                    CreateLogRow(LogRows, "TRIGAMPL", "ENTITY", "ENTITY", PosDevID & "/" &
                                CMXinstrument.InstruFunction.Name, _
                                CStr(CType(CMXIOBlock, IOBlockState).TriggerLevel.Value.Reading), _
                                CStr(CType(ResultIOBlock, IOBlockState).TriggerLevel.Value.Reading))
                End If
                If CType(CMXIOBlock, IOBlockState).TriggerLevel.UnitCode <> _
                    CType(ResultIOBlock, IOBlockState).TriggerLevel.UnitCode Then
                    CreateLogRow(LogRows, "TRIGAMPLUNITCODE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CType(CMXIOBlock, IOBlockState).TriggerLevel.Unit.Symbol, CType(ResultIOBlock, IOBlockState).TriggerLevel.Unit.Symbol)
                End If
            ElseIf CType(CMXIOBlock, IOBlockState).TriggerLevel Is Nothing And Not _
                CType(ResultIOBlock, IOBlockState).TriggerLevel Is Nothing Then
                CreateLogRow(LogRows, "TRIGAMPL", "ENTITY", "ENTITY", PosDevID & "/" &
                CMXinstrument.InstruFunction.Name, "", CStr(CType(ResultIOBlock, IOBlockState).TriggerLevel.Value.Reading))
                CreateLogRow(LogRows, "TRIGAMPLUNITCODE", "ENTITY", "ENTITY", PosDevID & "/" &
                      CMXinstrument.InstruFunction.Name, "", CType(ResultIOBlock, IOBlockState).TriggerLevel.Unit.Symbol)
            ElseIf Not CType(CMXIOBlock, IOBlockState).TriggerLevel Is Nothing And _
                CType(ResultIOBlock, IOBlockState).TriggerLevel Is Nothing Then
                ' The ELVILIX trigger level fills a missing result trigger level silently.
                CType(ResultIOBlock, IOBlockState).TriggerLevel = CType(CMXIOBlock, IOBlockState).TriggerLevel
            End If

            If (saveSource = Constants.SaveSources.DCTSaveIOBlocks Or saveSource = Constants.SaveSources.DCTModifyIOBlock Or _
                saveSource = Constants.SaveSources.DCTAddIOBlock Or saveSource = Constants.SaveSources.DCTImportIOBlocks Or _
                saveSource = Constants.SaveSources.DCTImportSaveIOBlocks) Then
                ' Invert open/close is compared only for the five DCT save sources.
                If CType(CMXIOBlock, IOBlockState).InvertOpenClose <> CType(ResultIOBlock, _
                    IOBlockState).InvertOpenClose Then
                    CreateLogRow(LogRows, "SWITCHINVERTOPENCLOSE", "ENTITY", "ENTITY", PosDevID & "/" & CMXinstrument.InstruFunction.Name, CStr(CType(CMXIOBlock, IOBlockState).InvertOpenClose), CStr(CType(ResultIOBlock, IOBlockState).InvertOpenClose))
                End If
            End If
        End If

        If TypeOf CMXIOBlock Is IOBlockState And Not TypeOf ResultIOBlock Is IOBlockState Then
            CreateLogRow(LogRows, strCapFun, "FUNC", "FUNC", PosDevID & "/" & CMXinstrument.InstruFunction.Name, _
                _dbIOQuantity.GetValueForCode("QUANTITY", CMXIOBlock.Unit.QuantityCode, connection, transaction), _
                _dbIOQuantity.GetValueForCode("QUANTITY", ResultIOBlock.Unit.QuantityCode, connection, transaction))
        End If
        ' Digital, value and mass pairs of the same type get no field comparison. Only a type
        ' mismatch is logged.
        If TypeOf CMXIOBlock Is IOBlockDigital And Not TypeOf ResultIOBlock Is IOBlockDigital Then
            CreateLogRow(LogRows, strCapFun, "FUNC", "FUNC", PosDevID & "/" & CMXinstrument.InstruFunction.Name, _
                _dbIOQuantity.GetValueForCode("QUANTITY", CMXIOBlock.Unit.QuantityCode, connection, transaction), _
                _dbIOQuantity.GetValueForCode("QUANTITY", ResultIOBlock.Unit.QuantityCode, connection, transaction))
        End If

        If TypeOf CMXIOBlock Is IOBlockValue And Not TypeOf ResultIOBlock Is IOBlockValue Then
            CreateLogRow(LogRows, strCapFun, "FUNC", "FUNC", PosDevID & "/" & CMXinstrument.InstruFunction.Name, _
                _dbIOQuantity.GetValueForCode("QUANTITY", CMXIOBlock.Unit.QuantityCode, connection, transaction), _
                _dbIOQuantity.GetValueForCode("QUANTITY", ResultIOBlock.Unit.QuantityCode, connection, transaction))
        End If

        If TypeOf CMXIOBlock Is IOBlockMass And Not TypeOf ResultIOBlock Is IOBlockMass Then
            CreateLogRow(LogRows, strCapFun, "FUNC", "FUNC", PosDevID & "/" & CMXinstrument.InstruFunction.Name, _
                _dbIOQuantity.GetValueForCode("QUANTITY", CMXIOBlock.Unit.QuantityCode, connection, transaction), _
                _dbIOQuantity.GetValueForCode("QUANTITY", ResultIOBlock.Unit.QuantityCode, connection, transaction))
        End If
        ' The caller's list is returned with the new rows appended.
        Return LogRows
    End Function


End Class
