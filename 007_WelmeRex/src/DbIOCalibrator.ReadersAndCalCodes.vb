' Reads calibrator data from database rows into domain objects and looks up a calibrator's numeric
' code from its manufacturer, model and serial number. CreateSpecs turns one reader row into a
' ModuleSpecs subclass chosen by the quantity code, using GetMeasSensorDta for temperature
' sensors, while GetModuleModelsDta fills a model object from the same kind of row. The code
' lookups reuse command objects held on the component, clearing and rebinding their parameters and
' connection on every call. GetAllCalCodeFromCalID fetches many calibrators in one query into a
' DataSet that the four-argument GetCalCodeFromCalID can search in memory. Manufacturer names pass
' through AdaptManufacturer before any comparison, and the adapted name is written back onto the
' caller's CalibratorID.
Imports AldeNex
Imports ValtaRa
Imports ValtaRa.Constants
Imports TalbedexLang

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region " Creating Objects from DTO "

    ''' <summary>
    ''' Builds module specs from the reader's current row. It returns Nothing when the quantity code
    ''' matches no handled case or when building the quantity-specific object throws. measUnitList
    ''' is consulted only for temperature specs whose spec form is Sensor.
    ''' </summary>
    Private Function CreateSpecs(ByVal rdr As System.Data.IDataReader, _
        ByVal measUnitList As MeasUnitsList) As ModuleSpecs

        ' These six columns describe the range unit built below. That one MeasUnit instance is
        ' shared by both uncertainty parts, the range and the temperature coefficient.
        Dim QuanCode As Integer = ReadDb.GetInt32(rdr, "QUANTITYCODE")
        Dim rangeUnitCode As Integer = ReadDb.GetInt32(rdr, "RANGEUNITCODE")
        Dim SIUnit As String = ReadDb.GetString(rdr, "SIUNIT")
        Dim Factor As Double = ReadDb.GetDouble(rdr, "FACTOR")
        Dim Constant As Double = ReadDb.GetDouble(rdr, "CONSTANT")
        Dim referUnitCode As Integer = ReadDb.GetInt32(rdr, "REFERUNITCODE")

        ' There are three cases. If a resolution is present, the value carries that resolution. If
        ' the resolution is null but the error is present, the value has no resolution. If both
        ' are null, the value is NaN, which marks the error as absent rather than zero. For
        ' example, BASEERROR 0.02 with BASEERRORRESOLUTION 3 gives Value(0.02, 3, away-from-zero).
        Dim baseError As Value
        If rdr.Item("BASEERRORRESOLUTION") Is System.DBNull.Value Then
            If rdr.Item("BASEERROR") Is System.DBNull.Value Then
                baseError = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
                baseError = New Value(ReadDb.GetDouble(rdr, "BASEERROR"), Value.UseAwayFromZeroRounding)
            End If
        Else
            baseError = New Value(ReadDb.GetDouble(rdr, "BASEERROR"), _
                          ReadDb.GetInt32(rdr, "BASEERRORRESOLUTION"), Value.UseAwayFromZeroRounding)
        End If
        ' Uses the same three-way null handling as the base error, applied to the relative error
        ' columns.
        Dim relerror As Value
        If rdr.Item("RELATIVEERRORRESOLUTION") Is System.DBNull.Value Then
            If rdr.Item("RELATIVEERROR") Is System.DBNull.Value Then
                relerror = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
                relerror = New Value(ReadDb.GetDouble(rdr, "RELATIVEERROR"), Value.UseAwayFromZeroRounding)
            End If
        Else
            relerror = New Value(ReadDb.GetDouble(rdr, "RELATIVEERROR"), _
                                 ReadDb.GetInt32(rdr, "RELATIVEERRORRESOLUTION"), Value.UseAwayFromZeroRounding)
        End If

        Dim rangeUnit = New MeasUnit(QuanCode, rangeUnitCode, SIUnit, Factor, Constant, referUnitCode)


        ' The stored code is cast straight to the enum. The WurzelNichtNegativUnterEinsHoch3
        ' member is replaced by RSS before it reaches the uncertainty specs, so specs built here
        ' never carry that member.
        Dim superpos As SuperPosnMethods = CType(ReadDb.GetInt32(rdr, "SUPERPOSMETHODCODE"), Constants.SuperPosnMethods)
        If superpos = Constants.SuperPosnMethods.WurzelNichtNegativUnterEinsHoch3 Then
            superpos = Constants.SuperPosnMethods.RSS
        End If
        Dim unCert = New UncertaintySpecs( _
                New QuantityValue(rangeUnit, baseError), _
                New QuantityValue(rangeUnit, relerror), _
                superpos)


        Dim modSpecs As ModuleSpecs

        ' Only the construction of the quantity-specific subclass is guarded. Any exception there
        ' yields Nothing instead of a partly built object.
        Try
            Select Case QuanCode
                Case Constants.Quantities.Temperature
                    modSpecs = New TemperatureModuleSpecs(unCert, GetMeasSensorDta(rdr), _
                                               CType(ReadDb.GetInt32(rdr, "WIRECOUNTCODE"), Constants.WireCounts))


                    ' For Sensor-form specs, the additive and percent parts are re-expressed in
                    ' the sensor's signal unit: millivolts for a SensorTC and ohms for a
                    ' SensorRTD. A sensor matching neither type, including a null one, keeps the
                    ' range unit.
                    If ReadDb.GetInt32(rdr, "SPECFORMCODE") = Constants.TrFunTypes.Sensor Then
                        If TypeOf (CType(modSpecs, TemperatureModuleSpecs)).Sensor Is SensorTC Then
                            ' The loop does not exit on a match, so if the list holds several mV
                            ' units, the last one is the one that stays applied.
                            For k As Integer = 0 To measUnitList.Count - 1
                                If measUnitList.Item(k).UnitCode = Constants.Units.MV Then
                                    modSpecs.AdditivePart.SetUnit(measUnitList.Item(k))
                                    ' PercentPart is read, changed and assigned back, so the new
                                    ' unit is stored through the property setter. AdditivePart, by
                                    ' contrast, is changed through the object the getter returns.
                                    Dim qty As QuantityValue = modSpecs.PercentPart
                                    qty.SetUnit(measUnitList.Item(k))
                                    modSpecs.PercentPart = qty
                                End If
                            Next
                        ElseIf TypeOf (CType(modSpecs, TemperatureModuleSpecs)).Sensor Is SensorRTD Then
                            For k As Integer = 0 To measUnitList.Count - 1
                                If measUnitList.Item(k).UnitCode = Constants.Units.OHM Then
                                    modSpecs.AdditivePart.SetUnit(measUnitList.Item(k))
                                    Dim qty As QuantityValue = modSpecs.PercentPart
                                    ' In the RTD branch the percent unit comes from
                                    ' _dbIOQuantity.GetMeasUnitData rather than from the matching
                                    ' list entry, while the additive unit still comes from the
                                    ' list.
                                    qty.SetUnit(_dbIOQuantity.GetMeasUnitData(Constants.Units.OHM))
                                    modSpecs.PercentPart = qty
                                End If
                            Next
                        End If
                    End If

                Case Quantities.Pressure
                    modSpecs = New PressureModuleSpecs(unCert, CType(ReadDb.GetInt32(rdr, "PTYPECODE"), Constants.PressureTypes))

                Case Quantities.Electrical
                    modSpecs = New ElectricalModuleSpecs(unCert, CType(ReadDb.GetInt32(rdr, "WIRECOUNTCODE"), Constants.WireCounts))

                Case Quantities.Mass
                    modSpecs = New MassModuleSpecs(unCert)
                Case Quantities.Other
                    modSpecs = New ValueModuleSpecs(unCert)
                ' An unhandled quantity code returns Nothing, so callers must be ready for a
                ' missing specs object.
                Case Else
                    Return Nothing

            End Select
        Catch
            Return Nothing
        End Try


        ' These common fields are filled after the subclass is chosen and apply to every quantity.
        modSpecs.DataIOMethod = CType(ReadDb.GetInt32(rdr, "DIOMCODE"), IOMethods)
        modSpecs.SpecsCalcAlgorithm = CType(ReadDb.GetInt32(rdr, "SPECFORMCODE"), SpecsCalcAlgorithms)

        ' The range is first built without resolutions. Each optional resolution column then
        ' replaces its bound, keeping the bound's reading. A failure while reading a resolution is
        ' swallowed, so the bound without a resolution stays.
        modSpecs.Range = New Range(rangeUnit, _
                                   New Value(ReadDb.GetDouble(rdr, "RANGE0"), Value.UseAwayFromZeroRounding), _
                                   New Value(ReadDb.GetDouble(rdr, "RANGE100"), Value.UseAwayFromZeroRounding))
        Try
            If rdr.Item("RANGE0RESOLUTION") IsNot System.DBNull.Value Then
                modSpecs.Range.Low = New Value(modSpecs.Range.Low.Reading, _
                                               CInt(rdr.Item("RANGE0RESOLUTION")), Value.UseAwayFromZeroRounding)
            End If
        Catch ex As Exception
        End Try
        Try
            If rdr.Item("RANGE100RESOLUTION") IsNot System.DBNull.Value Then
                modSpecs.Range.High = New Value(modSpecs.Range.High.Reading, _
                                               CInt(rdr.Item("RANGE100RESOLUTION")), Value.UseAwayFromZeroRounding)
            End If
        Catch ex As Exception
        End Try


        ' Only the unit code comes from the row; the other unit fields are left unset. This one
        ' unit object is shared by the operating range and the exclude range.
        Dim tempUnit = New MeasUnit(0, _
                            ReadDb.GetInt32(rdr, "TEMPUNITCODE"), "", 0, 0, 0)

        modSpecs.OperatingTemperature = New Range(tempUnit, _
                                              New Value(ReadDb.GetDouble(rdr, "MINOPTEMP"), Value.UseAwayFromZeroRounding), _
                                              New Value(ReadDb.GetDouble(rdr, "MAXOPTEMP"), Value.UseAwayFromZeroRounding))


        ' The exclude range is read from the reference-temperature columns MINREFTEMP and
        ' MAXREFTEMP.
        modSpecs.TemperatureExcludeRange = New Range(tempUnit, _
                                              New Value(ReadDb.GetDouble(rdr, "MINREFTEMP"), Value.UseAwayFromZeroRounding), _
                                              New Value(ReadDb.GetDouble(rdr, "MAXREFTEMP"), Value.UseAwayFromZeroRounding))

        ' The temperature coefficient is expressed in the range unit. It gets a resolution only
        ' when TEMPCOEFFRESOLUTION is non-null.
        If rdr.Item("TEMPCOEFFRESOLUTION") Is System.DBNull.Value Then
            modSpecs.TemperatureCoefficient = _
                New QuantityValue(rangeUnit, New Value(ReadDb.GetDouble(rdr, "TEMPCOEFF"), Value.UseAwayFromZeroRounding))
        Else
            modSpecs.TemperatureCoefficient = _
                       New QuantityValue(rangeUnit, New Value(ReadDb.GetDouble(rdr, "TEMPCOEFF"), _
                                            ReadDb.GetInt32(rdr, "TEMPCOEFFRESOLUTION"), Value.UseAwayFromZeroRounding))
        End If


        Return modSpecs
    End Function

    ''' <summary>
    ''' Fills mmodel in place and returns the same instance. Passing Nothing returns Nothing without
    ''' reading the row. sExternalModuleName names the column holding the external flag, so the
    ''' caller chooses which column is read.
    ''' </summary>
    Private Function GetModuleModelsDta(mmodel As ModuleModel, ByVal rdr As System.Data.IDataReader, ByVal sExternalModuleName As String, ByVal connection As System.Data.IDbConnection) As ModuleModel
        If mmodel IsNot Nothing Then
            mmodel.Model = ReadDb.GetString(rdr, "MODEL")
            mmodel.Manufacturer = Me.AdaptManufacturer(ReadDb.GetString(rdr, "MANUFACTURER"), connection, Nothing)
            mmodel.External = ReadDb.GetBool(rdr, sExternalModuleName)
            Try
                ' Any failure reading EXCLUDEUNCERTAINTY, such as the column not being present in
                ' this result set, leaves the flag False instead of failing the whole load.
                mmodel.ExcludeUncertainty = ReadDb.GetBool(rdr, "EXCLUDEUNCERTAINTY")
            Catch ex As Exception
                mmodel.ExcludeUncertainty = False
            End Try

        End If
        Return mmodel
    End Function

    ''' <summary>
    ''' Picks the MeasSensor subclass by family code. A thermocouple also gets its reference
    ''' junction from the same row, RTD and Callendar-Van Dusen sensors get a wire count, and pH
    ''' sensors get no temperature scale. An unknown family returns Nothing, which CreateSpecs
    ''' passes on to TemperatureModuleSpecs unchanged.
    ''' </summary>
    Private Function GetMeasSensorDta(ByVal snsrDta As System.Data.IDataReader) As MeasSensor
        Dim q As MeasSensor
        Dim snsrFamilyCode As Integer = ReadDb.GetInt32(snsrDta, "SNSRFAMILY")
        Dim snsrTypeCode As Integer = ReadDb.GetInt32(snsrDta, "SNSRTYPE")
        Dim tempScaleCode As Constants.TempScales = CType(ReadDb.GetInt32(snsrDta, "TEMPSCALECODE"), Constants.TempScales)

        Select Case snsrFamilyCode
            Case Constants.SensorFamilies.TC
                q = New SensorTC(snsrTypeCode)
                CType(q, SensorTC).RJ = GetRefJunctionDta(snsrDta)
                q.TempScale = tempScaleCode

            Case Constants.SensorFamilies.RTD
                q = New SensorRTD(snsrTypeCode)
                CType(q, SensorRTD).WiresNbr = ReadDb.GetInt32(snsrDta, "WIRECOUNTCODE")
                q.TempScale = tempScaleCode

            Case Constants.SensorFamilies.CALLENDAR_VAN_DUSEN
                q = New SensorCallendarVanDusen(snsrTypeCode)
                CType(q, SensorCallendarVanDusen).WiresNbr = ReadDb.GetInt32(snsrDta, "WIRECOUNTCODE")
                q.TempScale = tempScaleCode
            Case Constants.SensorFamilies.PH
                q = New SensorPH(snsrTypeCode)
                q.TempScale = Constants.TempScales.NONE
            Case Else
                q = Nothing
        End Select
        Return q
    End Function

