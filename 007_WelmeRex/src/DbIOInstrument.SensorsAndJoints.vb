' Loads sensor and joint data from the database and attaches measurement units to IO blocks after
' they are read. GetMeasSensor turns the current reader row into a sensor object, choosing the
' sensor class from its family code. GetOtherDataForEntity resolves unit codes into full unit data
' through _dbIOQuantity. When _ftTransaction is set, every lookup goes through that transaction.
' The public methods reuse command fields shared by the class: each call sets the connection, the
' transaction and named parameter values before executing. The joint lookups return a filled
' JointInfo, or Nothing when a required row is missing.
Imports System.Data.OleDb
Imports ValtaRa
Imports AldeNex

Partial Public Class DbIOInstrument
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    'Required by the Component Designer


#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Replaces unit codes on an already-loaded block with full unit data. The Range unit is
    ''' handled first for any block type. After that, the runtime type of enty picks exactly one
    ''' branch, and each branch ends in Exit Sub. The Range unit is looked up from
    ''' enty.Unit.UnitCode, not from a code stored on Range itself. A Nothing block returns at once,
    ''' leaving everything unchanged.
    ''' </summary>
    Private Overloads Sub GetOtherDataForEntity(ByRef enty As IOBlock, ByVal dsQueryAllMeasUnitByDbCode As System.Data.DataSet, ByVal connection As IDbConnection)
        If enty Is Nothing Then Exit Sub
        If enty.Range Is Nothing = False Then
            ' Every lookup in this method follows the same pattern: with no active transaction it
            ' uses the overload without one, so reads are not tied to _ftTransaction unless a
            ' transaction is open.
            If _ftTransaction Is Nothing Then
                enty.Range.Unit = _dbIOQuantity.GetMeasUnitDatabyDBCode(enty.Unit.UnitCode, dsQueryAllMeasUnitByDbCode, connection)
            Else
                enty.Range.Unit = _dbIOQuantity.GetMeasUnitDatabyDBCode(enty.Unit.UnitCode, dsQueryAllMeasUnitByDbCode, connection, _ftTransaction)
            End If
        End If
        ' Types are tested in this order, so a block matching an earlier TypeOf test never reaches
        ' the later branches.
        If TypeOf enty Is IOBlockTemperature Then
            Dim ioBlockT As IOBlockTemperature = CType(enty, IOBlockTemperature)
            If ioBlockT.TempSensor Is Nothing = False Then
                If _ftTransaction Is Nothing Then
                    ' The sensor's unit comes from its electrical output unit code, ElOutUnit,
                    ' rather than from a temperature unit.
                    ioBlockT.TempSensor.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBlockT.TempSensor.ElOutUnit.UnitCode, connection))
                Else
                    ioBlockT.TempSensor.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBlockT.TempSensor.ElOutUnit.UnitCode, connection, _ftTransaction))
                End If
                ' Only thermocouples carry a reference junction, and only a ManualRJ holds its own
                ' temperature value whose unit must be resolved. Other RJ kinds are left as read.
                If TypeOf ioBlockT.TempSensor Is SensorTC Then
                    Dim tc As SensorTC = CType(ioBlockT.TempSensor, SensorTC)
                    If TypeOf tc.RJ Is ManualRJ Then
                        Dim mRJ As ManualRJ = CType(tc.RJ, ManualRJ)
                        ' A MissingFieldException during the lookup does not abort loading the
                        ' block. It is handled below by resetting the manual reference
                        ' temperature.
                        Try
                            If _ftTransaction Is Nothing Then
                                mRJ.Temperature.SetUnit(_dbIOQuantity.GetMeasUnitData(mRJ.Temperature.UnitCode, connection))
                            Else
                                mRJ.Temperature.SetUnit(_dbIOQuantity.GetMeasUnitData(mRJ.Temperature.UnitCode, connection, _ftTransaction))
                            End If
                        Catch ex As MissingFieldException
                            ' The stored temperature is discarded and replaced with 0.0 in Unit.C,
                            ' with away-from-zero rounding.
                            mRJ.Temperature = New QuantityValue(Unit.C, New Value(0.0, Value.UseAwayFromZeroRounding))
                        End Try
                    End If

                End If
            End If
            Exit Sub
        End If

        ' Amplitude is optional and skipped when absent. A missing TriggerLevel ends the method
        ' with only the amplitude and Range units resolved.
        If TypeOf enty Is IOBlockElectrical Then
            Dim ioBe As IOBlockElectrical = CType(enty, IOBlockElectrical)
            If ioBe.Amplitude Is Nothing = False Then
                If _ftTransaction Is Nothing Then
                    ioBe.Amplitude.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBe.Amplitude.Unit.UnitCode, connection))
                Else
                    ioBe.Amplitude.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBe.Amplitude.Unit.UnitCode, connection, _ftTransaction))
                End If
            End If
            If ioBe.TriggerLevel Is Nothing Then Exit Sub
            If _ftTransaction Is Nothing Then
                ioBe.TriggerLevel.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBe.TriggerLevel.Unit.UnitCode, connection))
            Else
                ioBe.TriggerLevel.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBe.TriggerLevel.Unit.UnitCode, connection, _ftTransaction))
            End If
            Exit Sub
        End If

        ' ElectrodePH is cast to MeasSensor to reach SetUnit and ElOutUnit. If the electrode
        ' object is not a MeasSensor, CType throws InvalidCastException.
        If TypeOf enty Is IOBlockPH Then
            Dim ioBp As IOBlockPH = CType(enty, IOBlockPH)
            If ioBp.ElectrodePH Is Nothing Then Exit Sub
            If _ftTransaction Is Nothing Then
                CType(ioBp.ElectrodePH, MeasSensor).SetUnit(_dbIOQuantity.GetMeasUnitData(CType(ioBp.ElectrodePH, MeasSensor).ElOutUnit.UnitCode, connection))
            Else
                CType(ioBp.ElectrodePH, MeasSensor).SetUnit(_dbIOQuantity.GetMeasUnitData(CType(ioBp.ElectrodePH, MeasSensor).ElOutUnit.UnitCode, connection, _ftTransaction))
            End If
            Exit Sub
        End If

        ' State blocks only need their trigger level unit. A block of any type not tested above
        ' leaves the method with only its Range unit resolved.
        If TypeOf enty Is IOBlockState Then
            Dim ioBs As IOBlockState = CType(enty, IOBlockState)
            If ioBs.TriggerLevel Is Nothing Then Exit Sub
            If _ftTransaction Is Nothing Then
                ioBs.TriggerLevel.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBs.TriggerLevel.Unit.UnitCode, connection))
            Else
                ioBs.TriggerLevel.SetUnit(_dbIOQuantity.GetMeasUnitData(ioBs.TriggerLevel.Unit.UnitCode, connection, _ftTransaction))
            End If
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Builds a sensor from the row the reader is currently positioned on, so the caller must
    ''' already have called Read and got True. Family-specific columns are read only for their
    ''' family. An unknown SNSRFAMILY value returns Nothing, and callers must handle that.
    ''' </summary>
    Private Function GetMeasSensor(ByVal dbReader As IDataReader) As MeasSensor
        Dim famCode, sType As Integer
        Dim scale As Constants.TempScales

        Dim ms As MeasSensor

        famCode = ReadDb.GetInt32(dbReader, "SNSRFAMILY")
        sType = ReadDb.GetInt32(dbReader, "SNSRTYPE")
        ' TEMPSCALECODE is read for every row, even for pH sensors, which ignore it.
        scale = CType(ReadDb.GetInt32(dbReader, "TEMPSCALECODE"), Constants.TempScales)


        Select Case famCode
            Case Constants.SensorFamilies.TC
                ms = New SensorTC(sType)
                ' The reference junction data is read from the same reader row, so the row must
                ' also contain the columns GetRefJunctionDta expects.
                CType(ms, SensorTC).RJ = GetRefJunctionDta(dbReader)
                ms.TempScale = scale
            Case Constants.SensorFamilies.RTD
                ms = New SensorRTD(sType)
                Dim rtd As SensorRTD = CType(ms, SensorRTD)
                rtd.WiresNbr = ReadDb.GetInt32(dbReader, "WIRECOUNTCODE")
                rtd.TempScale = scale
            Case Constants.SensorFamilies.PH
                ms = New SensorPH(sType)
                ' pH sensors always get TempScales.None, whatever TEMPSCALECODE holds.
                ms.TempScale = Constants.TempScales.None
            Case Constants.SensorFamilies.CALLENDAR_VAN_DUSEN
                ms = New SensorCallendarVanDusen(sType)
                Dim rtd As SensorCallendarVanDusen = CType(ms, SensorCallendarVanDusen)
                rtd.WiresNbr = ReadDb.GetInt32(dbReader, "WIRECOUNTCODE")
                rtd.Name = ReadDb.GetString(dbReader, "VALUE")
                ' The coefficients are read as Double and stored as strings through
                ' Double.ToString(), which formats with the current culture. For example, 0.5
                ' becomes "0,5" where the decimal separator is a comma. Anything that parses these
                ' strings back must use the same culture.
                rtd.R0 = ReadDb.GetDouble(dbReader, "R0").ToString()
                rtd.A = ReadDb.GetDouble(dbReader, "A").ToString()
                rtd.B = ReadDb.GetDouble(dbReader, "B").ToString()
                rtd.C = ReadDb.GetDouble(dbReader, "C").ToString()
                rtd.LowLimit = ReadDb.GetDouble(dbReader, "LOWLIMIT").ToString()
                rtd.HighLimit = ReadDb.GetDouble(dbReader, "HIGHLIMIT").ToString()
                ' Unlike the coefficients above, the display resolution is stored as an Integer.
                rtd.resolution = ReadDb.GetInt32(dbReader, "DISPLAYRESOLUTION")
                rtd.TempScale = scale
            Case Else
                ms = Nothing
        End Select
        Return ms
    End Function

