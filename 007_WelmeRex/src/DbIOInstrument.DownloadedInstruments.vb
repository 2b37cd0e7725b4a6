' Stores and looks up which position and device identifiers belong to instruments downloaded into
' a calibrator, and also writes function-scale, joint and digital-setting rows. Each method reuses
' a command object held by the class. It binds that command to the caller's connection and
' transaction, fills its named parameters and executes it, so every write joins the caller's
' transaction, and calls on one instance must not overlap. Most methods first turn the Calibrator
' into a model code through _dbIOCalibrator.GetCalModelCode. Rows are then keyed on that code, the
' calibrator serial number and an area or channel number. Empty IDs and NaN doubles are written as
' DBNull.
Imports System.Data.OleDb
Imports AldeNex
Imports ValtaRa
Imports PrivoTia
Imports System.Data

Partial Public Class DbIOInstrument
  Inherits System.ComponentModel.Component


#Region "Fields"

#End Region


#Region "Insert methods"


  ''' <summary>
  ''' Writes one scale row for a function code. NaN marks an absent division value: for example, a
  ''' VerificationScaleDivision1 of NaN is stored as DBNull, while 0.5 is stored as 0.5.
  ''' </summary>
  Private Sub InsertIntoFuncScale(ByVal scale As ScaleInstrument, ByVal funcCode As Integer,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

    ' The command is shared by every call, so its parameters are reset before this call's values
    ' are set.
    Helpers.ClearParameters(cmdInsertFuncScale.Parameters)
    With cmdInsertFuncScale
      .Connection = connection
      .Transaction = transaction
      .Parameters("FUNCCODE").Value = funcCode

      ' The twelve blocks below all follow the same NaN-to-DBNull rule, one per division column.
      If Double.IsNaN(scale.VerificationScaleDivision1) Then
        .Parameters("VERIFICATIONSCALEDIVISION1").Value = System.DBNull.Value
      Else
        .Parameters("VERIFICATIONSCALEDIVISION1").Value = scale.VerificationScaleDivision1
      End If

      If Double.IsNaN(scale.VerificationScaleDivision2) Then
        .Parameters("VERIFICATIONSCALEDIVISION2").Value = System.DBNull.Value
      Else
        .Parameters("VERIFICATIONSCALEDIVISION2").Value = scale.VerificationScaleDivision2
      End If

      If Double.IsNaN(scale.VerificationScaleDivision3) Then
        .Parameters("VERIFICATIONSCALEDIVISION3").Value = System.DBNull.Value
      Else
        .Parameters("VERIFICATIONSCALEDIVISION3").Value = scale.VerificationScaleDivision3
      End If

      If Double.IsNaN(scale.VerificationScaleDivision4) Then
        .Parameters("VERIFICATIONSCALEDIVISION4").Value = System.DBNull.Value
      Else
        .Parameters("VERIFICATIONSCALEDIVISION4").Value = scale.VerificationScaleDivision4
      End If

      If Double.IsNaN(scale.ActualScaleDivision1) Then
        .Parameters("ACTUALSCALEDIVISION1").Value = System.DBNull.Value
      Else
        .Parameters("ACTUALSCALEDIVISION1").Value = scale.ActualScaleDivision1
      End If

      If Double.IsNaN(scale.ActualScaleDivision2) Then
        .Parameters("ACTUALSCALEDIVISION2").Value = System.DBNull.Value
      Else
        .Parameters("ACTUALSCALEDIVISION2").Value = scale.ActualScaleDivision2
      End If

      If Double.IsNaN(scale.ActualScaleDivision3) Then
        .Parameters("ACTUALSCALEDIVISION3").Value = System.DBNull.Value
      Else
        .Parameters("ACTUALSCALEDIVISION3").Value = scale.ActualScaleDivision3
      End If

      If Double.IsNaN(scale.ActualScaleDivision4) Then
        .Parameters("ACTUALSCALEDIVISION4").Value = System.DBNull.Value
      Else
        .Parameters("ACTUALSCALEDIVISION4").Value = scale.ActualScaleDivision4
      End If

      If Double.IsNaN(scale.ScaleDivision1Range0) Then
        .Parameters("SCALEDIVISION1RANGE0").Value = System.DBNull.Value
      Else
        .Parameters("SCALEDIVISION1RANGE0").Value = scale.ScaleDivision1Range0
      End If

      If Double.IsNaN(scale.ScaleDivision2Range0) Then
        .Parameters("SCALEDIVISION2RANGE0").Value = System.DBNull.Value
      Else
        .Parameters("SCALEDIVISION2RANGE0").Value = scale.ScaleDivision2Range0
      End If

      If Double.IsNaN(scale.ScaleDivision3Range0) Then
        .Parameters("SCALEDIVISION3RANGE0").Value = System.DBNull.Value
      Else
        .Parameters("SCALEDIVISION3RANGE0").Value = scale.ScaleDivision3Range0
      End If

      If Double.IsNaN(scale.ScaleDivision4Range0) Then
        .Parameters("SCALEDIVISION4RANGE0").Value = System.DBNull.Value
      Else
        .Parameters("SCALEDIVISION4RANGE0").Value = scale.ScaleDivision4Range0
      End If

      ' ScaleDivisions has no NaN check and is written as given.
      .Parameters("SCALEDIVISION").Value = scale.ScaleDivisions
      .ExecuteNonQuery()
    End With

  End Sub  'InsertIntoFuncScale
#End Region


#Region "SaveDownloadedInstr"
  ''' <summary>
  ''' Records that an instrument was downloaded to a calibrator in a given area. The row also
  ''' carries the BCPIK XML and the ID cut type, which GetBCPIKList and GetPosDevIDByBCPIK later
  ''' filter on.
  ''' </summary>
  Public Sub SaveDownloadedInstr(ByVal Instr As Instrument, ByVal calibID As Calibrator, ByVal AreaNo As String,
    ByVal bcpikXML As String, ByVal IdLenghtHandling As Constants.IdLenghtHandling,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

    ' Every calibrator-keyed command in this class needs the model code from the calibrator
    ' reader, not the Calibrator object itself.
    Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

    With cmdSaveDownloadedInstr
      .Connection = connection
      .Transaction = transaction

      .Parameters("CALMODELCODE").Value = nCalModelCode
      .Parameters("SERNO").Value = calibID.SerialNbr
      ' An empty position ID means the instrument is known only by device, so the column is stored
      ' as DBNull rather than an empty string.
      If Instr.PositionID = "" Then
        .Parameters("POSID").Value = DBNull.Value
      Else
        .Parameters("POSID").Value = Instr.PositionID
      End If
      .Parameters("DEVID").Value = Instr.DeviceID
      .Parameters("AREANO").Value = AreaNo
      .Parameters("BCPIK").Value = bcpikXML
      ' The enum is stored as its integer value, matching the CInt conversion used when
      ' GetBCPIKList queries it.
      .Parameters("CUTTYPE").Value = CType(IdLenghtHandling, Integer)

      .ExecuteNonQuery()
    End With

  End Sub    'SaveDownloadedInstr



#End Region

#Region "DeleteDownloadedInstr"
  ''' <summary>
  ''' Removes the download record matching model code, serial number, device ID and area; a device
  ''' that has no record simply affects no rows.
  ''' </summary>
  Public Sub DeleteDownloadedInstr(ByVal DeviceID As String, ByVal calibID As Calibrator, ByVal areaNo As String,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

    Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

    With cmdDeleteDownloadedInstr
      .Connection = connection
      .Transaction = transaction

      .Parameters("CALMODELCODE").Value = nCalModelCode
      .Parameters("SERNO").Value = calibID.SerialNbr
      .Parameters("DEVID").Value = DeviceID
      .Parameters("AREANO").Value = areaNo

      .ExecuteNonQuery()
    End With

  End Sub    'DeleteDownloadedInstr

#End Region


#Region "GetPosDevData"
  ''' <summary>
  ''' Fills DeviceID on the passed instrument and returns that same object. The first query looks it
  ''' up by position in the area. If that finds nothing, a second query is tried, and a hit there
  ''' clears PositionID and takes DeviceID from its result. Any exception is swallowed, so the
  ''' caller gets the instrument as far as it was changed.
  ''' </summary>
  Public Function GetPosDevData(ByVal Instr As Instrument, ByVal calibID As Calibrator, ByVal AreaNo As String,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Instrument

    Dim result As Object = Nothing

    Try
      Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

      With cmdGetPosDevData
        .Connection = connection
        .Transaction = transaction

        .Parameters("CALMODELCODE").Value = nCalModelCode
        .Parameters("SERNO").Value = calibID.SerialNbr
        .Parameters("AREANO").Value = AreaNo
        .Parameters("POSID").Value = Instr.PositionID

        result = .ExecuteScalar()
        ' ExecuteScalar gives Nothing when there is no row and DBNull when the column is null;
        ' both trigger the fallback lookup.
        If result Is Nothing OrElse result Is DBNull.Value Then
          cmdGetFreeDevData.Connection = connection
          cmdGetFreeDevData.Transaction = transaction

          cmdGetFreeDevData.Parameters("CALMODELCODE").Value = nCalModelCode
          cmdGetFreeDevData.Parameters("SERNO").Value = calibID.SerialNbr
          cmdGetFreeDevData.Parameters("AREANO").Value = AreaNo
          cmdGetFreeDevData.Parameters("DEVID").Value = Instr.PositionID

          result = cmdGetFreeDevData.ExecuteScalar()
          ' When both lookups miss, the instrument is returned with its PositionID and DeviceID
          ' untouched.
          If Not result Is Nothing AndAlso Not result Is DBNull.Value Then
            Instr.PositionID = ""
            Instr.DeviceID = CStr(result)
          End If
        Else
          Instr.DeviceID = CStr(result)
        End If
      End With

    Catch

    End Try

    Return Instr
  End Function

#End Region


#Region "GetBCPIKList"
  ''' <summary>
  ''' Collects the BCPIK strings of every download record for this calibrator and cut type, in
  ''' reader order. An empty list means no records.
  ''' </summary>
  Public Function GetBCPIKList(ByVal cutType As Constants.IdLenghtHandling, ByVal calibID As Calibrator,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As ArrayList

    Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

    Dim reader As IDataReader = Nothing

    Dim bcpikArray As New ArrayList

    With cmdGetBCPIKList
      .Connection = connection
      .Transaction = transaction

      .Parameters("CUTTYPE").Value = CInt(cutType)
      .Parameters("CALMODELCODE").Value = nCalModelCode
      .Parameters("SERNO").Value = calibID.SerialNbr

      reader = .ExecuteReader
      While reader.Read
        ' CStr on a DBNull BCPIK would throw, leaving the reader open and ending the call.
        bcpikArray.Add(CStr(reader.Item("BCPIK")))
      End While

      If Not reader.IsClosed Then
        reader.Close()
      End If

    End With

    Return bcpikArray
  End Function

#End Region

#Region "GetPosDevIDByBCPIK"
  ''' <summary>
  ''' Reads only the first record matching the BCPIK XML and calibrator. With no match the result is
  ''' a new Instrument whose IDs keep their defaults. A matched row with null columns gives empty
  ''' strings.
  ''' </summary>
  Public Function GetPosDevIDByBCPIK(ByVal BCPIKxml As String, ByVal calibID As Calibrator,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Instrument

    Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

    Dim result As New Instrument

    Dim reader As IDataReader = Nothing

    With cmdGetPosDevIDbyBCPIK
      .Connection = connection
      .Transaction = transaction

      .Parameters("BCPIK").Value = BCPIKxml
      .Parameters("CALMODELCODE").Value = nCalModelCode
      .Parameters("SERNO").Value = calibID.SerialNbr

      reader = .ExecuteReader
      If reader.Read Then
        If reader.Item("POSID") IsNot DBNull.Value Then
          result.PositionID = CStr(reader.Item("POSID"))
        Else
          result.PositionID = ""
        End If

        If reader.Item("DEVID") IsNot DBNull.Value Then
          result.DeviceID = CStr(reader.Item("DEVID"))
        Else
          result.DeviceID = ""
        End If
      End If

      If Not reader.IsClosed Then
        reader.Close()
      End If

    End With

    Return result
  End Function

#End Region

#Region "SaveDownloadedInstrCI"
  ''' <summary>
  ''' Channel-indexed variant of SaveDownloadedInstr. The channel number goes into the AREANO
  ''' column, and the instrument's location inside the calibrator is stored alongside it.
  ''' </summary>
  Public Sub SaveDownloadedInstrCI(ByVal posID As String, ByVal devID As String, ByVal channelNumber As Integer,
    ByVal calibID As Calibrator, ByVal locationInCalibrator As String,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

    Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

    With cmdSaveDownloadedInstrumentCI
      .Connection = connection
      .Transaction = transaction

      .Parameters("CALMODELCODE").Value = nCalModelCode
      .Parameters("SERNO").Value = calibID.SerialNbr
      If posID = "" Then
        .Parameters("POSID").Value = DBNull.Value
      Else
        .Parameters("POSID").Value = posID
      End If
      .Parameters("DEVID").Value = devID
      .Parameters("AREANO").Value = channelNumber
      .Parameters("LOCATIONINCAL").Value = locationInCalibrator

      .ExecuteNonQuery()
    End With

  End Sub    'SaveDownloadedInstrCI



#End Region

#Region "DeleteDownloadedInstrCI"
  ''' <summary>
  ''' Counterpart of DeleteDownloadedInstrCI's save: the channel number is matched against AREANO,
  ''' as in SaveDownloadedInstrCI.
  ''' </summary>
  Public Sub DeleteDownloadedInstrCI(ByVal DeviceID As String, ByVal channelNumber As Integer,
    ByVal calibID As Calibrator, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

    Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

    With cmdDeleteDownloadedInstrCI
      .Connection = connection
      .Transaction = transaction

      .Parameters("CALMODELCODE").Value = nCalModelCode
      .Parameters("SERNO").Value = calibID.SerialNbr
      .Parameters("DEVID").Value = DeviceID
      .Parameters("AREANO").Value = channelNumber

      .ExecuteNonQuery()
    End With

  End Sub    'DeleteDownloadedInstrCI

#End Region


#Region "GetPosDevDataCI"
  ''' <summary>
  ''' Finds the record whose stored location matches locationInCalibrator and returns its IDs and
  ''' channel through the ByRef arguments. It returns False and leaves those arguments unchanged
  ''' when no record matches.
  ''' </summary>
  Public Function GetPosDevDataCI(ByVal locationInCalibrator As String, ByVal calibID As Calibrator,
    ByRef posID As String, ByRef devID As String, ByRef channelNumber As Integer,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean

    Dim reader As IDataReader = Nothing

    Dim nCalModelCode As Integer = _dbIOCalibrator.GetCalModelCode(calibID, connection, transaction)

    With cmdGetPosDevDataCI
      .Connection = connection
      .Transaction = transaction

      ' Only calibrator keys are bound: every record for the calibrator is read and filtered here
      ' in code.
      .Parameters("CALMODELCODE").Value = nCalModelCode
      .Parameters("SERNO").Value = calibID.SerialNbr

      reader = .ExecuteReader
      Try
        While reader.Read
          ' The stored location is trimmed before comparing, but the argument is not, so the
          ' caller must pass it without padding. The first matching row wins.
          If CStr(reader.Item("LOCATIONINCAL")).Trim = locationInCalibrator Then
            ' Convert.ToString turns a null POSID into an empty string, while CStr on a null DEVID
            ' throws; the Catch below closes the reader and rethrows that.
            posID = Convert.ToString(reader.Item("POSID")).Trim
            devID = CStr(reader.Item("DEVID")).Trim
            channelNumber = CInt(reader.Item("AREANO"))
            reader.Close()
            Return True
          End If
        End While
      Catch
        If Not reader.IsClosed Then
          reader.Close()
        End If
        Throw
      End Try
    End With
    reader.Close()
    Return False      'rekord nenalezen
  End Function

#End Region

#Region "AddJointToDatabase"
  ''' <summary>
  ''' Inserts a joint between a position and a device, then updates the device's accessibility. It
  ''' returns True only when the insert and both follow-up calls finish without an exception. Any
  ''' failure is swallowed and yields False, with no rollback done here.
  ''' </summary>
  Public Function AddJointToDatabase(ByVal bChannelNumber As Boolean, ByVal joint As BxJointInfo,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean

    Dim retValue As Boolean = False
    Dim objPos_DbIO As DbIOPosition = New DbIOPosition()
    Dim objDev_DbIO As DbIODevice = New DbIODevice()

    Try
      Helpers.ClearParameters(cmdInsertJoint.Parameters)
      ' The joint's text IDs are resolved to numeric codes and stored back on the joint, which the
      ' calls after the insert reuse.
      joint.PosCode = objPos_DbIO.GetPosCode(joint.PosID, connection, transaction)
      joint.DevCode = objDev_DbIO.GetDevCode(joint.DevID, connection, transaction)

      With cmdInsertJoint
        .Connection = connection
        .Transaction = transaction

        .Parameters("POSCODE").Value = joint.PosCode
        .Parameters("DEVCODE").Value = joint.DevCode
        ' Function codes are set only for status 1. With bChannelNumber True, the joint's channel
        ' numbers are translated to function codes through GetFuncCode. Otherwise the joint's
        ' values are taken as function codes directly.
        If joint.JointStatus = 1 Then
          If bChannelNumber = True Then
            .Parameters("POSFUNCCODE").Value = GetFuncCode(True, joint.PosCode, joint.PosChannelNumber, connection, transaction)
            .Parameters("DEVFUNCCODE").Value = GetFuncCode(False, joint.DevCode, joint.DevChannelNumber, connection, transaction)
          Else
            .Parameters("POSFUNCCODE").Value = joint.PosChannelNumber  'v jointclass je POSFUNCCODE jako PosChannelNumber
            .Parameters("DEVFUNCCODE").Value = joint.DevChannelNumber  'v jointclass je DEVFUNCCODE jako DevChannelNumber
          End If
        End If

        .Parameters("JOINTTIME").Value = joint.JointTime
        .Parameters("JOINTSTATUS").Value = joint.JointStatus

        .ExecuteNonQuery()
      End With

      'zakázání nápojení přístroje na pozici
      RemoveDeviceAccessibility(joint.DevCode, connection, transaction)

      'zdědění nové pozice
      InheritDevicePositionAccessibility(joint.PosCode, joint.DevCode, connection, transaction)
      retValue = True

    Catch ex As System.Exception


    End Try

    Return retValue
  End Function



  'end AddJointToDatabase

#End Region

#Region "GetFuncCode"
  ''' <summary>
  ''' Maps a channel number to a function code for either a position (pos True) or a device. CInt of
  ''' a missing row gives 0. A DBNull or failing query is caught, and Return Nothing in an Integer
  ''' function also yields 0, so callers cannot tell "not found" from an error.
  ''' </summary>
  Public Function GetFuncCode(ByVal pos As Boolean, ByVal Code As Integer, ByVal channelnumber As Integer,
    ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
    Try

      If pos Then
        With cmdGetFuncByPosCode
          .Connection = connection
          .Transaction = transaction

          .Parameters("POSCODE").Value = Code
          .Parameters("CHANNELNUMBER").Value = channelnumber
          Return CInt(.ExecuteScalar())

        End With
      Else
        With cmdGetFuncByDevCode
          .Connection = connection
          .Transaction = transaction

          .Parameters("DEVCODE").Value = Code
          .Parameters("CHANNELNUMBER").Value = channelnumber
          Return CInt(.ExecuteScalar())
        End With
      End If
    Catch
      Return Nothing
    End Try
  End Function
#End Region

#Region "UpdateDigitalInstrumentData"
  ''' <summary>
  ''' Writes digital settings only for blocks of category DigitalVariable whose DigitalInstrumentData differs
  ''' from its default value. Any other block writes nothing.
  ''' </summary>
  Public Sub UpdateDigitalInstrumentData(ByVal SaveSource As Constants.SaveSources, ByVal ioBlock As IOBlock,
    ByVal funcCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
    If ioBlock.Category = Constants.Categories.DigitalVariable AndAlso CType(ioBlock, IOBlockDigital).DigitalInstrumentData <> Nothing Then    'ľe to nad tím nejukřižuju pomocí And...
      ' Only reached for digital blocks with non-default data, so the cast to IOBlockDigital below
      ' cannot fail on category grounds.
      Helpers.ClearParameters(cmdUpdateDigitalInstrumentData.Parameters)
      With cmdUpdateDigitalInstrumentData

        .Connection = connection
        .Transaction = transaction

        .Parameters("FUNCCODE").Value = funcCode
        ' The row is keyed on the function code together with the block's role, and the variable
        ' index is written alongside the data.
        .Parameters("ENTITYROLECODE").Value = ioBlock.Role
        .Parameters("DIGITALINSTRUMENTDATA").Value = CType(ioBlock, IOBlockDigital).DigitalInstrumentData
        .Parameters("DIGITALVARIABLEINDEX").Value = CType(ioBlock, IOBlockDigital).DigitalVariableIndex
        .ExecuteNonQuery()
      End With

    End If
  End Sub    'UpdateDigitalInstrumentData
#End Region

End Class
