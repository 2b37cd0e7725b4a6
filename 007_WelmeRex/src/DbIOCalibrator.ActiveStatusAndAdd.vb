Imports AldeNex.Helpers
Imports ValtaRa
Imports PrivoTia
Imports System.Data
Imports System.Data.OleDb
Imports System.DBNull

Imports TalbedexLang

Partial Public Class DbIOCalibrator
  Inherits System.ComponentModel.Component

#Region "members"
#End Region

#Region "commands"
#End Region

#Region "Functions"
  ' ************************************************************************************************
  ' * Function:     GetModuleSpecsCode
  ' * Parameters:   CalModuleCode -> The calibrator module code
  ' *               moduleSpecs -> The module specifications
  ' *               connection -> The connection
  ' *               transaction -> The transaction
  ' * Returns:      The module specifications code
  ' * Description:  Gets the code from the specified calibrator module specifications
  ' ************************************************************************************************
  Private Function GetModuleSpecsCode(ByVal CalModuleCode As Integer, ByVal moduleSpecs As OwnModuleSpecs, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Object
    ' Every failure path returns DBNull rather than Nothing, so the result can be assigned
    ' directly as a parameter value.
    If moduleSpecs Is Nothing Then
      Return System.DBNull.Value
    End If

    Try
      Call ClearParameters(cmdGetModuleSpecsCode.Parameters)
      cmdGetModuleSpecsCode.Connection = connection
      cmdGetModuleSpecsCode.Transaction = transaction

      cmdGetModuleSpecsCode.Parameters("CALMODULECODE").Value = CalModuleCode
      cmdGetModuleSpecsCode.Parameters("RANGENAME").Value = moduleSpecs.RangeName
      cmdGetModuleSpecsCode.Parameters("QUANTITYCODE").Value = moduleSpecs.Quantity
      cmdGetModuleSpecsCode.Parameters("DIOMCODE").Value = moduleSpecs.DIOM
      cmdGetModuleSpecsCode.Parameters("RANGE0").Value = moduleSpecs.Range0
      cmdGetModuleSpecsCode.Parameters("RANGE100").Value = moduleSpecs.Range100
      cmdGetModuleSpecsCode.Parameters("RANGEUNITCODE").Value = moduleSpecs.RangeUnitCode

      Dim moduleSpecsCode As Object = Nothing
      moduleSpecsCode = cmdGetModuleSpecsCode.ExecuteScalar

      ' ExecuteScalar gives Nothing when no row matches. A DBNull in the first column makes CInt
      ' throw, which the Catch turns into DBNull as well.
      If moduleSpecsCode Is Nothing Then
        Return System.DBNull.Value
      Else
        Return CInt(moduleSpecsCode)
      End If

    Catch
      Return System.DBNull.Value
    End Try
  End Function

  ' ************************************************************************************************
  ' * Function:     GetInactiveCalibrators
  ' * Parameters:   connection -> The connection
  ' *               transaction -> The transaction
  ' * Returns:      The list with any inactive calibrator object
  ' * Description:  Gets the disposed calibrator
  ' ************************************************************************************************
  Public Overloads Function GetInactiveCalibrators(ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As System.Collections.ArrayList
    Dim inactiveCalibrators As New System.Collections.ArrayList
    Dim reader As System.Data.IDataReader = Nothing

    Try
      cmdGetInactiveCalibrators.Connection = connection
      cmdGetInactiveCalibrators.Transaction = transaction

      reader = cmdGetInactiveCalibrators.ExecuteReader(CommandBehavior.SingleResult)

      While reader.Read
        ' Display text is model plus serial, e.g. model "X" and serial "123" give "X S/N 123". A
        ' null SERNO leaves it ending in "S/N ".
        inactiveCalibrators.Add(New ValleRo.RenleRo.Calibrator(reader("MODEL").ToString + " S/N " + reader("SERNO").ToString, CInt(reader("CODE"))))
      End While

      Return inactiveCalibrators
    Catch
      ' Nothing means the query failed. An empty list means no inactive calibrators.
      Return Nothing
    Finally
      ' The reader is closed on every path, including the error return, so the connection is
      ' free for the next command.
      If reader IsNot Nothing Then
        reader.Close()
      End If
    End Try
  End Function

  ' ************************************************************************************************
  ' * Function:     GetInactiveCalibratorModules
  ' * Parameters:   connection -> The connection
  ' *               transaction -> The transaction
  ' * Returns:      The list with any inactive calibrator module object
  ' * Description:  Gets the disposed calibrator module
  ' ************************************************************************************************
  Public Overloads Function GetInactiveCalibratorModules(ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As System.Collections.ArrayList
    Dim inactiveCalibratorModules As New System.Collections.ArrayList
    Dim reader As System.Data.IDataReader = Nothing

    Try
      cmdGetInactiveCalibratorModules.Connection = connection
      cmdGetInactiveCalibratorModules.Transaction = transaction

      reader = cmdGetInactiveCalibratorModules.ExecuteReader(CommandBehavior.SingleResult)

      While reader.Read
        inactiveCalibratorModules.Add(New ValleRo.RenleRo.CalModule(reader("MODEL").ToString + " S/N " + reader("SERNO").ToString, _
                                                                       CInt(reader("CODE")), _
                                                                       CBool(reader("EXTERNALMODULE"))))
      End While

      Return inactiveCalibratorModules
    Catch
      ' Nothing means the query failed. An empty list means no inactive modules.
      Return Nothing
    Finally
      If reader IsNot Nothing Then
        reader.Close()
      End If
    End Try
  End Function

  ' ************************************************************************************************
  ' * Function:     IsCalibratorActive
  ' * Parameters:   calib -> The calibrator
  ' *               connection -> The connection
  ' *               transaction -> The transaction
  ' * Returns:      Flag, indicating whether the specified calibrator is active or not
  ' * Description:  Identifies whether the specified calibrator is active or not
  ' ************************************************************************************************
  Public Function IsCalibratorActive(ByVal calib As Calibrator, _
                                     ByVal connection As System.Data.IDbConnection, _
                                     ByVal transaction As System.Data.IDbTransaction) As Boolean
    ' The code lookup runs twice, once to test and once to convert. When no code is found, 0 is
    ' queried in its place.
    Dim intCalCode As Integer = If(GetCalCodeFromCalID(calib.GetCalibratorID(), connection, transaction, Nothing) IsNot DBNull.Value, _
                                   CInt(GetCalCodeFromCalID(calib.GetCalibratorID(), connection, transaction, Nothing)), _
                                   0)

    cmdGetCalActiveStatus.Connection = connection
    cmdGetCalActiveStatus.Transaction = transaction

    cmdGetCalActiveStatus.Parameters("CODE").Value = intCalCode

    Try
      ' CBool(Nothing) is False, so a calibrator code with no row counts as not active. A DBNull
      ' result throws and is caught below, which also gives False.
      If CBool(cmdGetCalActiveStatus.ExecuteScalar()) = False Then   ' Calibrator not active
        Return False
      End If

      cmdGetModActiveStatus.Connection = connection
      cmdGetModActiveStatus.Transaction = transaction

      ' Is calibrator module active
      For Each currModule As [Module] In calib.IOModules
        Dim intCalModCode As Integer

        ' A module whose code cannot be found is skipped and does not make the calibrator
        ' inactive.
        If GetCalModuleCodeFromCalID(currModule.GetModuleID(), connection, transaction, Nothing) IsNot DBNull.Value Then
          intCalModCode = CInt(GetCalModuleCodeFromCalID(currModule.GetModuleID(), connection, transaction, Nothing))

          cmdGetModActiveStatus.Parameters("CODE").Value = intCalModCode
          If CBool(cmdGetModActiveStatus.ExecuteScalar()) = False Then  ' Calibrator module not active
            Return False
          End If
        End If
      Next currModule

      Return True
    Catch
      ' Any failure reads as not active, so False can also mean the status could not be
      ' determined.
      Return False
    End Try
  End Function

  Public Function IsCalibratorOverdue(ByVal comparisionDate As Date, _
                                      ByVal manufacturer As String, ByVal modelID As String, ByVal serialNumber As String, _
                                      ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Boolean
    Dim bResult As Boolean = False

    cmdGetCalibratorFromModelAndSn.Connection = connection
    cmdGetCalibratorFromModelAndSn.Transaction = transaction

    cmdGetCalibratorFromModelAndSn.Parameters("MODEL").Value = modelID
    cmdGetCalibratorFromModelAndSn.Parameters("SERNO").Value = serialNumber
    cmdGetCalibratorFromModelAndSn.Parameters("NAME").Value = manufacturer

    Dim reader As System.Data.IDataReader = cmdGetCalibratorFromModelAndSn.ExecuteReader(CommandBehavior.SingleResult)
    Try

      ' Only the first row returned is considered. No row at all gives False.
      If reader.Read() Then
        ' A row is overdue if its active due date, or its module due date, lies strictly before
        ' comparisionDate. The module side does not look at ISACTIVE. A date equal to
        ' comparisionDate is not overdue.
        If (Not IsDBNull(reader("DUEDATE")) AndAlso CBool(reader("ISACTIVE")) AndAlso CDate(reader("DUEDATE")) < comparisionDate) _
          Or ((Not IsDBNull(reader("MODULEDUEDATE"))) AndAlso CDate(reader("MODULEDUEDATE")) < comparisionDate) Then
          bResult = True
        Else
          bResult = False
        End If
      End If

    Finally
      If reader IsNot Nothing Then
        reader.Close()
      End If
    End Try

    Return bResult
  End Function

  ''' <summary>
  ''' Sets all four manufacturers back to not adapted, with empty names.
  ''' </summary>
  Public Sub ResetManufacturerAdaptation()
    _bBxAdapted = False
    _bFlukeAdapted = False
    _bDruckAdapted = False
    _bOmegaAdapted = False

    _sBxManufacturer = ""
    _sFlukeManufacturer = ""
    _sDruckManufacturer = ""
    _sOmegaManufacturer = ""
  End Sub

  ' ************************************************************************************************
  ' * Function:     AddCalibratorToDatabase
  ' * Parameters:   calib -> The calibrator to save
  ' *               connection -> The connection
  ' *               transaction -> The transaction
  ' *               isQD3Import -> The flag, indicating whether the call of the function results
  ' *                              due to an import on a QDaqss station. Due to historical reasons
  ' *                              it is possible to add calibrator with optional modules directly
  ' *                              on a QDaqss installation (this is only necessary if the module
  ' *                              database has not been set up), therefore when importing data a
  ' *                              calibrator with an optional module has to be added first with
  ' *                              a call of the function 'AddCalibratorModelExtToDatabase', followed
  ' *                              by a call of this function and finally a call of the function
  ' *                              'AddModuleAsCalibratorExtToDatabase'
  ' * Returns:      The ID of the added calibrator
  ' * Description:  Adds the specified calibrator to the database and assign the ID of the added
  ' *               calibrator to the calibrator
  ' ************************************************************************************************
  Public Overloads Function AddCalibratorToDatabase(ByVal calib As Calibrator, _
                                                    ByVal connection As System.Data.IDbConnection, _
                                                    ByVal transaction As System.Data.IDbTransaction, _
                                                    Optional ByVal isModuleAdded As System.Collections.ArrayList = Nothing, _
                                                    Optional ByVal isQD3Import As Boolean = False, _
                                                    Optional ByVal dicModules As Dictionary(Of String, Integer) = Nothing) As Boolean
    ' The log rows are recreated on every call, so rows from a previous calibrator never carry
    ' over.
    _LogRows = New System.Collections.ArrayList
    Dim calModelCode As Integer
    Dim calibCode As Integer
    Dim generCtrl As New DbIOGeneral

    ' The caller's list is kept in a field for the length of this call. Calls on one instance
    ' must not overlap.
    _isModuleAdded = isModuleAdded
    AddCalibratorToDatabase = False
    Try
      ' ----------------------- Check if calibrator exist (ID here refer to the database 'CODE') -------------------------
      If GetCalCodeFromCalID(calib.GetCalibratorID(), connection, transaction, Nothing) IsNot System.DBNull.Value Then  ' Means it exists. No extended info that we can use as replacement.

        ' An existing calibrator is only updated. No model, module or access rows are added on
        ' this path.
        Call UpdateCalibratorDataToDatabase(calib, connection, transaction)
      Else   ' Calibrator doesn't exist. Add tables CALIBRATOR and PLANTLOCATION

        ' Add calibrator model in tables CALIBRATORMODEL and CALIBRATORMODELSENSOR
        calModelCode = GetCalModelCode(calib, connection, transaction)

        ' Add new case  (add new calibrator model)
        If calModelCode = 0 Then ' Means it does not exist
          ' Add new calibrator model
          Dim calibModelAdd As New CalibratorModelExt

          calibModelAdd.Manufacturer = calib.Manufacturer
          calibModelAdd.Model = calib.Model

          ' A weight set needs more than one module with a Weight first. A single Weight module
          ' does not count as a set.
          If (calib.IOModules IsNot Nothing AndAlso calib.IOModules.Count > 1) AndAlso _
             TypeOf calib.IOModules.Item(0) Is Weight Then
            calibModelAdd.IsWeightSet = True
          Else
            calibModelAdd.IsWeightSet = False
          End If

          Call AddCalibratorModelToDatabase(calibModelAdd, connection, transaction)

          ' The model is looked up again after insertion to get its code. If it is still 0, the
          ' calibrator is not added and the function returns False.
          calModelCode = GetCalModelCode(calib, connection, transaction)
        End If

        If calModelCode <> 0 Then
          ' Add calibrator table
          cmdAddCalibrator.Connection = connection
          cmdAddCalibrator.Transaction = transaction

          cmdAddCalibrator.Parameters("CALMODELCODE").Value = calModelCode

          ' An empty serial number is stored as DBNull, not as an empty string.
          If (Not calib.SerialNbr Is Nothing) AndAlso calib.SerialNbr.Length > 0 Then
            cmdAddCalibrator.Parameters("SERNO").Value = calib.SerialNbr
          Else
            cmdAddCalibrator.Parameters("SERNO").Value = System.DBNull.Value
          End If

          ' A certification made only of blanks is treated as missing.
          If (Not calib.Certification Is Nothing) AndAlso calib.Certification.Trim.Length > 0 Then
            cmdAddCalibrator.Parameters("TRACEDOC").Value = calib.Certification
          Else
            cmdAddCalibrator.Parameters("TRACEDOC").Value = System.DBNull.Value
          End If

          If TypeOf calib Is BxCalibrator Then
            If (Not CType(calib, BxCalibrator).AssetNbr Is Nothing) AndAlso CType(calib, BxCalibrator).AssetNbr.Length > 0 Then
              cmdAddCalibrator.Parameters("ASSETNUMBER").Value = CType(calib, BxCalibrator).AssetNbr
            Else
              cmdAddCalibrator.Parameters("ASSETNUMBER").Value = System.DBNull.Value
            End If

            If CType(calib, BxCalibrator).IsActive = True Then
              cmdAddCalibrator.Parameters("ISACTIVE").Value = 1
            Else
              cmdAddCalibrator.Parameters("ISACTIVE").Value = 0
            End If

            ' Both the default Date (ticks 0) and 1 Jan 1900 mean "no date" and are stored as
            ' DBNull.
            If (Not CType(calib, BxCalibrator).PurchDate.Equals(New Date)) _
               AndAlso (Not CType(calib, BxCalibrator).PurchDate.Equals(New Date(1900, 1, 1))) _
               AndAlso (CType(calib, BxCalibrator).PurchDate.Ticks <> 0) Then
              cmdAddCalibrator.Parameters("PURCHDATE").Value = CType(calib, BxCalibrator).PurchDate
            Else
              cmdAddCalibrator.Parameters("PURCHDATE").Value = System.DBNull.Value
            End If

            cmdAddCalibrator.Parameters("COVERFACT").Value = CType(calib, BxCalibrator).CoverFactor
            cmdAddCalibrator.Parameters("CALIBHIERCODE").Value = generCtrl.GetPickUpRelation(CType(calib, BxCalibrator).Hierarchy, "CALIBHIER", "VALUE", "CODE", connection, transaction)

            If (Not CType(calib, BxCalibrator).CalibrationDate.Equals(New Date)) _
               AndAlso (Not CType(calib, BxCalibrator).CalibrationDate.Equals(New Date(1900, 1, 1))) _
               AndAlso (CType(calib, BxCalibrator).CalibrationDate.Ticks <> 0) Then
              cmdAddCalibrator.Parameters("CALDATE").Value = CType(calib, BxCalibrator).CalibrationDate
            Else
              cmdAddCalibrator.Parameters("CALDATE").Value = System.DBNull.Value
            End If

            ' Check if we can add an interval
            If CType(calib, BxCalibrator).IntervalUnit <> 0 AndAlso CType(calib, BxCalibrator).Interval <> 0 Then
              cmdAddCalibrator.Parameters("INTERVAL").Value = CType(calib, BxCalibrator).Interval
              cmdAddCalibrator.Parameters("INTERVALUNITCODE").Value = CType(calib, BxCalibrator).IntervalUnit
            Else ' No way that interval is valid, delete it 
              cmdAddCalibrator.Parameters("INTERVAL").Value = System.DBNull.Value
              cmdAddCalibrator.Parameters("INTERVALUNITCODE").Value = System.DBNull.Value
            End If


            If (Not CType(calib, BxCalibrator).DueDate.Equals(New Date)) _
               AndAlso (Not CType(calib, BxCalibrator).DueDate.Equals(New Date(1900, 1, 1))) _
               AndAlso (CType(calib, BxCalibrator).DueDate.Ticks <> 0) _
               AndAlso CType(calib, BxCalibrator).IntervalUnit <> 0 _
               AndAlso CType(calib, BxCalibrator).Interval <> 0 Then
              cmdAddCalibrator.Parameters("DUEDATE").Value = CType(calib, BxCalibrator).DueDate
            Else
              cmdAddCalibrator.Parameters("DUEDATE").Value = System.DBNull.Value
            End If

            If (Not CType(calib, BxCalibrator).Note Is Nothing) AndAlso CType(calib, BxCalibrator).Note.Length > 0 Then
              cmdAddCalibrator.Parameters("NOTE").Value = CType(calib, BxCalibrator).Note
            Else
              cmdAddCalibrator.Parameters("NOTE").Value = System.DBNull.Value
            End If
          Else  ' intstruments or other module types
            ' In this branch dates are passed as short-date strings in the current culture's
            ' format, not as Date values.
            If (Not calib.DueCaln Is Nothing) AndAlso (Not calib.DueCaln.LastCalnDate.Equals(New Date(1900, 1, 1))) AndAlso calib.DueCaln.LastCalnDate.Ticks <> 0 Then
              cmdAddCalibrator.Parameters("CALDATE").Value = calib.DueCaln.LastCalnDate.ToShortDateString  ' The date is correct.
            Else
              cmdAddCalibrator.Parameters("CALDATE").Value = System.DBNull.Value
            End If


            ' Check if we can add an interval
            If (Not calib.DueCaln Is Nothing) AndAlso calib.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED _
               AndAlso calib.DueCaln.DispValue <> 0 Then
              cmdAddCalibrator.Parameters("INTERVAL").Value = calib.DueCaln.DispValue
              cmdAddCalibrator.Parameters("INTERVALUNITCODE").Value = CInt(calib.DueCaln.IntervalUnit)
            Else ' No way that interval is valid, delete it 
              cmdAddCalibrator.Parameters("INTERVAL").Value = System.DBNull.Value
              cmdAddCalibrator.Parameters("INTERVALUNITCODE").Value = System.DBNull.Value
            End If

            If (Not calib.DueCaln Is Nothing) AndAlso (Not calib.DueCaln.DueDate.Equals(New Date)) _
               AndAlso (Not calib.DueCaln.DueDate.Equals(New Date(1900, 1, 1))) _
               AndAlso calib.DueCaln.DueDate.Ticks <> 0 _
               AndAlso calib.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED _
               AndAlso calib.DueCaln.DispValue <> 0 Then
              cmdAddCalibrator.Parameters("DUEDATE").Value = calib.DueCaln.DueDate.ToShortDateString
            Else
              cmdAddCalibrator.Parameters("DUEDATE").Value = System.DBNull.Value
            End If

            ' Non-Aldero calibrators are always stored as active, with a coverage factor of 2.
            cmdAddCalibrator.Parameters("ISACTIVE").Value = 1

            cmdAddCalibrator.Parameters("COVERFACT").Value = 2
          End If

          cmdAddCalibrator.ExecuteNonQuery()

          ' The code is read back after the insert inside the same transaction. It is then
          ' written into CALIBRATORCODE of the row it belongs to.
          calibCode = GetLastCalCode(connection, transaction)

          cmdUpdateCalCode.Connection = connection
          cmdUpdateCalCode.Transaction = transaction

          cmdUpdateCalCode.Parameters("CALIBRATORCODE").Value = calibCode
          cmdUpdateCalCode.Parameters("CODE").Value = calibCode
          cmdUpdateCalCode.ExecuteNonQuery()

          If TypeOf calib Is BxCalibrator Then  ' Only proportibes have access
            ' Add accessibilities to CALIBRATORACCESS table
            For Each accessibility As Integer In CType(calib, BxCalibrator).Accessibility
              ' A failing access group insert, such as a duplicate, is skipped so the other
              ' groups and the calibrator are still stored. Only OleDbException is swallowed
              ' here.
              Try
                cmdAddCalibratorAccessibility.Connection = connection
                cmdAddCalibratorAccessibility.Transaction = transaction

                cmdAddCalibratorAccessibility.Parameters("CALIBRATORCODE").Value = calibCode
                cmdAddCalibratorAccessibility.Parameters("PGRPCODE").Value = accessibility
                cmdAddCalibratorAccessibility.ExecuteNonQuery()
              Catch ex As System.Data.OleDb.OleDbException
              End Try
            Next
          End If

          Dim mModule As ValtaRa.Module
          Dim dbResult As New DbIOResult

          For Each mModule In calib.IOModules
            ' Reference model controllers are stored as calibrators of their own. All other
            ' modules are stored under this calibrator's model and code.
            If dbResult.IsReferenceModelController(mModule.Model.Model) Then   ' Calibrator with module(s)
              If _isModuleAdded Is Nothing Then  ' The new calibrator code has to be passed back, it could also be a piston gauge
                Call AddModuleAsCalibratorToDatabase(mModule, connection, transaction)
              Else
                ' Results are appended to the caller's list in module order. Without a list,
                ' they are discarded.
                _isModuleAdded.Add(AddModuleAsCalibratorToDatabase(mModule, connection, transaction))
              End If
            Else                                                  ' Calibrator (single)
              If _isModuleAdded Is Nothing Then
                Call AddModuleToDatabase(mModule, calModelCode, calibCode, connection, transaction, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
              Else
                ' dicModules is passed on only when a result list was supplied. Otherwise
                ' AddModuleToDatabase gets Nothing.
                _isModuleAdded.Add(AddModuleToDatabase(mModule, calModelCode, calibCode, connection, transaction, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, dicModules))
              End If
            End If
          Next

          ' isModuleAdded is ByVal, so the caller sees the results only through the Adds made on
          ' the list it passed in.
          isModuleAdded = _isModuleAdded
          Return True
        Else
          isModuleAdded = _isModuleAdded
          Return False
        End If
      End If

      ' This is reached only after the update branch. It returns True for a BxCalibrator or an
      ' import, and False for any other calibrator, even though the update ran.
      If TypeOf calib Is BxCalibrator Or isQD3Import Then
        isModuleAdded = _isModuleAdded
        Return True
      Else
        'For instruments only
        isModuleAdded = _isModuleAdded
        Return False
      End If
    Catch ex As Exception
      ' Log rows collected so far are discarded. Nothing here commits or rolls back, so undoing
      ' earlier inserts is left to the caller's transaction.
      _LogRows.Clear()
      Throw ex
    End Try
  End Function
#End Region

End Class
