' Saves a calibrator's calibration data inside a caller-supplied OleDb connection and transaction,
' and builds parameterized lookups that match the calibrator's IO modules to module models and
' calibration modules. UpdateModAsCalibratorDataToDatabase resolves the record codes, loads the
' current calibration record and writes only when CheckCalDataChanged reports a change. It then
' either inserts a new record and moves accessibility and document history to it, or rewrites the
' current record in place. Every command here is an instance field that is rebound to the passed
' connection and transaction before each execution. The query builders collect parameter values in
' the same order as their "?" placeholders, because OleDb binds by position.
Imports System.ComponentModel

Imports System.Data.OleDb
Imports ValleRo
Imports ValtaRa

Partial Public Class DbIOCalibrator
  Inherits Component

#Region "Protected Members"
#Region "Commands"
#Region "Insert"
#End Region

#Region "Select"
#End Region

#Region "Update"
#End Region
#End Region

#Region "Queries"
#End Region
#End Region

#Region "Private Methods"
  ''' <summary>
  ''' The value 1900-01-01 stands for "no date" on both branches, and 0 stands for "no interval". In
  ''' each column the calibrator's value is written only when it is set; otherwise the stored value
  ''' or DBNull is used.
  ''' </summary>
  Private Sub UpdateModAsCalibratorDataToDatabase(calib As Calibrator, connection As IDbConnection, transaction As IDbTransaction)
    Dim calModelCode As Integer = Me.GetCalModelCode(calib, connection, transaction)
    ' Both lookups run inside the caller's transaction, so they see rows that transaction has
    ' already written. Converting Nothing to Integer with CType yields 0.
    Dim calCode As Integer = CType(Me.GetCalCodeFromCalID(calib.GetCalibratorID, connection, transaction, Nothing), Integer)
    Dim calibCode As Integer = CType(Me.GetCalibratorCode(calib.GetCalibratorID, connection, transaction), Integer)

    ' Declared here so the Finally block further down can close the reader if ExecuteReader or
    ' Read throws.
    Dim reader As IDataReader = Nothing
    ' cmdGetCalibrator is shared instance state, so its connection, transaction and CODE are reset
    ' on every call before use.
    With Me.cmdGetCalibrator
      .Connection = CType(connection, OleDbConnection)
      .Transaction = CType(transaction, OleDbTransaction)
      .Parameters("CODE").Value = calCode
    End With
    ' Both branches below rely on this dataset. The insert branch reads Tables(0).Rows(0)
    ' directly, so the record for calCode must exist.
    Dim dsAllCalData As New DataSet
    Dim da As OleDbDataAdapter = New OleDbDataAdapter
    da.SelectCommand = Me.cmdGetCalibrator
    da.Fill(dsAllCalData)
    da.Dispose()

    If CheckCalDataChanged(dsAllCalData, calib, calModelCode, connection, transaction) Then

      ' When GetIfInResult returns True, the current record is kept, and a new one is inserted
      ' after cmdUpdateNewestCal runs on the old code. Otherwise the current record is updated in
      ' place.
      If Me.GetIfInResult(calCode, 0, connection, transaction) Then
        With Me.cmdUpdateNewestCal
          .Connection = CType(connection, OleDbConnection)
          .Transaction = CType(transaction, OleDbTransaction)
          .Parameters("CODE").Value = calCode
          .ExecuteNonQuery()
        End With

        ' Columns the calibrator does not carry are copied unchanged from the current row. Columns
        ' it does carry take the calibrator's value when that value is set.
        With Me.cmdInsertCalibrator
          .Connection = CType(connection, OleDbConnection)
          .Transaction = CType(transaction, OleDbTransaction)
          .Parameters("CALIBRATORCODE").Value = calibCode
          .Parameters("CALMODELCODE").Value = calModelCode
          .Parameters("ISACTIVE").Value = dsAllCalData.Tables(0).Rows(0)("ISACTIVE")
          .Parameters("ASSETNUMBER").Value = dsAllCalData.Tables(0).Rows(0)("ASSETNUMBER")
          .Parameters("SERNO").Value = calib.SerialNbr
          ' A certification that is blank after trimming counts as absent. For example, "   "
          ' falls back to the stored TRACEDOC.
          If Not (calib.Certification Is Nothing) AndAlso calib.Certification.Trim.Length > 0 Then
            .Parameters("TRACEDOC").Value = calib.Certification
          Else
            .Parameters("TRACEDOC").Value = dsAllCalData.Tables(0).Rows(0)("TRACEDOC")
          End If
          .Parameters("CALIBHIERCODE").Value = dsAllCalData.Tables(0).Rows(0)("CALIBHIERCODE")
          .Parameters("PURCHDATE").Value = dsAllCalData.Tables(0).Rows(0)("PURCHDATE")
          .Parameters("NOTE").Value = dsAllCalData.Tables(0).Rows(0)("NOTE")
          .Parameters("COVERFACT").Value = dsAllCalData.Tables(0).Rows(0)("COVERFACT")
          If Not (calib.DueCaln Is Nothing) Then
            ' A LastCalnDate equal to the 1900-01-01 marker keeps the stored CALDATE. Dates are
            ' written as culture-formatted short date strings.
            If Not calib.DueCaln.LastCalnDate.Equals(New DateTime(1900, 1, 1)) Then
              .Parameters("CALDATE").Value = calib.DueCaln.LastCalnDate.ToShortDateString
            Else
              .Parameters("CALDATE").Value = dsAllCalData.Tables(0).Rows(0)("CALDATE")
            End If
          Else
            .Parameters("CALDATE").Value = dsAllCalData.Tables(0).Rows(0)("CALDATE")
          End If

          If Not (calib.DueCaln Is Nothing) Then
            ' Interval and unit are replaced together or not at all. For example, DispValue 6 with
            ' IntervalUnit 0 keeps both stored values, so a row never mixes the calibrator's
            ' interval with the stored unit.
            If calib.DueCaln.IntervalUnit <> 0 AndAlso calib.DueCaln.DispValue <> 0 Then
              .Parameters("INTERVAL").Value = calib.DueCaln.DispValue
              .Parameters("INTERVALUNITCODE").Value = CType(calib.DueCaln.IntervalUnit, Integer)
            Else
              .Parameters("INTERVAL").Value = dsAllCalData.Tables(0).Rows(0)("INTERVAL")
              .Parameters("INTERVALUNITCODE").Value = dsAllCalData.Tables(0).Rows(0)("INTERVALUNITCODE")
            End If
          Else
            .Parameters("INTERVAL").Value = dsAllCalData.Tables(0).Rows(0)("INTERVAL")
            .Parameters("INTERVALUNITCODE").Value = dsAllCalData.Tables(0).Rows(0)("INTERVALUNITCODE")
          End If

          If Not (calib.DueCaln Is Nothing) Then
            ' Nothing for a DateTime is DateTime.MinValue, so this test differs from the 1900
            ' marker check below. A due date is only taken from the calibrator when it also has a
            ' complete interval.
            If calib.DueCaln.DueDate <> Nothing Then
              If Not calib.DueCaln.DueDate.Equals(New DateTime(1900, 1, 1)) AndAlso calib.DueCaln.IntervalUnit <> 0 AndAlso calib.DueCaln.DispValue <> 0 Then
                .Parameters("DUEDATE").Value = calib.DueCaln.DueDate.ToShortDateString
              Else
                .Parameters("DUEDATE").Value = dsAllCalData.Tables(0).Rows(0)("DUEDATE")
              End If
            Else
              .Parameters("DUEDATE").Value = dsAllCalData.Tables(0).Rows(0)("DUEDATE")
            End If
          Else
            .Parameters("DUEDATE").Value = dsAllCalData.Tables(0).Rows(0)("DUEDATE")
          End If

          .ExecuteNonQuery()
        End With

        ' GetLastCalCode is read right after the insert, within the same transaction, so it is
        ' expected to return the row just inserted. prevCode keeps the superseded code so
        ' accessibility and documents can be carried over from it.
        Dim prevCode As Integer = calCode
        calCode = Me.GetLastCalCode(connection, transaction)
        Me.UpdateCalibratorAccessibility(prevCode, calCode, connection, transaction)

        'Equates the current collections with that of the newest cal
        Me.CreateDocumentListHistory(prevCode, calCode, Constants.ParentTypes.Calibrator, connection, transaction)
      Else
        ' This branch rewrites the current record in place. Stored values are read first so they
        ' can fill in whatever the calibrator leaves unset.
        Dim dateDummy As New DateTime(1900, 1, 1)
        'Sets the starting Date to a reasonable value
        Dim calDate As DateTime = New DateTime(1900, 1, 1)
        Dim dueDate As DateTime = New DateTime(1900, 1, 1)
        ' Left at 0 when the column is null. The interval checks below treat 0 as "not set".
        Dim interval As Integer
        Dim intervalUnit As Integer
        Dim tracedoc As String = ""


        With Me.cmdGetCalibratorDatesAndInterval
          .Connection = CType(connection, OleDbConnection)
          .Transaction = CType(transaction, OleDbTransaction)
        End With

        Try
          Me.cmdGetCalibratorDatesAndInterval.Parameters("CODE").Value = calCode
          ' Only the first row is read. If no row comes back, every local value stays at its
          ' default.
          reader = Me.cmdGetCalibratorDatesAndInterval.ExecuteReader(CommandBehavior.SingleResult)

          If reader.Read Then
            ' Each column overwrites its default only when it is not DBNull, so null columns stay
            ' "", 1900-01-01 or 0.
            If Not IsDBNull(reader.Item("TRACEDOC")) Then
              tracedoc = reader.Item("TRACEDOC").ToString
            End If
            If Not IsDBNull(reader.Item("CALDATE")) Then
              calDate = CDate(reader.Item("CALDATE"))
            End If
            If Not IsDBNull(reader.Item("DUEDATE")) Then
              dueDate = CDate(reader.Item("DUEDATE"))
            End If
            If Not IsDBNull(reader.Item("INTERVAL")) Then
              interval = CInt(reader.Item("INTERVAL"))
            End If
            If Not IsDBNull(reader.Item("INTERVALUNITCODE")) Then
              intervalUnit = CInt(reader.Item("INTERVALUNITCODE"))
            End If
          End If
        Finally
          ' The reader must be closed before cmdUpdateCalibrator runs, because an OleDb connection
          ' cannot execute another command while a data reader is open on it.
          If Not reader Is Nothing Then reader.Close()
        End Try

        'Overrides the cal values with the calib values
        With Me.cmdUpdateCalibrator
          .Connection = CType(connection, OleDbConnection)
          .Transaction = CType(transaction, OleDbTransaction)
          ' Unlike the insert branch, there is no Trim here, so a whitespace-only certification is
          ' written as is. An empty certification falls back to the stored value, then to DBNull.
          If (Not (calib.Certification Is Nothing)) AndAlso calib.Certification.Length > 0 Then
            .Parameters("TRACEDOC").Value = calib.Certification
          ElseIf tracedoc.Length > 0 Then
            .Parameters("TRACEDOC").Value = tracedoc
          Else
            .Parameters("TRACEDOC").Value = DBNull.Value
          End If
          ' For a BxCalibrator, only its own values are written and stored values are ignored. Any
          ' value that is unset becomes DBNull rather than falling back.
          If TypeOf calib Is PrivoTia.BxCalibrator Then
            If Not CType(calib, PrivoTia.BxCalibrator).CalibrationDate.Equals(New DateTime(1900, 1, 1)) Then
              .Parameters("CALDATE").Value = CType(calib, PrivoTia.BxCalibrator).CalibrationDate.ToShortDateString
            Else
              .Parameters("CALDATE").Value = DBNull.Value
            End If

            If CType(calib, PrivoTia.BxCalibrator).IntervalUnit <> 0 AndAlso CType(calib, PrivoTia.BxCalibrator).Interval <> 0 Then
              .Parameters("INTERVAL").Value = CType(calib, PrivoTia.BxCalibrator).Interval
              .Parameters("INTERVALUNITCODE").Value = CType(calib, PrivoTia.BxCalibrator).IntervalUnit
            Else
              .Parameters("INTERVAL").Value = DBNull.Value
              .Parameters("INTERVALUNITCODE").Value = DBNull.Value
            End If

            ' The due date is kept only when an interval and a unit are also set. For example,
            ' Interval 0 clears DUEDATE even if a due date is present.
            If Not CType(calib, PrivoTia.BxCalibrator).DueDate.Equals(New DateTime(1900, 1, 1)) AndAlso CType(calib, PrivoTia.BxCalibrator).IntervalUnit <> 0 AndAlso CType(calib, PrivoTia.BxCalibrator).Interval <> 0 Then
              .Parameters("DUEDATE").Value = CType(calib, PrivoTia.BxCalibrator).DueDate.ToShortDateString
            Else
              .Parameters("DUEDATE").Value = DBNull.Value
            End If
          Else
            ' For other calibrators with DueCaln, each date is merged with the stored one. When
            ' both are set, the later date wins; when only one is set, that one is used; when
            ' neither is set, DBNull is written.
            If Not calib.DueCaln Is Nothing Then
              ' If both dates are set and the stored CALDATE is equal or later, the stored date
              ' stays. If the stored date is earlier, the calibrator's LastCalnDate replaces it.
              If Not calib.DueCaln.LastCalnDate.Equals(New DateTime(1900, 1, 1)) AndAlso Not calDate.Equals(New DateTime(1900, 1, 1)) Then
                If calDate >= calib.DueCaln.LastCalnDate Then
                  .Parameters("CALDATE").Value = calDate.ToShortDateString
                Else
                  'Takes allways the calform date.
                  .Parameters("CALDATE").Value = calib.DueCaln.LastCalnDate.ToShortDateString
                End If
              ElseIf Not calib.DueCaln.LastCalnDate.Equals(New DateTime(1900, 1, 1)) Then
                .Parameters("CALDATE").Value = calib.DueCaln.LastCalnDate.ToShortDateString
              ElseIf Not calDate.Equals(New DateTime(1900, 1, 1)) Then
                .Parameters("CALDATE").Value = calDate.ToShortDateString
              Else
                .Parameters("CALDATE").Value = DBNull.Value
              End If

              ' Same precedence as CALDATE. Unlike the BxCalibrator path, a due date here does not
              ' require a complete interval.
              If Not calib.DueCaln.DueDate.Equals(New DateTime(1900, 1, 1)) AndAlso Not dueDate.Equals(New DateTime(1900, 1, 1)) Then
                If dueDate >= calib.DueCaln.DueDate Then
                  .Parameters("DUEDATE").Value = dueDate.ToShortDateString
                Else
                  'Takes allways the calform duedate, if the calform dueDate < calib duedate, the calform is obsolete
                  .Parameters("DUEDATE").Value = calib.DueCaln.DueDate.ToShortDateString
                End If
                ' only take the calib date if calform fields are empty and calib fields with values
              ElseIf Not calib.DueCaln.DueDate.Equals(New DateTime(1900, 1, 1)) Then
                .Parameters("DUEDATE").Value = calib.DueCaln.DueDate.ToShortDateString
              ElseIf Not dueDate.Equals(New DateTime(1900, 1, 1)) Then
                .Parameters("DUEDATE").Value = dueDate.ToShortDateString
              Else
                .Parameters("DUEDATE").Value = DBNull.Value
              End If

              ' Interval precedence is: the calibrator's pair if both are nonzero, else the stored
              ' pair if both are nonzero, else DBNull for both.
              If calib.DueCaln.IntervalUnit <> 0 AndAlso calib.DueCaln.DispValue <> 0 Then
                .Parameters("INTERVAL").Value = calib.DueCaln.DispValue
                .Parameters("INTERVALUNITCODE").Value = CType(calib.DueCaln.IntervalUnit, Integer)
              ElseIf intervalUnit <> 0 AndAlso interval <> 0 Then
                .Parameters("INTERVAL").Value = interval
                .Parameters("INTERVALUNITCODE").Value = intervalUnit
              Else
                .Parameters("INTERVAL").Value = DBNull.Value
                .Parameters("INTERVALUNITCODE").Value = DBNull.Value
              End If
            Else
              ' Without DueCaln, the stored values are written back as read, with the 1900 marker
              ' and 0 turned into DBNull. TRACEDOC still follows the certification logic above.
              If Not calDate.Equals(dateDummy) Then
                .Parameters("CALDATE").Value = calDate.ToShortDateString
              Else
                .Parameters("CALDATE").Value = DBNull.Value
              End If

              If intervalUnit <> 0 AndAlso interval <> 0 Then
                .Parameters("INTERVAL").Value = interval
                .Parameters("INTERVALUNITCODE").Value = intervalUnit
              Else
                .Parameters("INTERVAL").Value = DBNull.Value
                .Parameters("INTERVALUNITCODE").Value = DBNull.Value
              End If

              If Not dueDate.Equals(dateDummy) Then
                .Parameters("DUEDATE").Value = dueDate.ToShortDateString
              Else
                .Parameters("DUEDATE").Value = DBNull.Value
              End If
            End If
          End If

          ' The order of assignment does not matter. OleDb binds the positional parameters in the
          ' order of the command's Parameters collection.
          .Parameters("CODE").Value = calCode
          .ExecuteNonQuery()
        End With
      End If
    End If

    dsAllCalData.Dispose()
  End Sub

  ''' <summary>
  ''' Builds one OR-group per IO module. Each group matches rows of the module's type code and the
  ''' given cal model code whose COMMNAME or MODEL equals the module's Model.Model, optionally
  ''' narrowed by manufacturer. With no IO modules, no WHERE clause is added and every joined row is
  ''' returned.
  ''' </summary>
  Private Function GetAllModModelCode(calib As Calibrator, CalModelCode As Integer, connection As IDbConnection, transaction As IDbTransaction) As DataSet
    Dim sSQL As New Text.StringBuilder
    ' Holds parameter values in placeholder order, because the "?" markers are bound by position
    ' when the adapter is built.
    Dim queryParams As New List(Of String)

    'Collects all calibratormodules
    With sSQL
      .Append("SELECT MODULEMODEL.EXTERNALMODULE, MODULEMODEL.MODEL, CALMODMODEL.CALMODELCODE, MODULEMODEL.COMMNAME, MODULEMODEL.CODE, MODULEMODEL.TYPECODE, ")
      .Append("MODULEMODEL.REMOVED, MANUFACTUR.NAME FROM MODULEMODEL INNER JOIN CALMODMODEL ON MODULEMODEL.CODE = CALMODMODEL.MODMODELCODE ")
      .Append("INNER JOIN MANUFACTUR ON MODULEMODEL.MANUFCODE = MANUFACTUR.CODE ")

      Dim ioMod As [Module]
      Dim ioCounter As Integer
      For Each ioMod In calib.IOModules
        ' The type code is MEASUREMENT, plus REFERENCE for a RefSensor or plus WEIGHT for a
        ' Weight. It is embedded in the SQL as an integer literal rather than passed as a
        ' parameter.
        Dim moduleType As Constants.ModuleTypes = Constants.ModuleTypes.MEASUREMENT
        If TypeOf ioMod Is RefSensor Then
          moduleType = CType(moduleType + Constants.ModuleTypes.REFERENCE, Constants.ModuleTypes)
        ElseIf TypeOf ioMod Is Weight Then
          moduleType = CType(moduleType + Constants.ModuleTypes.WEIGHT, Constants.ModuleTypes)
        End If

        If ioCounter = 0 Then
          ' The parentheses balance within each group. AND binds tighter than OR, so the group
          ' means (type AND COMMNAME AND model code) OR (type AND model code AND MODEL), and the
          ' manufacturer clause then applies to both alternatives.
          .Append("WHERE (((MODULEMODEL.TYPECODE = " & CInt(moduleType).ToString & ") AND (MODULEMODEL.COMMNAME = ?")
          ' The same Model.Model value is added twice, once for the COMMNAME placeholder and once
          ' for the MODEL placeholder.
          queryParams.Add(ioMod.Model.Model)
          .Append(") AND (CALMODMODEL.CALMODELCODE = " & CalModelCode.ToString & ")")
          .Append(" OR (MODULEMODEL.TYPECODE = " & CInt(moduleType).ToString & ") AND (CALMODMODEL.CALMODELCODE = " & CalModelCode.ToString & ") AND (MODULEMODEL.MODEL = ?")
          queryParams.Add(ioMod.Model.Model)
          .Append("))")
        Else
          .Append("OR (((MODULEMODEL.TYPECODE = " & CInt(moduleType).ToString & ") AND (MODULEMODEL.COMMNAME = ?")
          queryParams.Add(ioMod.Model.Model)
          .Append(") AND (CALMODMODEL.CALMODELCODE = " & CalModelCode.ToString & ")")
          .Append(" OR (MODULEMODEL.TYPECODE = " & CInt(moduleType).ToString & ") AND (CALMODMODEL.CALMODELCODE = " & CalModelCode.ToString & ") AND (MODULEMODEL.MODEL = ?")
          queryParams.Add(ioMod.Model.Model)
          .Append("))")
        End If

        ' The filter is applied only when both the calibrator and the module have a non-blank
        ' manufacturer. calib must be a CalrModel, otherwise the cast throws InvalidCastException.
        If Not CType(calib, CalrModel).Manufacturer Is Nothing AndAlso CType(calib, CalrModel).Manufacturer.Trim.Length > 0 _
        AndAlso Not ioMod.GetModuleID.Manufacturer Is Nothing AndAlso ioMod.GetModuleID.Manufacturer.Trim.Length > 0 Then
          Dim manfac As String = ioMod.GetModuleID.Manufacturer
          ' The value returned by AdaptManufacturer, not the raw module manufacturer, is compared
          ' with MANUFACTUR.NAME.
          manfac = AdaptManufacturer(manfac, connection, transaction)
          .Append(" AND (MANUFACTUR.NAME = ?")
          queryParams.Add(manfac)
          .Append(") ")
        End If

        ' Closes the outer parenthesis opened by "WHERE (((" or "OR (((", which keeps the groups
        ' independent.
        .Append(") ")
        ioCounter += 1
      Next
    End With

    Dim allCalModuleCode As DataSet = New DataSet
    Dim da As New OleDbDataAdapter(sSQL.ToString, CType(connection, OleDbConnection))
    da.SelectCommand.Transaction = CType(transaction, OleDbTransaction)
    For Each queryParam As String In queryParams
      ' The parameter name is ignored by OleDb, since binding is positional. A Nothing value is
      ' bound as an empty string.
      da.SelectCommand.Parameters.AddWithValue("?", If(queryParam, String.Empty))
    Next
    da.Fill(allCalModuleCode)
    da.Dispose()

    Return allCalModuleCode
  End Function

  ''' <summary>
  ''' Returns the CALMODULE rows whose CODE equals any CODE in the first table of the input. For
  ''' example, codes 4 and 9 give "WHERE CODE = 4 OR CODE = 9". An empty input table adds no WHERE
  ''' clause, so every CALMODULE row is returned.
  ''' </summary>
  Private Function GetAllCalModules(dsAllCalModuleCode As DataSet, connection As IDbConnection, transaction As IDbTransaction) As DataSet
    Dim sSQL As New Text.StringBuilder
    'Collects all calibratormodules
    With sSQL
      .Append("SELECT CALMODULE.* FROM CALMODULE ")

      Dim counter As Integer
      Dim dr As DataRow
      For Each dr In dsAllCalModuleCode.Tables(0).Rows
        If counter = 0 Then
          ' The codes are concatenated as literals through ToString, not bound as parameters.
          .Append("WHERE CODE = " & dr("CODE").ToString)
        Else
          .Append(" OR CODE = " & dr("CODE").ToString)
        End If
        counter += 1
      Next
    End With

    Dim allCalModulesData As DataSet = New DataSet
    Dim da As New OleDbDataAdapter(sSQL.ToString, CType(connection, OleDbConnection))
    da.SelectCommand.Transaction = CType(transaction, OleDbTransaction)
    da.Fill(allCalModulesData)
    da.Dispose()

    Return allCalModulesData
  End Function

  ''' <summary>
  ''' Runs two lookups of rows with ISNEWEST &lt;&gt; 0 by module serial number. The first compares
  ''' ModelID with MODULEMODEL.COMMNAME and the second compares it with MODULEMODEL.MODEL. The
  ''' results are merged into one dataset.
  ''' </summary>
  Private Function GetAllCalModuleCode(calib As Calibrator, connection As IDbConnection, transaction As IDbTransaction) As DataSet
    Dim sSQL As New Text.StringBuilder
    Dim queryParams As New List(Of String)
    Dim ioCounter As Integer
    'Collects all calibratormodules
    With sSQL
      'Takes the serialnbr 
      .Append("SELECT CALMODULE.CODE, CALMODULE.CALMODULECODE, CALMODULE.AUTOMATICSPECS, CALMODULE.SERNO, MODULEMODEL.COMMNAME, CALMODULE.ISNEWEST, MANUFACTUR.NAME ")
      .Append("FROM MODULEMODEL INNER JOIN CALMODULE ON MODULEMODEL.CODE = CALMODULE.MODMODELCODE ")
      .Append("INNER JOIN MANUFACTUR ON MODULEMODEL.MANUFCODE = MANUFACTUR.CODE ")

      Dim ioMod As [Module]
      For Each ioMod In calib.IOModules
        If ioCounter = 0 Then
          ' "WHERE ((" opens one group that the closing parenthesis after the loop ends. Inside
          ' it, AND binds tighter than OR, so each module's serial, model and manufacturer terms
          ' stay together.
          .Append("WHERE ((CALMODULE.SERNO = ?) AND (CALMODULE.ISNEWEST <> 0) AND (MODULEMODEL.COMMNAME = ?) ")
        Else
          .Append("OR (CALMODULE.SERNO = ?) AND (CALMODULE.ISNEWEST <> 0) AND (MODULEMODEL.COMMNAME = ?) ")
        End If
        ' Values are added in placeholder order: serial number, ModelID, then the manufacturer
        ' when that clause is appended.
        queryParams.Add(ioMod.GetModuleID.SerialNumber)
        queryParams.Add(ioMod.GetModuleID.ModelID)

        If Not CType(calib, CalrModel).Manufacturer Is Nothing AndAlso CType(calib, CalrModel).Manufacturer.Trim.Length > 0 _
        AndAlso Not ioMod.GetModuleID.Manufacturer Is Nothing AndAlso ioMod.GetModuleID.Manufacturer.Trim.Length > 0 Then
          Dim manfac As String = ioMod.GetModuleID.Manufacturer
          manfac = AdaptManufacturer(manfac, connection, transaction)
          .Append("AND (MANUFACTUR.NAME = ?) ")
          queryParams.Add(manfac)
        End If

        ioCounter += 1
        Dim serialNbr As String = ioMod.GetModuleID.SerialNumber
      Next

      ' Only closes the group when a WHERE clause was written. With no IO modules, the query
      ' returns every joined row.
      If ioCounter > 0 Then
        .Append(")")
      End If
    End With

    Dim da As New OleDbDataAdapter(sSQL.ToString, CType(connection, OleDbConnection))
    da.SelectCommand.Transaction = CType(transaction, OleDbTransaction)
    For Each queryParam As String In queryParams
      da.SelectCommand.Parameters.AddWithValue("?", If(queryParam, String.Empty))
    Next
    Dim allCalModuleCode As DataSet = New DataSet
    da.Fill(allCalModuleCode)

    ' The builder, parameter list and counter are reset so the second query starts from scratch
    ' with its own placeholder order.
    ioCounter = 0
    sSQL.Remove(0, sSQL.Length)
    queryParams.Clear()
    With sSQL
      'takes the module model
      .Append("SELECT CALMODULE.CODE, CALMODULE.CALMODULECODE, CALMODULE.AUTOMATICSPECS, CALMODULE.SERNO, MODULEMODEL.MODEL, CALMODULE.ISNEWEST, MANUFACTUR.NAME ")
      .Append("FROM MODULEMODEL INNER JOIN CALMODULE ON MODULEMODEL.CODE = CALMODULE.MODMODELCODE ")
      .Append("INNER JOIN MANUFACTUR ON MODULEMODEL.MANUFCODE = MANUFACTUR.CODE ")

      Dim ioMod As [Module]
      For Each ioMod In calib.IOModules
        If ioCounter = 0 Then
          .Append("WHERE ((CALMODULE.SERNO = ?) AND (CALMODULE.ISNEWEST <> 0) AND (MODULEMODEL.MODEL = ?) ")
        Else
          .Append("OR (CALMODULE.SERNO = ?) AND (CALMODULE.ISNEWEST <> 0) AND (MODULEMODEL.MODEL = ?) ")
        End If
        queryParams.Add(ioMod.GetModuleID.SerialNumber)
        queryParams.Add(ioMod.GetModuleID.ModelID)

        If Not CType(calib, CalrModel).Manufacturer Is Nothing AndAlso CType(calib, CalrModel).Manufacturer.Trim.Length > 0 _
        AndAlso Not ioMod.GetModuleID.Manufacturer Is Nothing AndAlso ioMod.GetModuleID.Manufacturer.Trim.Length > 0 Then
          Dim manfac As String = ioMod.GetModuleID.Manufacturer
          manfac = AdaptManufacturer(manfac, connection, transaction)
          .Append("AND (MANUFACTUR.NAME = ?) ")
          queryParams.Add(manfac)
        End If

        ioCounter += 1
        Dim serialNbr As String = ioMod.GetModuleID.SerialNumber
      Next

      If ioCounter > 0 Then
        .Append(")")
      End If
    End With

    Dim da2 As New OleDbDataAdapter(sSQL.ToString, CType(connection, OleDbConnection))
    da2.SelectCommand.Transaction = CType(transaction, OleDbTransaction)
    For Each queryParam As String In queryParams
      da2.SelectCommand.Parameters.AddWithValue("?", If(queryParam, String.Empty))
    Next
    Dim allCalModuleCode2 As DataSet = New DataSet
    da2.Fill(allCalModuleCode2)

    ' Both fills produce a table named "Table". Merge appends the second table's rows and adds its
    ' MODEL column, so each row has either COMMNAME or MODEL null. Because the filled tables have
    ' no primary key, a row matched by both queries appears twice.
    allCalModuleCode.Merge(allCalModuleCode2)

    da2.Dispose()
    da.Dispose()

    Return allCalModuleCode
  End Function

  ''' <summary>
  ''' Carries accessibility from the superseded record to the new one. Exceptions propagate to the
  ''' caller.
  ''' </summary>
  Private Sub UpdateCalibratorAccessibility(curCode As Integer, nNewCode As Integer, connection As IDbConnection, transaction As IDbTransaction)
    Try
      ' NEWCODE and OLDCODE are bound by their position in the command's Parameters collection,
      ' not by name.
      With Me.cmdUpdateCalibratorAccessibility
        .Connection = CType(connection, OleDbConnection)
        .Transaction = CType(transaction, OleDbTransaction)
        .Parameters("NEWCODE").Value = nNewCode
        .Parameters("OLDCODE").Value = curCode
        .ExecuteNonQuery()
      End With
    Catch e As OleDbException
      ' Throw with no argument rethrows the OleDbException with its original stack trace. Other
      ' exception types are not caught here at all.
      Throw
    End Try
  End Sub
#End Region

End Class