#End Region

#Region " Calibrator General Data "

    ''' <summary>
    ''' Returns the calibrator code boxed as an Integer, or DBNull.Value on a null calID, no match
    ''' or any exception. When dsAllCalCodeFromCalID is supplied, the result comes only from that
    ''' DataSet and no query runs.
    ''' </summary>
    Public Function GetCalCodeFromCalID(ByVal calID As ValtaRa.CalibratorID, ByVal connection As System.Data.IDbConnection, _
                                    ByVal transaction As System.Data.IDbTransaction, Optional ByVal dsAllCalCodeFromCalID As System.Data.DataSet = Nothing) As Object

        If calID Is Nothing Then Return System.DBNull.Value

        Try
            Dim tableForCalABC As DataTable
            Dim rowForCalABC As DataRow
            Dim cod As Integer = 0

            Dim code As Object = Nothing
            If dsAllCalCodeFromCalID IsNot Nothing Then
                tableForCalABC = dsAllCalCodeFromCalID.Tables(0)
                cod = 0
                ' The manufacturer is adapted before it is compared with the NAME column, and the
                ' adapted name is written back onto the caller's calID.
                calID.Manufacturer = Me.AdaptManufacturer(calID.Manufacturer, connection, transaction)
                For Each rowForCalABC In tableForCalABC.Rows
                    ' A missing or blank manufacturer matches any NAME, while serial and model
                    ' must be equal as strings. The first matching row wins. For example, an empty
                    ' manufacturer with serial "123" and model "X" selects the first row having
                    ' SERNO "123" and MODEL "X", whatever its NAME.
                    If ((calID.Manufacturer IsNot Nothing AndAlso calID.Manufacturer.Trim.Length > 0 AndAlso rowForCalABC("NAME").ToString() = calID.Manufacturer) Or _
                        calID.Manufacturer Is Nothing Or _
                        (calID.Manufacturer IsNot Nothing AndAlso calID.Manufacturer.Trim.Length = 0)) AndAlso _
                    rowForCalABC("SERNO").ToString() = calID.SerialNumber AndAlso _
                    (rowForCalABC("MODEL").ToString() = calID.ModelID Or _
                    (rowForCalABC("MODEL").ToString() = calID.ModelID)) Then
                        cod = rowForCalABC("CODE")
                        Exit For
                    End If
                Next

                ' A code of 0 doubles as "not found", so a row whose CODE is 0 is reported as
                ' DBNull.Value.
                If cod = 0 Then
                    Return System.DBNull.Value
                Else
                    Return cod
                End If
            End If



            ' A non-blank manufacturer selects the command that also filters on NAME; otherwise
            ' only model and serial are bound. Each call clears and rebinds the shared command
            ' before executing it.
            If calID.Manufacturer IsNot Nothing AndAlso calID.Manufacturer.Trim.Length > 0 Then
                calID.Manufacturer = Me.AdaptManufacturer(calID.Manufacturer, connection, transaction)
                ClearParameters(Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters)
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Connection = connection
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Transaction = transaction
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters("NAME").Value = calID.Manufacturer
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters("MODEL").Value = calID.ModelID
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters("SERNO").Value = calID.SerialNumber
                code = Me.cmdGetCalCodeFromCalIDAndManufacturer.ExecuteScalar
            Else
                ClearParameters(Me.cmdGetCalCodeFromCalID.Parameters)
                Me.cmdGetCalCodeFromCalID.Connection = connection
                Me.cmdGetCalCodeFromCalID.Transaction = transaction
                Me.cmdGetCalCodeFromCalID.Parameters("MODEL").Value = calID.ModelID
                Me.cmdGetCalCodeFromCalID.Parameters("SERNO").Value = calID.SerialNumber
                code = Me.cmdGetCalCodeFromCalID.ExecuteScalar
            End If
            ' ExecuteScalar returns Nothing when no row comes back. A DBNull in the first column
            ' makes CInt throw, which the Catch also turns into DBNull.Value.
            If code Is Nothing Then Return System.DBNull.Value
            Return CInt(code)
        Catch
            Return System.DBNull.Value
        End Try
    End Function

    ''' <summary>
    ''' Builds a single SELECT over calibrators that are newest, not removed and active, returning
    ''' CODE, MODEL, SERNO and NAME for the in-memory search in GetCalCodeFromCalID. Any failure
    ''' returns Nothing. The connection and transaction must be OleDb types because they are cast.
    ''' </summary>
    Public Function GetAllCalCodeFromCalID(ByVal user As ValleRo.RenleRo.User, _
                                           ByVal aCalibrators As ArrayList, _
                                           ByVal connection As System.Data.IDbConnection, _
                                           ByVal transaction As System.Data.IDbTransaction) As Object
        Try
            Dim builder As New System.Text.StringBuilder
            Dim calibrator As ValtaRa.CalibratorID
            Dim i As Integer = 0
            With builder
                .Append("SELECT CALIBRATOR.CODE, CALMODEL.MODEL, CALIBRATOR.SERNO, MANUFACTUR.NAME FROM CALMODEL ")
                .Append("INNER JOIN CALIBRATOR ON CALMODEL.CODE = CALIBRATOR.CALMODELCODE ")
                .Append("INNER JOIN MANUFACTUR ON MANUFACTUR.CODE = CALMODEL.MANUFCODE ")
                .Append("WHERE (CALIBRATOR.ISNEWEST <> 0) AND (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISACTIVE = 1)")
                ' Non-supervisors see only calibrators made accessible to one of their person
                ' groups, plus calibrators that have no accessibility rows at all.
                If user.Supervisor = False Then
                    .Append(" AND (CALIBRATOR.CODE IN (SELECT DISTINCT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    .Append(user.DbCode)
                    .Append(")) OR NOT EXISTS (SELECT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                    .Append("WHERE CALIBRATORACCESSIBILITY.CALIBRATORCODE = CALIBRATOR.CODE)) ")
                End If
                ' Each listed calibrator becomes one AND-group, and the groups are joined by OR
                ' inside one outer parenthesis. For example, two entries where only the first has
                ' a manufacturer give "AND ( NAME AND MODEL AND SERNO OR MODEL AND SERNO )". An
                ' empty list adds no filter, so every visible calibrator is returned.
                If aCalibrators.Count > 0 Then .Append("AND ( ")
                For Each calibrator In aCalibrators
                    If i > 0 Then .Append("OR ")
                    If calibrator.Manufacturer IsNot Nothing AndAlso calibrator.Manufacturer.Trim.Length > 0 Then
                        calibrator.Manufacturer = Me.AdaptManufacturer(calibrator.Manufacturer, connection, transaction)
                        ' Apostrophes are doubled so each value can sit inside an N'...' literal.
                        ' A blank manufacturer leaves NAME out of that calibrator's group.
                        .Append("MANUFACTUR.NAME =  N'" & ValleRo.Helpers.DuplicateApostrophe(calibrator.Manufacturer) & "' AND ")
                    End If

                    .Append("CALMODEL.MODEL =  N'" & ValleRo.Helpers.DuplicateApostrophe(calibrator.ModelID) & "' AND ")

                    .Append("CALIBRATOR.SERNO =  N'" & ValleRo.Helpers.DuplicateApostrophe(calibrator.SerialNumber) & "' ")
                    i += 1

                Next
                If aCalibrators.Count > 0 Then .Append(") ")

            End With
            Dim ds As New System.Data.DataSet
            ' The adapter is disposed right after Fill; the filled DataSet stays usable on its
            ' own.
            Dim adp As New System.Data.OleDb.OleDbDataAdapter(builder.ToString, CType(connection, System.Data.OleDb.OleDbConnection))
            adp.SelectCommand.Transaction = CType(transaction, System.Data.OleDb.OleDbTransaction)
            adp.Fill(ds)
            adp.Dispose()
            Return ds
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This overload returns a plain Integer, with 0 standing for a null calID, no match or any
    ''' exception. It never sets the commands' Transaction property, so the property keeps whatever
    ''' value the last call assigned.
    ''' </summary>
    Public Function GetCalCodeFromCalID(ByVal calID As ValtaRa.CalibratorID, ByVal connection As System.Data.IDbConnection) As Integer
        If calID Is Nothing Then Return 0

        Try
            Dim code As Object = Nothing
            If calID.Manufacturer IsNot Nothing AndAlso calID.Manufacturer.Trim.Length > 0 Then
                calID.Manufacturer = Me.AdaptManufacturer(calID.Manufacturer, connection, Nothing)
                ClearParameters(Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters)
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Connection = connection
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters("NAME").Value = calID.Manufacturer
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters("MODEL").Value = calID.ModelID
                Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters("SERNO").Value = calID.SerialNumber
                code = Me.cmdGetCalCodeFromCalIDAndManufacturer.ExecuteScalar
            Else
                ClearParameters(Me.cmdGetCalCodeFromCalID.Parameters)
                Me.cmdGetCalCodeFromCalID.Connection = connection
                Me.cmdGetCalCodeFromCalID.Parameters("MODEL").Value = calID.ModelID
                Me.cmdGetCalCodeFromCalID.Parameters("SERNO").Value = calID.SerialNumber
                code = Me.cmdGetCalCodeFromCalID.ExecuteScalar
            End If
            If code Is Nothing Then Return 0
            Return CInt(code)
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Follows the same lookup shape as GetCalCodeFromCalID but runs through the cmdGetCalibCode
    ''' commands. It returns the code boxed as an Integer, or DBNull.Value for a null calID, no row
    ''' or any exception.
    ''' </summary>
    Public Function GetCalibratorCode(ByVal calID As ValtaRa.CalibratorID, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Object
        Dim code As Object = Nothing
        If calID Is Nothing Then Return System.DBNull.Value
        Try
            If calID.Manufacturer IsNot Nothing AndAlso calID.Manufacturer.Trim.Length > 0 Then
                calID.Manufacturer = Me.AdaptManufacturer(calID.Manufacturer, connection, transaction)
                ClearParameters(Me.cmdGetCalibCodeUsingManufacturer.Parameters)
                Me.cmdGetCalibCodeUsingManufacturer.Connection = connection
                Me.cmdGetCalibCodeUsingManufacturer.Transaction = transaction
                Me.cmdGetCalibCodeUsingManufacturer.Parameters("NAME").Value = calID.Manufacturer
                Me.cmdGetCalibCodeUsingManufacturer.Parameters("MODEL").Value = calID.ModelID
                Me.cmdGetCalibCodeUsingManufacturer.Parameters("SERNO").Value = calID.SerialNumber
                code = Me.cmdGetCalibCodeUsingManufacturer.ExecuteScalar
            Else
                ClearParameters(Me.cmdGetCalibCode.Parameters)
                Me.cmdGetCalibCode.Connection = connection
                Me.cmdGetCalibCode.Transaction = transaction
                Me.cmdGetCalibCode.Parameters("MODEL").Value = calID.ModelID
                Me.cmdGetCalibCode.Parameters("SERNO").Value = calID.SerialNumber
                code = Me.cmdGetCalibCode.ExecuteScalar
            End If
            If code Is Nothing Then Return System.DBNull.Value

            Return CInt(code)
        Catch
            Return System.DBNull.Value
        End Try
    End Function

#End Region

End Class
