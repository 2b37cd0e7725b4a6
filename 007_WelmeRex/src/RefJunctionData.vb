Imports AldeNex
Imports ValtaRa
Imports ValtaRa.Constants

''' <summary>
''' Reads the reference junction of a thermocouple from the current reader row: RJMODE, RJVALUE and
''' RJUNITCODE, and for an external junction the sensor in EXTSNSRFAMILY, EXTSNSRTYPE and
''' EXTWIRECOUNTCODE, as the sensor queries of DbIOCalibrator and DbIOInstrument select them.
''' </summary>
Friend Module RefJunctionData

    Friend Function GetRefJunctionDta(ByVal rdr As IDataReader) As RefJunction
        ' A missing RJMODE column or a NULL RJMODE yields Nothing instead of a junction. HasField
        ' is checked first, so a query that does not select the column never has it read.
        If Not HasField(rdr, "RJMODE") OrElse ReadDb.IsNull(rdr, "RJMODE") Then Return Nothing
        Dim mode As RJModes = CType(ReadDb.GetInt32(rdr, "RJMODE"), RJModes)
        Select Case mode
            Case RJModes.MANUAL
                Dim manual As New ManualRJ()
                manual.Temperature = New QuantityValue(New MeasUnit(0, ReadDb.GetInt32(rdr, "RJUNITCODE", 0)),
                                                       ReadDb.GetDouble(rdr, "RJVALUE", 0.0), Int32.MaxValue)
                Return manual
            Case RJModes.MANUAL_0C
                Return New ManualRJ_0C()
            ' Both external modes build the same ExternalRJ, which keeps the mode it was given.
            Case RJModes.EXTERNAL, RJModes.EXTERNAL_R2
                Dim external As New ExternalRJ(mode)
                ' Without a sensor family, the external junction is returned with no sensor. A
                ' family other than the three cases below also leaves Sensor unset.
                If HasField(rdr, "EXTSNSRFAMILY") AndAlso Not ReadDb.IsNull(rdr, "EXTSNSRFAMILY") Then
                    Dim sensorType As Integer = ReadDb.GetInt32(rdr, "EXTSNSRTYPE", 0)
                    Select Case ReadDb.GetInt32(rdr, "EXTSNSRFAMILY")
                        Case SensorFamilies.RTD
                            Dim rtd As New SensorRTD(sensorType)
                            ' The wire count is read only when the query selects EXTWIRECOUNTCODE.
                            If HasField(rdr, "EXTWIRECOUNTCODE") Then rtd.WiresNbr = ReadDb.GetInt32(rdr, "EXTWIRECOUNTCODE", 0)
                            external.Sensor = rtd
                        Case SensorFamilies.CALLENDAR_VAN_DUSEN
                            Dim cvd As New SensorCallendarVanDusen(sensorType)
                            If HasField(rdr, "EXTWIRECOUNTCODE") Then cvd.WiresNbr = ReadDb.GetInt32(rdr, "EXTWIRECOUNTCODE", 0)
                            external.Sensor = cvd
                        ' A thermocouple sensor gets no wire count.
                        Case SensorFamilies.TC
                            external.Sensor = New SensorTC(sensorType)
                    End Select
                End If
                Return external
            Case Else
                ' Any other mode becomes a plain RefJunction that carries only the mode.
                Return New RefJunction(mode)
        End Select
    End Function

    ''' <summary>
    ''' Scans the column names case-insensitively, so a reader with no columns gives False. Each
    ''' call walks all FieldCount names.
    ''' </summary>
    Private Function HasField(ByVal rdr As IDataReader, ByVal name As String) As Boolean
        For i As Integer = 0 To rdr.FieldCount - 1
            If String.Equals(rdr.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

End Module
