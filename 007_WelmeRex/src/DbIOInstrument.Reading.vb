' Reads instrument-function data from an OLE DB database into the in-memory model as one partial
' piece of DbIOInstrument. SetTransaction stores a transaction in _ftTransaction. The reading
' methods pass it to unit and quantity lookups and attach it to the calibration-point queries, so
' it must be set before reading if the reads are to join an open transaction.
' ReadFunctionAditionalData builds a function's transfer relationship and loads its calibration
' points. GetScaleData fills the scale divisions from one reader row. GetEntities turns entity
' rows into typed IO blocks, attaches them as Input, Output or Supply, then calls
' GetOtherDataForEntity on each. Every reader passed to or opened by these methods is closed
' before the method returns.
#Region "Imports"

Imports System.Text
Imports System.Data.OleDb

Imports ValtaRa
Imports ValtaRa.Constants
Imports ValtaRa.Exceptions
Imports AldeNex
Imports TalbedexLang

#End Region

Partial Public Class DbIOInstrument
    Inherits ComponentModel.Component

#Region "Members"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Stores the transaction that later reads in this class join, or clears it when Nothing is
    ''' passed. The argument must really be an OleDbTransaction, because CType throws
    ''' InvalidCastException for any other IDbTransaction implementation.
    ''' </summary>
    Public Sub SetTransaction(ByVal transaction As System.Data.IDbTransaction)
        If transaction IsNot Nothing Then
            _ftTransaction = CType(transaction, System.Data.OleDb.OleDbTransaction)
        Else
            _ftTransaction = Nothing
        End If
    End Sub

#Region "Query and reading databases"

    ' querys for other data ---------------------------------------------------------------------

    Private Function GetFriendlyPlantPathForPosition(ByVal posID As String, ByVal sSeparator As String, _
                 ByVal connection As System.Data.IDbConnection) As String

        ' Both lookup commands are reused shared members, so the caller's connection is bound to
        ' them on every call rather than once.
        cmdGetPlantPathForPosition.Connection = CType(connection, OleDbConnection)
        cmdGetPlantPathForPosition.Parameters("POSID").Value = posID

        ' The scalar is a dotted chain of numeric level codes for the position, such as "3.17.42".
        ' No row or a NULL value yields an empty path.
        Dim oObj As Object = cmdGetPlantPathForPosition.ExecuteScalar
        Dim strPath As String

        If oObj Is Nothing OrElse oObj Is DBNull.Value Then
            strPath = ""
        Else
            Dim sb As New StringBuilder()

            Dim arLevels() As String

            ' Splitting "3.17.42" gives the levels "3", "17" and "42", which are resolved in order
            ' from the outermost to the innermost level.
            arLevels = oObj.ToString().Split(New Char() {"."c})

            cmdGetPlantTag.Connection = CType(connection, OleDbConnection)

            ' Empty segments (for example from a leading or doubled dot) and non-numeric segments
            ' are skipped without adding a separator. With separator "/" and tags A, B and C, the
            ' result is "A/B/C/", with a trailing separator.
            For Each l As String In arLevels
                If Len(l) > 0 AndAlso IsNumeric(l) Then
                    cmdGetPlantTag.Parameters("CODE").Value = CInt(l)
                    ' Appending a Nothing scalar adds no text, so a level code with no tag row
                    ' still contributes its separator.
                    sb.Append(cmdGetPlantTag.ExecuteScalar)
                    sb.Append(sSeparator)
                End If
            Next

            strPath = sb.ToString()
        End If

        Return strPath
    End Function

    ''' <summary>
    ''' Only functions whose event class is not Reference get a relationship and an error
    ''' calculation. AppSettings is replaced for every function. bHistory chooses between the
    ''' history point table, keyed by eventCode, and the current point table, keyed by the function
    ''' code.
    ''' </summary>
    Public Sub ReadFunctionAditionalData(ByVal bHistory As Boolean, ByVal eventCode As Integer, _
         ByRef instruFun As InstrumentFunction, ByRef dataBasket As TemporaryDataBasket, _
         ByVal connection As System.Data.IDbConnection)

        If instruFun.EventClass <> EventClasses.Reference Then
            ' If the type matches none of these cases, Relationship keeps whatever object it
            ' already held, and the type checks below decide what happens to it.
            Select Case dataBasket.Type
                Case TrFunTypes.Exponential, TrFunTypes.Linear, TrFunTypes.UndefinedNonStandard, TrFunTypes.Polynomial2, TrFunTypes.Polynomial3
                    instruFun.Relationship = New StandardTransferFunction(dataBasket.Type)

                Case TrFunTypes.Sensor
                    ' The sensor takes its range from instruFun.Input, so the Input entity must
                    ' already be loaded (for example through GetEntities) before this method runs.
                    instruFun.Relationship = New TrSensor(-1, -67, instruFun.Input.Range, _
                     TempScales.ITS90)

                Case TrFunTypes.Switch
                    instruFun.Relationship = New SwitchTransferFunction()

                ' The points themselves are loaded further down, after the object is created here.
                Case TrFunTypes.UserDefined
                    instruFun.Relationship = New TrUserDefinedCalPoints

                Case TrFunTypes.UndefinedNonStandard
                    Throw New NotImplementedException()
            End Select

            ' The branches dispatch on the runtime type of the new relationship. A Nothing or
            ' unrecognised relationship reaches the final Else and throws.
            If TypeOf instruFun.Relationship Is TrSensor Then

                Dim rSensor As TrSensor = CType(instruFun.Relationship, TrSensor)

                ' The unit lookup joins the stored transaction only when one is set. Otherwise it
                ' runs on the bare connection.
                If _ftTransaction Is Nothing Then
                    ' Each unit is looked up from the code already on the sensor and replaced with
                    ' the full unit data from the database.
                    rSensor.SetTempUnit(_dbIOQuantity.GetMeasUnitData(rSensor.TempUnit.UnitCode, connection))
                    rSensor.SetElUnit(_dbIOQuantity.GetMeasUnitData(rSensor.ElUnit.UnitCode, connection))
                Else
                    rSensor.SetTempUnit(_dbIOQuantity.GetMeasUnitData(rSensor.TempUnit.UnitCode, connection, _ftTransaction))
                    rSensor.SetElUnit(_dbIOQuantity.GetMeasUnitData(rSensor.ElUnit.UnitCode, connection, _ftTransaction))
                End If

                ' Runs only after both units have been replaced with database data.
                rSensor.EndOfCreation()

            ElseIf TypeOf instruFun.Relationship Is TrUserDefinedCalPoints Then

                ' user defined points

                Dim bRoundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding
                ' For current points these two defaults are final. For history points, the values
                ' stored in the rows override them.
                Dim intpm As InterpolationModes = InterpolationModes.Undefined

                Dim OleDbReader As System.Data.IDataReader
                Dim l As ArrayList

                If bHistory Then
                    ' Parameter values are cleared first so that no value from a previous call on
                    ' this shared command carries over.
                    Helpers.ClearParameters(cmdGetUserDefinedTrFuncPointsHistory.Parameters)

                    cmdGetUserDefinedTrFuncPointsHistory.Connection = CType(connection, OleDbConnection)
                    If _ftTransaction IsNot Nothing Then
                        ' The command's Transaction is only assigned when one is stored here,
                        ' never reset to Nothing.
                        cmdGetUserDefinedTrFuncPointsHistory.Transaction = _ftTransaction
                    End If

                    cmdGetUserDefinedTrFuncPointsHistory.Parameters("EVENTCODE").Value = eventCode
                    OleDbReader = cmdGetUserDefinedTrFuncPointsHistory.ExecuteReader
                Else
                    Helpers.ClearParameters(cmdGetUserDefinedTrFuncPoints.Parameters)

                    cmdGetUserDefinedTrFuncPoints.Connection = CType(connection, OleDbConnection)
                    If _ftTransaction IsNot Nothing Then
                        cmdGetUserDefinedTrFuncPoints.Transaction = _ftTransaction
                    End If

                    ' Current points are looked up by the function code, while history points are
                    ' looked up by the event code.
                    cmdGetUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = instruFun.FunCode
                    OleDbReader = cmdGetUserDefinedTrFuncPoints.ExecuteReader
                End If

                Dim tr As TrUserDefinedCalPoints = CType(instruFun.Relationship, TrUserDefinedCalPoints)
                l = New ArrayList()

                ' The Finally closes the reader even when a row conversion throws, so the
                ' connection is not left with an open reader.
                Try
                    Do While OleDbReader.Read()

                        ' Rounding and interpolation are read row by row, and the last non-NULL
                        ' value wins. If row 1 has a NULL rounding value and row 2 has True, point
                        ' 1 is built with the default rounding and point 2 with True, while the
                        ' interpolation mode applied later is that of the last row carrying one.
                        If bHistory Then
                            If Not IsDBNull(OleDbReader("ROUNDAWAYFROMZERO")) Then
                                bRoundAwayFromZero = ReadDb.GetBool(OleDbReader, "ROUNDAWAYFROMZERO")
                            End If

                            If Not IsDBNull(OleDbReader("INTERPOLATIONMODE")) Then
                                intpm = CType(OleDbReader("INTERPOLATIONMODE"), InterpolationModes)
                            End If
                        End If

                        Dim currentRP As New ResultPointXmtr()
                        currentRP.InputVar = New Variable
                        ' CDbl and CInt throw on a NULL value or resolution column, and the
                        ' exception aborts the whole read after the reader is closed.
                        currentRP.InputVar.Value = New Value(CDbl(OleDbReader("INPUTVALUE")), _
                            CInt(OleDbReader("INPUTRESOLUTION")), bRoundAwayFromZero)
                        ' The rounding flag goes both to the Value constructor and to the
                        ' Variable.
                        currentRP.InputVar.RoundAwayFromZero = bRoundAwayFromZero
                        currentRP.OutputVar = New Variable
                        currentRP.OutputVar.Value = New Value(CDbl(OleDbReader("OUTPUTVALUE")), _
                            CInt(OleDbReader("OUTPUTRESOLUTION")), bRoundAwayFromZero)
                        currentRP.OutputVar.RoundAwayFromZero = bRoundAwayFromZero
                        l.Add(currentRP)
                    Loop
                Finally
                    OleDbReader.Close()
                End Try

                ' The interpolation mode is applied only when at least one point was read. An
                ' empty result sets the points to Nothing and leaves the existing mode untouched.
                If l.Count > 0 Then
                    tr.InterpolationMode = intpm
                    tr.TransferFunctionPoints = l
                Else
                    tr.TransferFunctionPoints = Nothing
                End If
            ElseIf TypeOf instruFun.Relationship Is SwitchTransferFunction Then

            ElseIf TypeOf instruFun.Relationship Is StandardTransferFunction Then

            Else
                Throw New NotImplementedException()
            End If

            ' The error calculation is built from the relationship chosen above together with the
            ' error settings carried in dataBasket.
            instruFun.ErrCalculation = New ErrCalculation(instruFun, dataBasket.ErrorReferenceSide, _
             dataBasket.DispErrType)
        End If

        ' Replaced for Reference functions as well, since this line sits outside the event-class
        ' check.
        instruFun.AppSettings = New AppSettings()

    End Sub

#End Region

#Region "Reading .net db"

    ''' <summary>
    ''' Only the first row of the reader is used. With no row, ScaleInstrument stays a freshly
    ''' created object with none of the division fields assigned, and the reader is closed in every
    ''' case.
    ''' </summary>
    Public Sub GetScaleData(ByVal dbReader As System.Data.IDataReader, ByVal instruFun As InstrumentFunction)
        Try
            instruFun.ScaleInstrument = New ScaleInstrument()
            If dbReader.Read() Then
                ' SCALEDIVISION is the count of divisions in use (1 to 4). Each numbered column is
                ' read only when its index is within this count, and the rest are set to NaN. With
                ' a count of 2, the columns ending in 1 and 2 are read and those ending in 3 and 4
                ' become NaN.
                instruFun.ScaleInstrument.ScaleDivisions = ReadDb.GetInt32(dbReader, "SCALEDIVISION")

                ' Actual

                If instruFun.ScaleInstrument.ScaleDivisions >= 1 Then
                    instruFun.ScaleInstrument.ActualScaleDivision1 = _
                      ReadDb.GetDouble(dbReader, "ACTUALSCALEDIVISION1")
                Else
                    instruFun.ScaleInstrument.ActualScaleDivision1 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 2 Then
                    instruFun.ScaleInstrument.ActualScaleDivision2 = _
                      ReadDb.GetDouble(dbReader, "ACTUALSCALEDIVISION2")
                Else
                    instruFun.ScaleInstrument.ActualScaleDivision2 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 3 Then
                    instruFun.ScaleInstrument.ActualScaleDivision3 = _
                      ReadDb.GetDouble(dbReader, "ACTUALSCALEDIVISION3")
                Else
                    instruFun.ScaleInstrument.ActualScaleDivision3 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 4 Then
                    instruFun.ScaleInstrument.ActualScaleDivision4 = _
                      ReadDb.GetDouble(dbReader, "ACTUALSCALEDIVISION4")
                Else
                    instruFun.ScaleInstrument.ActualScaleDivision4 = Double.NaN
                End If

                ' VerificationScale

                If instruFun.ScaleInstrument.ScaleDivisions >= 1 Then
                    instruFun.ScaleInstrument.VerificationScaleDivision1 = _
                      ReadDb.GetDouble(dbReader, "VERIFICATIONSCALEDIVISION1")
                Else
                    instruFun.ScaleInstrument.VerificationScaleDivision1 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 2 Then
                    instruFun.ScaleInstrument.VerificationScaleDivision2 = _
                      ReadDb.GetDouble(dbReader, "VERIFICATIONSCALEDIVISION2")
                Else
                    instruFun.ScaleInstrument.VerificationScaleDivision2 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 3 Then
                    instruFun.ScaleInstrument.VerificationScaleDivision3 = _
                      ReadDb.GetDouble(dbReader, "VERIFICATIONSCALEDIVISION3")
                Else
                    instruFun.ScaleInstrument.VerificationScaleDivision3 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 4 Then
                    instruFun.ScaleInstrument.VerificationScaleDivision4 = _
                      ReadDb.GetDouble(dbReader, "VERIFICATIONSCALEDIVISION4")
                Else
                    instruFun.ScaleInstrument.VerificationScaleDivision4 = Double.NaN
                End If

                ' This test is strictly greater than one. With a count of exactly 1,
                ' ScaleDivision1Range0 is NaN even though the first actual and verification
                ' divisions are read.
                If instruFun.ScaleInstrument.ScaleDivisions > 1 Then
                    instruFun.ScaleInstrument.ScaleDivision1Range0 = _
                      ReadDb.GetDouble(dbReader, "SCALEDIVISION1RANGE0")
                Else
                    instruFun.ScaleInstrument.ScaleDivision1Range0 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 2 Then
                    instruFun.ScaleInstrument.ScaleDivision2Range0 = _
                      ReadDb.GetDouble(dbReader, "SCALEDIVISION2RANGE0")
                Else
                    instruFun.ScaleInstrument.ScaleDivision2Range0 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 3 Then
                    instruFun.ScaleInstrument.ScaleDivision3Range0 = _
                      ReadDb.GetDouble(dbReader, "SCALEDIVISION3RANGE0")
                Else
                    instruFun.ScaleInstrument.ScaleDivision3Range0 = Double.NaN
                End If

                If instruFun.ScaleInstrument.ScaleDivisions >= 4 Then
                    instruFun.ScaleInstrument.ScaleDivision4Range0 = _
                      ReadDb.GetDouble(dbReader, "SCALEDIVISION4RANGE0")
                Else
                    instruFun.ScaleInstrument.ScaleDivision4Range0 = Double.NaN
                End If
            End If
        Finally
            dbReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Delegates with no preloaded unit DataSet, which is then passed on as Nothing to
    ''' GetOtherDataForEntity.
    ''' </summary>
    Overloads Sub GetEntities(ByVal dbReader As System.Data.IDataReader, ByVal instruFun As InstrumentFunction, ByVal connection As System.Data.IDbConnection, _
     ByVal bRoundAwayFromZero As Boolean)

        GetEntities(dbReader, instruFun, Nothing, connection, bRoundAwayFromZero)

    End Sub

    ''' <summary>
    ''' Each row describes one entity of the function. Its role code decides whether the resulting
    ''' block becomes Input, Output or Supply. If two rows share a role, the later row's block
    ''' overwrites the earlier one. A role outside these three builds a block that is then
    ''' discarded.
    ''' </summary>
    Overloads Sub GetEntities(ByVal dbReader As System.Data.IDataReader, ByVal instruFun As InstrumentFunction, ByVal dsQueryAllMeasUnitByDbCode As DataSet, _
      ByVal connection As System.Data.IDbConnection, ByVal bRoundAwayFromZero As Boolean)

        Dim curBlock As IOBlock

        Try
            While dbReader.Read()

                Dim entyRole As EntityRoles = ReadDb.GetInt32(dbReader, "ENTITYROLECODE")

                ' A reference function has only the Output entity in the db
                ' This is not valid for the app.
                ' The Reference function Input and Output use the same data.
                If entyRole = EntityRoles.Output AndAlso instruFun IsNot Nothing AndAlso instruFun.EventClass = EventClasses.Reference Then
                    ' Skipping the Output row leaves only the Input row, whose block stands for
                    ' both sides of a reference function.
                    Continue While
                End If

                Dim bValidEnty As Boolean = True

                ' Dont confuse the supply entity with a range supply.
                ' For example, Soll: in flows are also from this type.
                ' To solve the problem, we assume that such entities are always without quantitycode, i.e. NULL.
                If entyRole = EntityRoles.Supply AndAlso ReadDb.IsNull(dbReader, "QUANTITYCODE") Then
                    ' This is apparently no a real Supply entitiy
                    bValidEnty = False
                End If

                ' Rows rejected above are read no further and produce no block.
                If bValidEnty Then

                    Dim entityCode As Int32 = ReadDb.GetInt32(dbReader, "CODE")

                    ' quantity code may be null (IOBlockState)
                    Dim quantityCode As Int32 = ReadDb.GetInt32(dbReader, "QUANTITYCODE")
                    ' Quantity code -16 skips the unit check. Every other code must pair with the
                    ' row's SI unit.
                    If quantityCode <> -16 Then

                        Dim bOk As Boolean = True
                        ' A result of 0 means the pair of quantity code and SI unit is not found.
                        Dim dbQCode As Int32 = _dbIOQuantity.GetCodeForQuantityUnit(quantityCode, _
                           ReadDb.GetString(dbReader, "SIUNIT"), _
                           connection, _ftTransaction)

                        ' Supply data is written as a whole group. The data thus does not contain Range and Unit information
                        ' and here no value of the quantitycode will be found.
                        If dbQCode = 0 Then
                            ' If no quantity code was found for the combination SI unit - quantity code.
                            bOk = False
                        End If

                        ' check only for supply
                        If Not bOk AndAlso entyRole <> EntityRoles.Supply Then
                            ' The unit code does not belong to selected quantitycode
                            Throw New InvalidInstrumentDataException(LangMan.GetDialogText("InvalidUnitQuantity", _
                              "Unit does not correspond to Quantity definition."))
                        End If
                    End If

                    Dim enCat As Int32 = ReadDb.GetInt32(dbReader, "CATEGORYCODE")

                    ' not all entities need a Unit and Range so this may not be valid
                    Dim enRange As New Range(New MeasUnit(0, ReadDb.GetInt32(dbReader, "RANGEUNITCODE")), _
                      New Value(ReadDb.GetDouble(dbReader, "RANGE0"), bRoundAwayFromZero), _
                      New Value(ReadDb.GetDouble(dbReader, "RANGE100"), bRoundAwayFromZero))

                    ' Category -2 is handled first and becomes a digital block whatever the
                    ' quantity code is. Every other category is split by quantity code.
                    Select Case enCat
                        Case -2
                            curBlock = New IOBlockDigital(entityCode, enRange)
                            ' The Catch is empty, so a failure reading either digital column
                            ' leaves the block without that value and does not stop the load.
                            Try
                                If dbReader("DIGITALINSTRUMENTDATA") IsNot DBNull.Value Then
                                    CType(curBlock, IOBlockDigital).DigitalInstrumentData = _
                                      CLng(dbReader("DIGITALINSTRUMENTDATA"))
                                End If

                                If dbReader("DIGITALVARIABLEINDEX") IsNot DBNull.Value Then
                                    CType(curBlock, IOBlockDigital).DigitalVariableIndex = _
                                      CInt(dbReader("DIGITALVARIABLEINDEX"))
                                End If
                            Catch ex As Exception
                            End Try

                        Case Else
                            ' An unlisted quantity code throws NotImplementedException, which
                            ' aborts the load after the reader is closed.
                            Select Case quantityCode
                                Case -2
                                    curBlock = New IOBlockPressure(entityCode, enRange) With _
                                      {.PressureType = ReadDb.GetInt32(dbReader, "PTYPECODE")}

                                Case -3
                                    Dim ioBT As New IOBlockTemperature(entityCode, enRange)
                                    ioBT.TempSensor = GetMeasSensor(dbReader)
                                    ' Any error reading the channel is ignored and Port keeps its
                                    ' previous value.
                                    Try
                                        ioBT.Port = ReadDb.GetInt32(dbReader, "MEASUREMENTCHANNEL")
                                    Catch ex As Exception
                                    End Try
                                    curBlock = ioBT

                                Case -1
                                    Dim ioB As New IOBlockElectrical(entityCode, enRange)

                                    ' uC is the unit shared by the trigger level and the
                                    ' amplitude. A value of 0 makes both Nothing in the branches
                                    ' below.
                                    Dim uC As Int32 = ReadDb.GetInt32(dbReader, "TRIGAMPLUNITCODE")
                                    ' Frequency-specific data is read only when the block's unit
                                    ' is one of the frequency units. For any other unit,
                                    ' amplitude, trigger, waveform and duty cycle are cleared
                                    ' below.
                                    If IsFrequencyUnit(DirectCast(ioB, IOBlock).Unit.UnitCode) Then
                                        ioB.WaveForm = CType(ReadDb.GetInt32(dbReader, "WAVEFORMCODE"), WaveFormTypes)

                                        ' The data read depends on the IO method. Digital
                                        ' frequency reads contact type, trigger level, amplitude
                                        ' and duty cycle. Contact detection reads contact type and
                                        ' a trigger level. Any other method reads amplitude and
                                        ' duty cycle but does not touch the trigger level.
                                        If ReadDb.GetInt32(dbReader, "DIOMCODE") = IOMethods.DigitalFrequency Then
                                            ' A NULL value or a failed read both fall back to
                                            ' contact type 0, so a bad column never stops the
                                            ' load.
                                            Try
                                                If Not ReadDb.IsNull(dbReader, "CONTACTTYPECODE") Then
                                                    ioB.ContactType = CType(ReadDb.GetInt32(dbReader, "CONTACTTYPECODE"), _
                                                      ContactTypes)
                                                Else
                                                    ioB.ContactType = 0
                                                End If
                                            Catch ex As Exception
                                                'OK
                                                ioB.ContactType = CType(0, ContactTypes)
                                            End Try

                                            ' Values are built only when the column holds a value
                                            ' and uC is nonzero. With FREQTRIG = 2.5 and uC = 0,
                                            ' TriggerLevel becomes Nothing.
                                            If Not ReadDb.IsNull(dbReader, "FREQTRIG") AndAlso uC <> 0 Then
                                                ioB.TriggerLevel = New QuantityValue(New MeasUnit(0, uC), _
                                                  ReadDb.GetDouble(dbReader, "FREQTRIG"), Int32.MaxValue)
                                            Else
                                                ioB.TriggerLevel = Nothing
                                            End If
                                            If Not ReadDb.IsNull(dbReader, "FREQAMPLITUDE") AndAlso uC <> 0 Then
                                                ioB.Amplitude = New QuantityValue(New MeasUnit(0, uC), _
                                                  ReadDb.GetDouble(dbReader, "FREQAMPLITUDE"), Int32.MaxValue)
                                            Else
                                                ioB.Amplitude = Nothing
                                            End If

                                            ' A NULL value or a failed read leaves the duty cycle
                                            ' at 0.
                                            Try
                                                If Not ReadDb.IsNull(dbReader, "FREQUENCYDUTYCYCLE") Then
                                                    ioB.FrequencyDutyCycle = ReadDb.GetInt32(dbReader, "FREQUENCYDUTYCYCLE")
                                                Else
                                                    ioB.FrequencyDutyCycle = 0
                                                End If
                                            Catch ex As Exception
                                                'OK
                                                ioB.FrequencyDutyCycle = 0
                                            End Try

                                        ElseIf ReadDb.GetInt32(dbReader, "DIOMCODE") = IOMethods.ContactDetection Then
                                            Try
                                                If Not ReadDb.IsNull(dbReader, "CONTACTTYPECODE") Then
                                                    ioB.ContactType = CType(ReadDb.GetInt32(dbReader, "CONTACTTYPECODE"), _
                                                      ContactTypes)
                                                Else
                                                    ioB.ContactType = 0
                                                End If
                                            Catch ex As Exception
                                                'OK
                                                ioB.ContactType = CType(0, ContactTypes)
                                            End Try

                                            ' Only necessary for Contact Detection when the displayed average is set for contact closed,
                                            ' otherwise the trigger level is not needed
                                            If Not ReadDb.IsNull(dbReader, "FREQTRIG") AndAlso ioB.ContactType = 1 AndAlso uC <> 0 Then
                                                ioB.TriggerLevel = New QuantityValue(New MeasUnit(0, uC), ReadDb.GetDouble(dbReader, "FREQTRIG"), _
                                                  Int32.MaxValue)
                                            Else
                                                ioB.TriggerLevel = Nothing
                                            End If
                                        Else

                                            If Not ReadDb.IsNull(dbReader, "FREQAMPLITUDE") AndAlso uC <> 0 Then
                                                ioB.Amplitude = New QuantityValue(New MeasUnit(0, uC), ReadDb.GetDouble(dbReader, "FREQAMPLITUDE"), _
                                                  Int32.MaxValue)
                                            Else
                                                ioB.Amplitude = Nothing
                                            End If

                                            Try
                                                If Not ReadDb.IsNull(dbReader, "FREQUENCYDUTYCYCLE") Then
                                                    ioB.FrequencyDutyCycle = ReadDb.GetInt32(dbReader, "FREQUENCYDUTYCYCLE")
                                                Else
                                                    ioB.FrequencyDutyCycle = 0
                                                End If
                                            Catch ex As Exception
                                                'OK
                                                ioB.FrequencyDutyCycle = 0
                                            End Try
                                        End If
                                    Else
                                        ' Non-frequency units reset every frequency field, so no
                                        ' value is left from an earlier use of the block.
                                        ioB.Amplitude = Nothing
                                        ioB.TriggerLevel = Nothing
                                        ioB.WaveForm = 0
                                        ioB.FrequencyDutyCycle = 0
                                    End If

                                    ' Wire count and channel apply to every electrical block,
                                    ' frequency or not. Only the channel read is guarded against
                                    ' errors.
                                    ioB.WiresNbr = ReadDb.GetInt32(dbReader, "WIRECOUNTCODE")
                                    Try
                                        ioB.Port = ReadDb.GetInt32(dbReader, "MEASUREMENTCHANNEL")
                                    Catch ex As Exception
                                    End Try

                                    curBlock = ioB

                                Case -13
                                    ' The sensor read from the row is cast to SensorPH, so a
                                    ' sensor of another type makes this cast throw.
                                    curBlock = New IOBlockPH(entityCode) With _
                                      {.ElectrodePH = CType(GetMeasSensor(dbReader), SensorPH)}

                                Case -12
                                    Dim ioB As New IOBlockState(entityCode)
                                    ' A NULL set action is stored as state -1.
                                    If Not ReadDb.IsNull(dbReader, "SWSETACTION") Then
                                        ioB.SetState = CType(ReadDb.GetInt32(dbReader, _
                                          "SWSETACTION"), States)
                                    Else
                                        ioB.SetState = CType(-1, States)
                                    End If

                                    ' The double is turned into a string first, so these Values
                                    ' are built from text rather than from a Double.
                                    ioB.SetPoint = New Value(CStr(ReadDb.GetDouble(dbReader, _
                                      "SWSETPOINT")), bRoundAwayFromZero)

                                    ioB.ReSetPoint = New Value(CStr(ReadDb.GetDouble(dbReader, _
                                      "SWRESETPOINT")), bRoundAwayFromZero)

                                    ' An error reading the invert flag is ignored and the flag
                                    ' keeps its previous value.
                                    Try
                                        ioB.InvertOpenClose = ReadDb.GetBool(dbReader, "SWITCHINVERTOPENCLOSE")
                                    Catch ex As Exception
                                    End Try

                                    Try
                                        If Not ReadDb.IsNull(dbReader, "CONTACTTYPECODE") Then
                                            ioB.ContactType = CType(ReadDb.GetInt32(dbReader, "CONTACTTYPECODE"), ContactTypes)
                                        Else
                                            ioB.ContactType = 0
                                        End If
                                    Catch ex As Exception
                                        'OK
                                        ioB.ContactType = CType(0, ContactTypes)
                                    End Try

                                    ' The trigger level is kept only when both the trigger and its
                                    ' unit column hold values and the contact type is 1. In every
                                    ' other case, including a read error, it is Nothing.
                                    Try
                                        If Not ReadDb.IsNull(dbReader, "FREQTRIG") AndAlso Not ReadDb.IsNull(dbReader, "TRIGAMPLUNITCODE") _
                                           AndAlso ioB.ContactType = 1 Then
                                            Dim uv As Int32 = ReadDb.GetInt32(dbReader, "TRIGAMPLUNITCODE")
                                            ioB.TriggerLevel = New QuantityValue(New MeasUnit(0, uv), _
                                              ReadDb.GetDouble(dbReader, "FREQTRIG"), Int32.MaxValue)
                                        Else
                                            ioB.TriggerLevel = Nothing
                                        End If
                                    Catch ex As Exception
                                        ioB.TriggerLevel = Nothing
                                    End Try
                                    curBlock = ioB

                                ' These three quantity codes share the plain value block with no
                                ' extra columns.
                                Case -8, -5, -4
                                    curBlock = New IOBlockValue(entityCode, enRange)
                                Case -14
                                    ' This code is not used.
                                    'Read info of the quantity code -14: "ScaleDivisioN". For all other 
                                    ' ScaleDivision1-4 there is an own code and it is not using quantity "ScaleDivisionN". Only
                                    ' defined as placeholder in the database. In the binary code the quantity ScaleDivisionN is not used.
                                    ' No instance of this class is expected.
                                    curBlock = New IOBlockValue(entityCode, enRange)

                                    ' FSCAL will use code -14 quantitycode for Mass Flow Calibration Point scale block linearity algorithm unit

                                Case -15
                                    curBlock = New IOBlockMass(entityCode, enRange)

                                Case -16
                                    curBlock = New IOBlockCheckList(entityCode, enRange)

                                Case Else
                                    Throw New NotImplementedException()
                            End Select
                    End Select

                    ' The fields set from here on apply to every block type built above.
                    curBlock.DataIOMethod = ReadDb.GetInt32(dbReader, "DIOMCODE")
                    curBlock.Category = CType(enCat, Categories)
                    ' Signal is always reset to 0 here and not read from the row.
                    curBlock.Signal = 0
                    Try
                        ' Required resolution is taken only for Electrical and Pressure
                        ' categories. Any read error is ignored.
                        If Not ReadDb.IsNull(dbReader, "REQUIREDRESOLUTION") AndAlso _
                         (CType(curBlock.Category, Integer) = Categories.Electrical Or CType(curBlock.Category, Integer) = Categories.Pressure) Then
                            curBlock.RequiredResolution = ReadDb.GetDouble(dbReader, "REQUIREDRESOLUTION")
                        End If
                    Catch ex As Exception
                    End Try

                    Select Case entyRole
                        Case EntityRoles.Input
                            instruFun.Input = curBlock

                        Case EntityRoles.Output
                            instruFun.Output = curBlock

                        Case EntityRoles.Supply
                            instruFun.Supply = curBlock
                    End Select
                End If
            End While
        Finally
            dbReader.Close()
        End Try

        ' Runs after the reader is closed, once per role. GetOtherDataForEntity receives whatever
        ' block each role holds, which may be Nothing when no row supplied it.
        GetOtherDataForEntity(instruFun.Input, dsQueryAllMeasUnitByDbCode, connection)
        GetOtherDataForEntity(instruFun.Output, dsQueryAllMeasUnitByDbCode, connection)
        GetOtherDataForEntity(instruFun.Supply, dsQueryAllMeasUnitByDbCode, connection)

    End Sub

    ''' <summary>
    ''' Returns True only for the eight frequency and per-frequency units listed. Every other unit
    ''' code returns False.
    ''' </summary>
    Private Function IsFrequencyUnit(ByVal UnitCode As Int32) As Boolean
        ' TFSup 644620
        ' UCPrec comparison was wrong
        If UnitCode = Units.HZ Or UnitCode = Units.KHZ Or UnitCode = Units.MHZ Or UnitCode = Units.ONE_PER_HZ Or UnitCode = Units.ONE_PER_KHZ Or _
        UnitCode = Units.ONE_PER_MHZ Or UnitCode = Units.CPM Or UnitCode = Units.CPH Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Delegates with no preloaded unit DataSet.
    ''' </summary>
    Private Overloads Sub GetOtherDataForEntity(ByRef enty As IOBlock, _
      ByVal connection As System.Data.IDbConnection)

        ' Passing Nothing for the DataSet selects the three-argument overload with no preloaded
        ' unit data.
        GetOtherDataForEntity(enty, Nothing, connection)

    End Sub

#End Region

#End Region

End Class
