' Saves changes to an in-memory calibrator object to the database, inside the caller's connection
' and transaction. The method loads the stored calibrator row and asks CheckCalDataChanged whether
' anything differs. If GetIfInResult reports true for the current code, a new row is inserted and
' access rights and document history are carried over to it; otherwise the existing row is updated
' in place. After that, every module of the calibrator is written, whether or not the calibrator
' data changed, using lookup datasets that are loaded once before the loop.
Imports BwDbCache
Imports AldeNex
Imports ValtaRa
Imports ValtaRa.Constants
Imports PrivoTia
Imports TalbedexLang
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Partial Public Class DbIOCalibrator
    Inherits Component

#Region "Member data declarations"

#End Region  'Member data declarations

#Region "List of Properties"



#End Region  'List of Properties

#Region "Update Calibrator Data"

    ''' <summary>
    ''' Three keys are resolved up front. CalCode identifies the current stored row and drives the
    ''' select, the result check and the update. CalibCode and CalModelCode go into a new row when
    ''' one is inserted, and CalModelCode is also passed to the module writes. Nothing here commits
    ''' or rolls back the transaction.
    ''' </summary>
    Private Sub UpdateCalibratorDataToDatabase(calib As Calibrator, connection As IDbConnection, transaction As IDbTransaction)

        Dim CalModelCode As Integer = GetCalModelCode(calib, connection, transaction)
        Dim CalCode As Integer = GetCalCodeFromCalID(calib.GetCalibratorID, connection, transaction, Nothing)
        Dim CalibCode As Integer = GetCalibratorCode(calib.GetCalibratorID, connection, transaction)
        Dim reader As IDataReader = Nothing
        Dim CalibData As DataSet = New DataSet()
        Dim Adapter As OleDb.OleDbDataAdapter
        ' The command objects are class members shared across calls. Each use first rebinds them
        ' to this call's connection and transaction; otherwise they would run on whatever
        ' connection an earlier call left on them.
        cmdGetCalibrator.Connection = CType(connection, OleDbConnection)
        cmdGetCalibrator.Transaction = CType(transaction, OleDbTransaction)
        cmdGetCalibrator.Parameters.Item("CODE").Value = CalCode
        Adapter = New OleDb.OleDbDataAdapter
        Adapter.SelectCommand = cmdGetCalibrator
        ' The fill loads the stored row into CalibData. The insert branch copies columns from
        ' Tables(0).Rows(0), so that branch needs the select to return at least one row.
        Adapter.Fill(CalibData)
        Adapter.Dispose()
        ' When CheckCalDataChanged reports no difference, both the insert and the update are
        ' skipped and execution goes straight to the module writes.
        If CheckCalDataChanged(CalibData, calib, CalModelCode, connection, transaction) Then
            If GetIfInResult(CalCode, 0, connection, transaction) Then

                ' cmdUpdateNewestCal runs with the old code before the insert, so its effect on
                ' the existing row is applied before the new row exists.
                cmdUpdateNewestCal.Connection = CType(connection, OleDbConnection)
                cmdUpdateNewestCal.Transaction = CType(transaction, OleDbTransaction)
                cmdUpdateNewestCal.Parameters.Item("CODE").Value = CalCode
                cmdUpdateNewestCal.ExecuteNonQuery()

                cmdInsertCalibrator.Connection = CType(connection, OleDbConnection)
                cmdInsertCalibrator.Transaction = CType(transaction, OleDbTransaction)
                cmdInsertCalibrator.Parameters.Item("CALIBRATORCODE").Value = CalibCode
                cmdInsertCalibrator.Parameters.Item("CALMODELCODE").Value = CalModelCode
                ' The new row starts as a copy of the stored one. ISACTIVE, ASSETNUMBER,
                ' CALIBHIERCODE, PURCHDATE, NOTE and COVERFACT are always taken from the stored
                ' row, and SERNO always comes from the object.
                cmdInsertCalibrator.Parameters.Item("ISACTIVE").Value = CalibData.Tables(0).Rows(0).Item("ISACTIVE")
                cmdInsertCalibrator.Parameters.Item("ASSETNUMBER").Value = CalibData.Tables(0).Rows(0).Item("ASSETNUMBER")
                cmdInsertCalibrator.Parameters.Item("SERNO").Value = calib.SerialNbr
                ' The object's certification is used only if it is non-blank after trimming. A
                ' value made only of spaces keeps the stored TRACEDOC.
                If calib.Certification IsNot Nothing AndAlso calib.Certification.Trim.Length > 0 Then
                    cmdInsertCalibrator.Parameters.Item("TRACEDOC").Value = calib.Certification
                Else
                    cmdInsertCalibrator.Parameters.Item("TRACEDOC").Value = CalibData.Tables(0).Rows(0).Item("TRACEDOC")
                End If
                cmdInsertCalibrator.Parameters.Item("CALIBHIERCODE").Value = CalibData.Tables(0).Rows(0).Item("CALIBHIERCODE")

                cmdInsertCalibrator.Parameters.Item("PURCHDATE").Value = CalibData.Tables(0).Rows(0).Item("PURCHDATE")
                cmdInsertCalibrator.Parameters.Item("NOTE").Value = CalibData.Tables(0).Rows(0).Item("NOTE")
                cmdInsertCalibrator.Parameters.Item("COVERFACT").Value = CalibData.Tables(0).Rows(0).Item("COVERFACT")
                ' Dates are passed as ToShortDateString, which is a string in the current
                ' culture's short format, so the provider has to parse it back into a date.
                If calib.DueCaln IsNot Nothing AndAlso Not calib.DueCaln.LastCalnDate = New Date(1900, 1, 1) Then
                    cmdInsertCalibrator.Parameters.Item("CALDATE").Value = calib.DueCaln.LastCalnDate.ToShortDateString
                Else
                    cmdInsertCalibrator.Parameters.Item("CALDATE").Value = CalibData.Tables(0).Rows(0).Item("CALDATE")
                End If
                ' Interval and unit always move together. For example, a DispValue of 6 with
                ' IntervalUnit 0 fails the test, so both INTERVAL and INTERVALUNITCODE are copied
                ' from the stored row.
                If calib.DueCaln IsNot Nothing AndAlso calib.DueCaln.IntervalUnit <> 0 AndAlso calib.DueCaln.DispValue <> 0 Then
                    cmdInsertCalibrator.Parameters.Item("INTERVAL").Value = calib.DueCaln.DispValue
                    cmdInsertCalibrator.Parameters.Item("INTERVALUNITCODE").Value = CInt(calib.DueCaln.IntervalUnit)
                Else
                    cmdInsertCalibrator.Parameters.Item("INTERVAL").Value = CalibData.Tables(0).Rows(0).Item("INTERVAL")
                    cmdInsertCalibrator.Parameters.Item("INTERVALUNITCODE").Value = CalibData.Tables(0).Rows(0).Item("INTERVALUNITCODE")
                End If


                ' The object's due date is used only when the date itself is set and the object's
                ' interval pair is also non-zero. A due date with a zero interval falls back to
                ' the stored DUEDATE.
                If calib.DueCaln IsNot Nothing AndAlso Not calib.DueCaln.DueDate = Nothing AndAlso Not calib.DueCaln.DueDate() = New Date(1900, 1, 1) AndAlso Not calib.DueCaln.DueDate.Ticks = 0 AndAlso calib.DueCaln.IntervalUnit <> 0 AndAlso calib.DueCaln.DispValue <> 0 Then
                    cmdInsertCalibrator.Parameters.Item("DUEDATE").Value = calib.DueCaln.DueDate.ToShortDateString
                Else
                    cmdInsertCalibrator.Parameters.Item("DUEDATE").Value = CalibData.Tables(0).Rows(0).Item("DUEDATE")

                End If
                cmdInsertCalibrator.ExecuteNonQuery()
                ' The old code is kept as the source for the copies below. CalCode is then
                ' replaced by the new row's code from GetLastCalCode, which must run after the
                ' insert in the same transaction. From here on, the accessibility copy, the
                ' document history and the module writes all target the new row.
                Dim OldCalibCode As Integer = CalCode
                CalCode = GetLastCalCode(connection, transaction)
                UpdateCalibratorAccessibility(OldCalibCode, CalCode, connection, transaction)
                CreateDocumentListHistory(OldCalibCode, CalCode, ParentTypes.CALIBRATOR, connection, transaction)
            Else

                ' These locals start at the placeholder date, zero or an empty string. If the
                ' column is NULL or no row is read, they count as unset in the merge rules below.
                Dim calibdate As Date = New Date(1900, 1, 1)
                Dim duedate As Date = New Date(1900, 1, 1)
                Dim interval As Integer
                Dim intervalunitcode As Integer
                Dim certification As String = ""
                cmdGetCalibratorDatesAndInterval.Connection = CType(connection, OleDbConnection)
                cmdGetCalibratorDatesAndInterval.Transaction = CType(transaction, OleDbTransaction)
                Try
                    cmdGetCalibratorDatesAndInterval.Parameters.Item("CODE").Value = CalCode
                    ' Only the first row is read. The Finally block closes the reader even if a
                    ' read fails, which leaves the connection free for cmdUpdateCalibrator.
                    reader = cmdGetCalibratorDatesAndInterval.ExecuteReader(CommandBehavior.SingleResult)
                    If reader.Read Then
                        If Not IsDBNull(reader.Item("TRACEDOC")) Then certification = reader.Item("TRACEDOC").ToString
                        If Not IsDBNull(reader.Item("CALDATE")) Then calibdate = CType(reader.Item("CALDATE"), Date)
                        If Not IsDBNull(reader.Item("DUEDATE")) Then duedate = CType(reader.Item("DUEDATE"), Date)
                        If Not IsDBNull(reader.Item("INTERVAL")) Then interval = CType(reader.Item("INTERVAL"), Integer)
                        If Not IsDBNull(reader.Item("INTERVALUNITCODE")) Then intervalunitcode = CType(reader.Item("INTERVALUNITCODE"), Integer)
                    End If
                Finally
                    If reader IsNot Nothing Then reader.Close()
                End Try
                cmdUpdateCalibrator.Connection = CType(connection, OleDbConnection)
                cmdUpdateCalibrator.Transaction = CType(transaction, OleDbTransaction)
                ' Unlike the insert path, this check does not trim, so a certification made only
                ' of spaces overwrites the stored value. The order of preference is the object's
                ' value, then the stored value, then NULL.
                If calib.Certification IsNot Nothing AndAlso calib.Certification.Length > 0 Then
                    cmdUpdateCalibrator.Parameters.Item("TRACEDOC").Value = calib.Certification
                ElseIf certification.Length > 0 Then
                    cmdUpdateCalibrator.Parameters.Item("TRACEDOC").Value = certification
                Else
                    cmdUpdateCalibrator.Parameters.Item("TRACEDOC").Value = DBNull.Value
                End If

                ' For a BxCalibrator, date and interval columns come only from the object's own
                ' properties. An unset value clears the column to NULL, and the stored values read
                ' above are not used, except for TRACEDOC.
                If TypeOf calib Is BxCalibrator Then
                    If Not CType(calib, BxCalibrator).CalibrationDate = New Date(1900, 1, 1) AndAlso Not CType(calib, BxCalibrator).CalibrationDate.Ticks = 0 Then
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = CType(calib, BxCalibrator).CalibrationDate.ToShortDateString
                    Else
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = DBNull.Value
                    End If

                    If CType(calib, BxCalibrator).IntervalUnit <> 0 AndAlso CType(calib, BxCalibrator).Interval <> 0 Then
                        cmdUpdateCalibrator.Parameters.Item("INTERVAL").Value = CType(calib, BxCalibrator).Interval
                        cmdUpdateCalibrator.Parameters.Item("INTERVALUNITCODE").Value = CType(calib, BxCalibrator).IntervalUnit
                    Else
                        cmdUpdateCalibrator.Parameters.Item("INTERVAL").Value = DBNull.Value
                        cmdUpdateCalibrator.Parameters.Item("INTERVALUNITCODE").Value = DBNull.Value
                    End If

                    ' As on the insert path, a due date is written only when the interval and its
                    ' unit are both non-zero.
                    If Not CType(calib, BxCalibrator).DueDate = New Date(1900, 1, 1) AndAlso Not CType(calib, BxCalibrator).DueDate.Ticks = 0 AndAlso CType(calib, BxCalibrator).IntervalUnit <> 0 AndAlso CType(calib, BxCalibrator).Interval <> 0 Then
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = CType(calib, BxCalibrator).DueDate.ToShortDateString
                    Else
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = DBNull.Value
                    End If
                ElseIf calib.DueCaln IsNot Nothing Then
                    ' When both dates are set and the stored calibration date is the same as or
                    ' later than the object's LastCalnDate, the stored date is kept. If the
                    ' object's date is later, the first test fails and the second branch writes
                    ' the object's date. If neither date is set, the column becomes NULL.
                    If Not calib.DueCaln.LastCalnDate = New Date(1900, 1, 1) AndAlso Not calibdate = New Date(1900, 1, 1) AndAlso calibdate >= calib.DueCaln.LastCalnDate Then
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = calibdate.ToShortDateString
                    ElseIf Not calib.DueCaln.LastCalnDate = New Date(1900, 1, 1) AndAlso Not calib.DueCaln.LastCalnDate.Ticks = 0 Then
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = calib.DueCaln.LastCalnDate.ToShortDateString
                    ElseIf Not calibdate = New Date(1900, 1, 1) AndAlso Not calibdate.Ticks = 0 Then
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = calibdate.ToShortDateString
                    Else
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = DBNull.Value
                    End If

                    ' The due date follows the same rule as the calibration date: a stored date
                    ' that is the same or later wins, then the object's date, then the stored
                    ' date, then NULL. Here the object's interval is not required.
                    If Not calib.DueCaln.DueDate = New Date(1900, 1, 1) AndAlso Not duedate = New Date(1900, 1, 1) AndAlso duedate >= calib.DueCaln.DueDate Then
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = duedate.ToShortDateString
                    ElseIf Not calib.DueCaln.DueDate = New Date(1900, 1, 1) AndAlso Not calib.DueCaln.DueDate.Ticks = 0 Then
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = calib.DueCaln.DueDate.ToShortDateString
                    ElseIf Not duedate = New Date(1900, 1, 1) AndAlso Not duedate.Ticks = 0 Then
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = duedate.ToShortDateString
                    Else
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = DBNull.Value
                    End If

                    ' The interval pair comes from the object if both values are non-zero,
                    ' otherwise from the stored row if both of its values are non-zero, otherwise
                    ' both columns become NULL.
                    If calib.DueCaln.IntervalUnit <> 0 AndAlso calib.DueCaln.DispValue <> 0 Then
                        cmdUpdateCalibrator.Parameters.Item("INTERVAL").Value = calib.DueCaln.DispValue
                        cmdUpdateCalibrator.Parameters.Item("INTERVALUNITCODE").Value = CInt(calib.DueCaln.IntervalUnit)
                    ElseIf intervalunitcode <> 0 AndAlso interval <> 0 Then
                        cmdUpdateCalibrator.Parameters.Item("INTERVAL").Value = interval
                        cmdUpdateCalibrator.Parameters.Item("INTERVALUNITCODE").Value = intervalunitcode
                    Else
                        cmdUpdateCalibrator.Parameters.Item("INTERVAL").Value = DBNull.Value
                        cmdUpdateCalibrator.Parameters.Item("INTERVALUNITCODE").Value = DBNull.Value
                    End If
                Else
                    ' With no DueCaln on the object, the stored dates and interval are written
                    ' back unchanged, and unset values become NULL. TRACEDOC still follows the
                    ' rule above.
                    If Not calibdate = New Date(1900, 1, 1) AndAlso Not calibdate.Ticks = 0 Then
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = calibdate.ToShortDateString
                    Else
                        cmdUpdateCalibrator.Parameters.Item("CALDATE").Value = DBNull.Value
                    End If

                    If intervalunitcode <> 0 AndAlso interval <> 0 Then
                        cmdUpdateCalibrator.Parameters.Item("INTERVAL").Value = interval
                        cmdUpdateCalibrator.Parameters.Item("INTERVALUNITCODE").Value = intervalunitcode
                    Else
                        cmdUpdateCalibrator.Parameters.Item("INTERVAL").Value = DBNull.Value
                        cmdUpdateCalibrator.Parameters.Item("INTERVALUNITCODE").Value = DBNull.Value
                    End If

                    If Not duedate = New Date(1900, 1, 1) AndAlso Not duedate.Ticks = 0 Then
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = duedate.ToShortDateString
                    Else
                        cmdUpdateCalibrator.Parameters.Item("DUEDATE").Value = DBNull.Value
                    End If
                End If

                ' CODE is the key of the row being updated. On this path it is always the original
                ' CalCode, because only the insert branch replaces it.
                cmdUpdateCalibrator.Parameters.Item("CODE").Value = CalCode
                cmdUpdateCalibrator.ExecuteNonQuery()
            End If

        End If
        CalibData.Dispose()

        ' The module-related lookup datasets are loaded once, before the loop, so the per-module
        ' writes do not query them again.
        Dim AllCalModules As DataSet = GetAllCalModuleCode(calib, connection, transaction)
        Dim AllModuleData As DataSet = GetAllCalModules(AllCalModules, connection, transaction)
        Dim AllModModelData As DataSet = GetAllModModelCode(calib, CalModelCode, connection, transaction)

        Dim htTableName As Hashtable = gethtTableNames()
        Dim AllMeasUnitData As MeasUnitsList = _dbIOQuantity.GetAllMeasUnitData(connection, transaction)
        Dim AllDataAdapters() As DataSet = _dbIOQuantity.GetAllDataAdapters(htTableName, connection, transaction)
        Dim ModuleSpecsSets As DataSet = GetModuleSpecs(AllModuleData, connection, transaction)
        Dim Result As DbIOResult = New DbIOResult
        ' Each module takes one of two write paths, chosen by IsReferenceModelController on its
        ' model. Result is created only to make that check.
        For Each mods As [Module] In calib.IOModules
            If Result.IsReferenceModelController(mods.Model.Model) Then
                ' When _isModuleAdded is Nothing, the return values are discarded. In that case
                ' AddModuleToDatabase also receives Nothing for every lookup dataset, so the sets
                ' loaded above go unused. When the list exists, each call's return value is
                ' appended in module order.
                If _isModuleAdded Is Nothing Then
                    AddModuleAsCalibratorToDatabase(mods, connection, transaction)
                Else
                    _isModuleAdded.Add(AddModuleAsCalibratorToDatabase(mods, connection, transaction))
                End If

            Else
                If _isModuleAdded Is Nothing Then
                    AddModuleToDatabase(mods, CalModelCode, CalCode, connection, transaction, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                Else
                    _isModuleAdded.Add(AddModuleToDatabase(mods, CalModelCode, CalCode, connection, transaction, AllCalModules, AllModuleData, AllModModelData, AllMeasUnitData, AllDataAdapters, ModuleSpecsSets, Nothing))
                End If

            End If
        Next

    End Sub

#End Region  'Update Calibrator Data


End Class