#End Region


#Region " Public Methods "

    ''' <summary>
    ''' Returns the family code for a sensor type code through a scalar query. A Nothing scalar
    ''' converts to 0, and a DBNull value or any other failure is caught and also yields 0. Callers
    ''' cannot tell "no such type" apart from a database error.
    ''' </summary>
    Public Function GetSensorFamily(ByVal sensorType As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Dim retCode As Integer
        ' The command object is shared by the class, so connection, transaction and parameter
        ' values are reassigned on every call instead of being kept between calls.
        Helpers.ClearParameters(cmdGetSFamilybySType.Parameters)
        cmdGetSFamilybySType.Connection = connection
        cmdGetSFamilybySType.Transaction = transaction
        cmdGetSFamilybySType.Parameters("CODE").Value = sensorType

        Try
            retCode = CType(cmdGetSFamilybySType.ExecuteScalar(), Integer)
        Catch
            retCode = 0
        End Try
        Return retCode
    End Function

    ''' <summary>
    ''' Ensures a sensor type name exists. It returns True both when a row is inserted and when the
    ''' name is already present, and False only when an exception is swallowed.
    ''' </summary>
    Public Function InsertSensorType(ByVal sType As String, ByVal SensorFamilyCode As Integer, ByVal connection As IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Boolean
        Dim retVal As Boolean = False

        Try
            ' GetSensorTypeCode returns 0 both for "not found" and for a failed lookup, so a
            ' lookup error also leads to an insert attempt. An existing type is accepted as it is;
            ' its family code is not compared or updated.
            If GetSensorTypeCode(sType, connection, transaction) = 0 Then
                Helpers.ClearParameters(cmdInsertSensorType.Parameters)
                With cmdInsertSensorType
                    .Connection = connection
                    .Transaction = transaction
                    .Parameters("VALUE").Value = sType
                    .Parameters("SENSORFAMILYCODE").Value = SensorFamilyCode
                    .ExecuteNonQuery()
                End With
                retVal = True
            Else
                retVal = True
            End If
        Catch ex As Exception

        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Looks up the numeric code for a sensor type name. Any exception, including a DBNull result
    ''' that cannot convert, gives 0. A missing row gives Nothing, which CType also turns into 0. As
    ''' a result, 0 works as the "unknown" value throughout this class.
    ''' </summary>
    Public Function GetSensorTypeCode(ByVal sType As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Dim retVal As Integer

        Try
            Helpers.ClearParameters(cmdGetSensorTypeCode.Parameters)
            With cmdGetSensorTypeCode
                .Connection = connection
                .Transaction = transaction
                .Parameters("VALUE").Value = sType
                retVal = CType(.ExecuteScalar, Integer)
            End With
        Catch ex As Exception
            retVal = 0
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Resolves a device/position/channel combination into a JointInfo. When posId is Nothing or
    ''' empty, the position is first looked up from devId and channelNumber. Otherwise one query is
    ''' made with all three values. Any path that finds no row returns Nothing instead of a partly
    ''' filled object.
    ''' </summary>
    Public Function GetJointInfo(ByVal devId As String, ByVal posId As String, ByVal channelNumber As Integer, ByVal connection As IDbConnection, Optional ByVal transaction As IDbTransaction = Nothing) As JointInfo
        Dim retVal As New JointInfo

        ' Only this command's parameters are cleared here. The other commands used below get their
        ' parameter values overwritten by name.
        Helpers.ClearParameters(cmdGetPosDevCodeByDevice.Parameters)

        ' Or evaluates both operands, but the right side guards itself with AndAlso. The test
        ' therefore amounts to "posId is Nothing or empty".
        If posId Is Nothing = True Or (posId Is Nothing = False AndAlso posId.Length < 1) Then
            'ok just devId and channelNumber are given:

            'get posId
            With cmdGetPosIdbyDevIDAndChannelNumber
                .Connection = connection
                .Transaction = transaction
                .Parameters("DEVID").Value = devId
                .Parameters("CHANNELNUMBER").Value = channelNumber
                Dim disReader As IDataReader
                Dim ans As Object
                Dim sPosId As String

                ' ExecuteScalar gives Nothing when there is no row and DBNull.Value when the
                ' column is null. Both become an empty sPosId, which sends control to the
                ' unplaced-device branch.
                ans = .ExecuteScalar

                If Not ans Is Nothing AndAlso Not ans Is DBNull.Value Then
                    sPosId = CType(ans, String)
                Else
                    sPosId = ""
                End If

                ' A position was found, so the full joint row (device and position codes, status,
                ' time and both function codes) can be read with one query.
                If sPosId.Length > 0 Then
                    'devId, channelNumber, and posId have been found
                    'query these values
                    With cmdGetPosDevCodeByDevice
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters("DEVID").Value = devId
                        .Parameters("POSID").Value = sPosId
                        .Parameters("CHANNELNUMBER").Value = channelNumber

                        disReader = cmdGetPosDevCodeByDevice.ExecuteReader

                        If disReader.Read = True Then
                            retVal.DevCode = ReadDb.GetInt32(disReader, "DEVCODE")
                            retVal.PosCode = ReadDb.GetInt32(disReader, "POSCODE")
                            retVal.JointStatus = ReadDb.GetInt32(disReader, "JOINTSTATUS")
                            retVal.JointTime = ReadDb.GetDateTime(disReader, "JOINTTIME")
                            retVal.DevFuncCode = ReadDb.GetInt32(disReader, "DEVFUNCCODE")
                            retVal.PosFuncCode = ReadDb.GetInt32(disReader, "POSFUNCCODE")
                        Else
                            retVal = Nothing
                        End If
                        disReader.Close()
                    End With

                Else          'ok it's a device that was not installed in a position

                    ' The device exists but is not installed anywhere. Position fields are zeroed,
                    ' and JointTime gets the fixed Date value assigned below.
                    With cmdGetDevCodeByDevIDandChannel
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters("DEVID").Value = devId
                        .Parameters("CHANNELNUMBER").Value = channelNumber

                        disReader = cmdGetDevCodeByDevIDandChannel.ExecuteReader

                        If disReader.Read() = True Then
                            retVal.DevCode = ReadDb.GetInt32(disReader, "DEVCODE")
                            retVal.PosCode = 0
                            retVal.JointStatus = 0
                            retVal.JointTime = New Date(1900, 1, 1)
                            ' This query returns the device function code in a column named
                            ' FUNCCODE, not DEVFUNCCODE.
                            retVal.DevFuncCode = ReadDb.GetInt32(disReader, "FUNCCODE")
                            retVal.PosFuncCode = 0
                        Else
                            retVal = Nothing
                        End If
                        disReader.Close()
                    End With
                End If

            End With
        Else               'ok all three device Id, position Id, and channel number are known

            With cmdGetPosDevCodeByPosition
                .Connection = connection
                .Transaction = transaction
                ' When devId is empty, posId is passed as the value for both DEVID and POSID.
                If devId IsNot Nothing AndAlso devId.Length > 0 Then
                    .Parameters("DEVID").Value = devId
                    .Parameters("POSID").Value = posId
                Else
                    .Parameters("DEVID").Value = posId
                    .Parameters("POSID").Value = posId
                End If
                .Parameters("CHANNELNUMBER").Value = channelNumber

                Dim disReader As IDataReader
                disReader = cmdGetPosDevCodeByPosition.ExecuteReader

                If disReader.Read = True Then
                    retVal.DevCode = ReadDb.GetInt32(disReader, "DEVCODE")
                    retVal.PosCode = ReadDb.GetInt32(disReader, "POSCODE")
                    retVal.JointStatus = ReadDb.GetInt32(disReader, "JOINTSTATUS")
                    retVal.JointTime = ReadDb.GetDateTime(disReader, "JOINTTIME")
                    retVal.DevFuncCode = ReadDb.GetInt32(disReader, "DEVFUNCCODE")
                    retVal.PosFuncCode = ReadDb.GetInt32(disReader, "POSFUNCCODE")
                Else
                    retVal = Nothing
                End If
                disReader.Close()

            End With
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Variant of GetJointInfo for imports. When no existing joint matches, it still builds a
    ''' JointInfo from the position and device looked up separately, so a result can be returned for
    ''' a pair that is not yet joined. Like GetJointInfo, it returns Nothing when the needed row is
    ''' missing.
    ''' </summary>
    Public Function GetImportJointInfo(ByVal devId As String, ByVal posId As String, ByVal channelNumber As Integer, ByVal connection As IDbConnection, Optional ByVal transaction As IDbTransaction = Nothing) As JointInfo
        Dim retVal As New JointInfo

        Helpers.ClearParameters(cmdGetFuncCodesByPosCode.Parameters)

        ' Without a position, only the device is looked up by ID and channel, with the same zero
        ' position values and fixed JointTime as the unplaced-device path of GetJointInfo.
        If posId Is Nothing Or (posId Is Nothing = False AndAlso posId.Length < 1) Then

            With cmdGetDevCodeByDevIDandChannel
                .Connection = connection
                .Transaction = transaction
                .Parameters("DEVID").Value = devId
                .Parameters("CHANNELNUMBER").Value = channelNumber

                Dim rdr As IDataReader = cmdGetDevCodeByDevIDandChannel.ExecuteReader

                If rdr.Read() = True Then
                    retVal.DevCode = ReadDb.GetInt32(rdr, "DEVCODE")
                    retVal.PosCode = 0
                    retVal.JointStatus = 0
                    retVal.JointTime = New Date(1900, 1, 1)
                    retVal.DevFuncCode = ReadDb.GetInt32(rdr, "FUNCCODE")
                    retVal.PosFuncCode = 0
                Else
                    retVal = Nothing
                End If
                rdr.Close()
            End With
        Else
            'ok 2 scenarios 
            'posId and devId are both known and channel number exists
            'posId is known and we don't care about devID (i.e. we are only using channelnumber and posId to find stuff)

            With cmdGetPosDevCodeByPosDevID
                .Connection = connection
                .Transaction = transaction
                .Parameters("DEVID").Value = devId
                .Parameters("POSID").Value = posId
                .Parameters("CHANNELNUMBER").Value = channelNumber

                Dim rdr As IDataReader = cmdGetPosDevCodeByPosDevID.ExecuteReader

                ' An existing joint row supplies every field at once, and no further lookup is
                ' done.
                If rdr.Read = True Then
                    retVal.DevCode = ReadDb.GetInt32(rdr, "DEVCODE")
                    retVal.PosCode = ReadDb.GetInt32(rdr, "POSCODE")
                    retVal.JointStatus = ReadDb.GetInt32(rdr, "JOINTSTATUS")
                    retVal.JointTime = ReadDb.GetDateTime(rdr, "JOINTTIME")
                    retVal.DevFuncCode = ReadDb.GetInt32(rdr, "DEVFUNCCODE")
                    retVal.PosFuncCode = ReadDb.GetInt32(rdr, "POSFUNCCODE")
                Else
                    ' The first reader is closed before the next command runs on the same
                    ' connection. The rdr variable is then reused for each following query.
                    rdr.Close()
                    'save the devID for later
                    'we will now find a posId code based on a position
                    'IF the posId code is not found then we will will set the 
                    'position function code to unassigned 

                    With cmdGetPosCodeByPosID
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters("POSID").Value = posId
                        .Parameters("CHANNELNUMBER").Value = channelNumber

                        rdr = cmdGetPosCodeByPosID.ExecuteReader

                        ' The position exists but is not joined to this device, so JointStatus is
                        ' 0 and JointTime takes the fixed Date value.
                        If rdr.Read = True Then
                            retVal.PosCode = ReadDb.GetInt32(rdr, "POSCODE")
                            retVal.JointStatus = 0
                            retVal.JointTime = New Date(1900, 1, 1)
                            retVal.PosFuncCode = ReadDb.GetInt32(rdr, "POSFUNCCODE")
                        Else
                            rdr.Close()
                            ' Without a matching position there is nothing to import into, so the
                            ' method returns Nothing before any device lookup.
                            retVal = Nothing ' since the position does not exist we're done.
                            Return retVal
                        End If
                    End With
                    ' Only the found-position path reaches here; the not-found path has already
                    ' closed its reader and returned.
                    rdr.Close()

                    'At this point all we need to find is the device Code 
                    'We have devId
                    'we do not have device status and jointTime but we have set these variables to 0 and #januar 1, 1900#

                    'we will append those in the import program

                    With cmdGetDevCodeByDevIDandChannel
                        .Connection = connection
                        .Transaction = transaction
                        .Parameters("DEVID").Value = devId
                        .Parameters("CHANNELNUMBER").Value = channelNumber

                        rdr = cmdGetDevCodeByDevIDandChannel.ExecuteReader

                        ' The device is matched by ID and channel first, then by ID alone. If
                        ' neither matches, DevCode and DevFuncCode are 0, while PosCode and
                        ' PosFuncCode keep the values found above.
                        If rdr.Read = True Then
                            retVal.DevCode = ReadDb.GetInt32(rdr, "DEVCODE")
                            retVal.DevFuncCode = ReadDb.GetInt32(rdr, "FUNCCODE")
                        Else            'not all the devices have channel numbers
                            rdr.Close()
                            With cmdGetDevCodeByDevID
                                .Connection = connection
                                .Transaction = transaction
                                .Parameters("DEVID").Value = devId

                                rdr = cmdGetDevCodeByDevID.ExecuteReader

                                If rdr.Read = True Then
                                    retVal.DevCode = ReadDb.GetInt32(rdr, "DEVCODE")
                                    retVal.DevFuncCode = ReadDb.GetInt32(rdr, "FUNCCODE")
                                Else
                                    retVal.DevCode = 0
                                    retVal.DevFuncCode = 0
                                End If
                            End With
                        End If
                    End With

                End If
                ' Closes the reader opened most recently on this branch: the joint reader, the
                ' ID-and-channel reader, or the ID-only fallback reader.
                rdr.Close()
            End With
        End If

        ' On the position branch the result is never Nothing when the position exists, but DevCode
        ' may be 0. The import caller is expected to check for that.
        Return retVal

    End Function

#End Region

End Class
