' Looks up the database codes of calibrator models and module models, reads single values such as
' the last calibrator and module codes and a module model's external flag, and decides whether a
' calibrator's stored row differs from the in-memory calibrator. Each database step reuses a
' command object held as a field, first pointing it at the caller's connection and transaction,
' which must be OleDb types for the casts to succeed. Module lookups can run against a preloaded
' DataSet instead of querying row by row, and IsExternal can use the same kind of DataSet. A model
' found with its removed flag set is un-removed in the database before its code is returned.
' CheckCalDataChanged also writes a row to _LogRows through CreateLogRow for each certification,
' calibration date, due date or interval difference it detects.
Option Strict On
Option Explicit On

Imports ValtaRa
Imports PrivoTia
Imports TalbedexLang.LanguageStrings
Imports AldeNex
Imports System.Data.OleDb
Imports BwDbCache


Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component



    ''' <summary> Gets the CalModelCode for the given Calibrator ID </summary>
    Public Function GetCalModelCode(ByVal calibId As Calibrator, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        ' The reader is declared outside the Try so the Catch can close it if a later step fails.
        Dim dataReader As IDataReader = Nothing
        ' Stays 0 when no row is found or CODE is null, so 0 means "no model code".
        Dim dbsyscode As Integer = 0

        'for getting the removed flag
        Dim removed As Boolean = False 'set false as default; is not expected to be null

        Try

            ' A null or blank manufacturer selects the model-only query, so any manufacturer's row
            ' with that model can match.
            If CType(calibId, CalrModel).Manufacturer IsNot Nothing AndAlso
               CType(calibId, CalrModel).Manufacturer.Trim().Length > 0 Then
                ' The adapted manufacturer replaces the value on the caller's calibrator object,
                ' so the change outlives this call.
                CType(calibId, CalrModel).Manufacturer = AdaptManufacturer(CType(calibId, CalrModel).Manufacturer, connection, transaction)

                ' The command is a field shared by every call, so its parameters, connection and
                ' transaction are set afresh each time.
                AldeNex.Helpers.ClearParameters(Me.cmdGetCalModelCodeUsingManufacturer.Parameters)
                ' DirectCast throws InvalidCastException if the caller passes a non-OleDb
                ' connection or transaction.
                Me.cmdGetCalModelCodeUsingManufacturer.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
                Me.cmdGetCalModelCodeUsingManufacturer.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)
                Me.cmdGetCalModelCodeUsingManufacturer.Parameters("NAME").Value = CType(calibId, CalrModel).Manufacturer
                Me.cmdGetCalModelCodeUsingManufacturer.Parameters("MODEL").Value = CType(calibId, CalrModel).Model
                dataReader = Me.cmdGetCalModelCodeUsingManufacturer.ExecuteReader(CommandBehavior.SingleResult)
            Else
                AldeNex.Helpers.ClearParameters(Me.cmdGetCalModelCode.Parameters)
                Me.cmdGetCalModelCode.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
                Me.cmdGetCalModelCode.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)
                Me.cmdGetCalModelCode.Parameters("MODEL").Value =
                        CType(calibId, CalrModel).Model
                dataReader = Me.cmdGetCalModelCode.ExecuteReader(CommandBehavior.SingleResult)
            End If

            ' Only the first returned row is used; a null REMOVED is taken as not removed.
            If dataReader.Read() Then
                If Not IsDBNull(dataReader("REMOVED")) Then
                    removed = CBool(dataReader("REMOVED"))
                End If
                If Not IsDBNull(dataReader("CODE")) Then
                    dbsyscode = CInt(dataReader("CODE"))
                End If
            End If
            ' The reader is closed before the update runs, since that update uses the same
            ' connection.
            dataReader.Close()

            ' A found but removed model is reactivated so the returned code points at a record in
            ' use again.
            If dbsyscode <> 0 And removed Then
                'set removed flag False
                Me.cmdUpdateRemovedCalibratorModel.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
                Me.cmdUpdateRemovedCalibratorModel.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)
                Me.cmdUpdateRemovedCalibratorModel.Parameters("CODE").Value = dbsyscode
                Me.cmdUpdateRemovedCalibratorModel.ExecuteNonQuery()
            End If

            Return dbsyscode
        Catch ex As Exception
            ' Closes the reader on failure, then rethrows with the original stack trace.
            If Not (dataReader Is Nothing) Then
                dataReader.Close()
            End If
            Throw
        End Try

    End Function

    ''' <summary> Gets the Module Model code for the given Module.
    ''' If not found create a new Module model code in the database</summary>
    ''' <param name="calmod">The Module </param>
    ''' <returns>The ModuleModel code </returns>
    Private Function GetModModelCode(ByVal calmod As [Module],
                                     ByVal CalModelCode As Integer,
                                     ByVal connection As IDbConnection,
                                     ByVal transaction As IDbTransaction,
                                     Optional ByVal dsAllModModelCode As DataSet = Nothing) As Integer

        Dim dataReader As IDataReader = Nothing
        Dim dbsyscode As Integer = 0 'for setting the dbSysCode

        'for getting the removed flag
        Dim removed As Boolean = False 'set false as default; is not expected to be null

        Try

            ' Type code used in the lookup: RefSensor gives REFERENCE, Weight gives weight, and
            ' every other module type stays UNDEFINED.
            Dim cod As Constants.ModuleTypes = Constants.ModuleTypes.UNDEFINED 'The code of the main (calculated) Module type e.g. UserSensor
            If TypeOf calmod Is RefSensor Then
                cod = Constants.ModuleTypes.REFERENCE
            ElseIf TypeOf calmod Is Weight Then
                cod = Constants.ModuleTypes.weight
            End If

            ' With a preloaded DataSet, the first table is scanned in memory and no select query
            ' is run.
            If dsAllModModelCode IsNot Nothing Then
                Dim dt As DataTable
                Dim dr As DataRow
                dt = dsAllModModelCode.Tables(0)

                ' In this branch the manufacturer is adapted even when null or blank, unlike the
                ' query branch, which adapts only a non-blank one.
                calmod.Model.Manufacturer = AdaptManufacturer(calmod.Model.Manufacturer, connection, transaction)

                For Each dr In dt.Rows
                    ' A row matches when the manufacturer and type code match and either
                    ' COMMNAME or MODEL matches together with CALMODELCODE. A null or blank
                    ' manufacturer matches any NAME. The first matching row wins.
                    If ((calmod.Model.Manufacturer IsNot Nothing AndAlso calmod.Model.Manufacturer.Trim().Length > 0 AndAlso dr.Item("NAME").ToString() = calmod.Model.Manufacturer) Or
                       calmod.Model.Manufacturer Is Nothing Or
                       (calmod.Model.Manufacturer IsNot Nothing AndAlso calmod.Model.Manufacturer.Trim().Length = 0)) AndAlso
                       CInt(dr.Item("TYPECODE")) = CInt(cod) AndAlso
                       ((dr.Item("COMMNAME").ToString() = calmod.Model.Model.ToString() And
                       dr.Item("CALMODELCODE").ToString() = CalModelCode.ToString()) _
                       Or (dr.Item("MODEL").ToString() = calmod.Model.Model.ToString() And
                       dr.Item("CALMODELCODE").ToString() = CalModelCode.ToString())) Then
                        ' CInt on a null CODE in a matching row throws InvalidCastException, which
                        ' the Catch rethrows.
                        dbsyscode = CInt(dr.Item("CODE"))
                        ' A null REMOVED is taken as not removed, as in the reader branch.
                        If Not IsDBNull(dr.Item("REMOVED")) Then
                            removed = CType(dr.Item("REMOVED"), Boolean)
                        End If
                        Exit For
                    End If
                Next
            Else
                If calmod.Model.Manufacturer IsNot Nothing AndAlso
                    calmod.Model.Manufacturer.Trim.Length > 0 Then
                    calmod.Model.Manufacturer = AdaptManufacturer(calmod.Model.Manufacturer, connection, transaction)

                    AldeNex.Helpers.ClearParameters(Me.cmdGetModModelCodeUsingManufacturer.Parameters)
                    Me.cmdGetModModelCodeUsingManufacturer.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
                    Me.cmdGetModModelCodeUsingManufacturer.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)
                    ' The same model text goes to COMMNAME and MODEL, and each code is supplied
                    ' twice, because OleDb binds parameters by position, so each placeholder needs
                    ' its own value.
                    Me.cmdGetModModelCodeUsingManufacturer.Parameters("COMMNAME").Value =
                            calmod.Model.Model.ToString()
                    Me.cmdGetModModelCodeUsingManufacturer.Parameters("NAME").Value =
                            calmod.Model.Manufacturer.ToString()
                    Me.cmdGetModModelCodeUsingManufacturer.Parameters("MODEL").Value =
                            calmod.Model.Model.ToString()
                    Me.cmdGetModModelCodeUsingManufacturer.Parameters("CALMODELCODE").Value =
                            CalModelCode
                    Me.cmdGetModModelCodeUsingManufacturer.Parameters("CALMODELCODE1").Value =
                            CalModelCode
                    Me.cmdGetModModelCodeUsingManufacturer.Parameters("TYPECODE").Value = CInt(cod)
                    Me.cmdGetModModelCodeUsingManufacturer.Parameters("TYPECODE1").Value = CInt(cod)
                    dataReader = Me.cmdGetModModelCodeUsingManufacturer.ExecuteReader(CommandBehavior.SingleResult)
                Else
                    ' Without a manufacturer no NAME filter is set, matching the scan branch where
                    ' a null or blank manufacturer matches any NAME.
                    AldeNex.Helpers.ClearParameters(Me.cmdGetModModelCode.Parameters)
                    Me.cmdGetModModelCode.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
                    Me.cmdGetModModelCode.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)
                    Me.cmdGetModModelCode.Parameters("COMMNAME").Value =
                            calmod.Model.Model.ToString()
                    Me.cmdGetModModelCode.Parameters("MODEL").Value =
                            calmod.Model.Model.ToString()
                    Me.cmdGetModModelCode.Parameters("CALMODELCODE").Value =
                            CalModelCode
                    Me.cmdGetModModelCode.Parameters("CALMODELCODE1").Value =
                            CalModelCode
                    Me.cmdGetModModelCode.Parameters("TYPECODE").Value = CInt(cod)
                    Me.cmdGetModModelCode.Parameters("TYPECODE1").Value = CInt(cod)
                    dataReader = Me.cmdGetModModelCode.ExecuteReader(CommandBehavior.SingleResult)
                End If
                ' Only the first row counts; null REMOVED or CODE leaves the defaults False and 0.
                If dataReader.Read() Then
                    If Not IsDBNull(dataReader("REMOVED")) Then
                        removed = CBool(dataReader("REMOVED"))
                    End If
                    If Not IsDBNull(dataReader("CODE")) Then
                        dbsyscode = CInt(dataReader("CODE"))
                    End If
                End If
                dataReader.Close()
            End If

            ' Only the database row is updated; in the DataSet branch the row in dsAllModModelCode
            ' keeps its REMOVED value.
            If dbsyscode <> 0 And removed Then
                'set removed flag False
                Me.cmdUpdateRemovedModuleModel.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
                Me.cmdUpdateRemovedModuleModel.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)
                Me.cmdUpdateRemovedModuleModel.Parameters("CODE").Value = dbsyscode
                Me.cmdUpdateRemovedModuleModel.ExecuteNonQuery()
            End If

            Return dbsyscode
        Catch ex As Exception
            If Not (dataReader Is Nothing) Then
                dataReader.Close()
            End If
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the command's scalar as an Integer, or 0 when it returns no row or anything fails,
    ''' including a DBNull result that CInt cannot convert, so 0 does not tell an empty table from
    ''' an error.
    ''' </summary>
    Private Function GetLastCalCode(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Try
            Me.cmdGetLastCalCode.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
            Me.cmdGetLastCalCode.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)

            Dim res As Object = Nothing
            res = Me.cmdGetLastCalCode.ExecuteScalar

            If (res Is Nothing) Then
                Return 0
            Else
                Return CInt(res)
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetLastCalCode with the module command: no row or any exception yields 0.
    ''' </summary>
    Private Function GetLastModCode(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Try
            Me.cmdGetLastModCode.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
            Me.cmdGetLastModCode.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)

            Dim res As Object = Nothing
            res = Me.cmdGetLastModCode.ExecuteScalar

            If (res Is Nothing) Then
                Return 0
            Else
                Return CInt(res)
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

#Region " Methods "

    ''' <summary>
    ''' Checks whether the module model is set to external module
    ''' </summary>
    ''' <returns>True if the cal mod model is set to external module</returns>
    Function IsExternal(ByVal ModModelCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction,
                               Optional ByVal dsAllModModelCode As DataSet = Nothing) As Boolean
        Try
            ' With a DataSet, CODE is compared as text and a missing code gives False without
            ' querying.
            If dsAllModModelCode IsNot Nothing Then
                Dim dt As DataTable
                Dim dr As DataRow
                Dim externalmodule As Boolean = False
                dt = dsAllModModelCode.Tables(0)
                For Each dr In dt.Rows
                    If dr.Item("CODE").ToString() = ModModelCode.ToString() Then
                        ' A null EXTERNALMODULE makes CType throw, which the general Catch turns
                        ' into False.
                        externalmodule = CType(dr.Item("EXTERNALMODULE"), Boolean)
                        Exit For
                    End If
                Next
                Return externalmodule
            End If

            'otherwise
            AldeNex.Helpers.ClearParameters(Me.cmdGetExternal.Parameters)
            Me.cmdGetExternal.Connection = DirectCast(connection, System.Data.OleDb.OleDbConnection)
            Me.cmdGetExternal.Transaction = DirectCast(transaction, System.Data.OleDb.OleDbTransaction)
            Me.cmdGetExternal.Parameters("CODE").Value = ModModelCode
            Dim res As Object = Nothing


            ' No row returns Nothing and gives False; a DBNull makes CBool throw and also ends as
            ' False.
            res = Me.cmdGetExternal.ExecuteScalar

            If (res Is Nothing) Then
                Return False
            Else
                Return CBool(res)
            End If

        Catch ex As OleDbException
            ' Database errors go back to the caller, while other exceptions, such as failed casts,
            ' just give False; this Catch must stay before the general one to take effect.
            Throw
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares the first row of the first table in ds with calib and returns True if anything that
    ''' should be saved differs. Model code and serial number differences return at once without
    ''' logging; the remaining checks log each difference through CreateLogRow before the result is
    ''' returned.
    ''' </summary>
    Private Function CheckCalDataChanged(ByVal ds As System.Data.DataSet, ByVal calib As Calibrator, ByVal CalModelCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        Dim retVal As Boolean = False

        ' Compared as text: stored "12" against code 12 counts as equal. A null CALMODELCODE or
        ' SERNO makes CStr throw, and this is outside any Try, so the exception reaches the
        ' caller.
        If CStr(ds.Tables(0).Rows(0)("CALMODELCODE")) <> CalModelCode.ToString Then
            Return True
        End If

        If CStr(ds.Tables(0).Rows(0)("SERNO")) <> calib.SerialNbr Then
            Return True
        End If

        ' AndAlso binds tighter than Or, so this reads (stored value present and different) Or
        ' (stored value null), both needing a non-empty certification; a null or empty
        ' certification never counts as a change.
        If Not (IsDBNull(ds.Tables(0).Rows(0)("TRACEDOC"))) AndAlso calib.Certification IsNot Nothing AndAlso calib.Certification.Length > 0 AndAlso
                        ds.Tables(0).Rows(0)("TRACEDOC").ToString <> calib.Certification Or
                        IsDBNull(ds.Tables(0).Rows(0)("TRACEDOC")) AndAlso calib.Certification IsNot Nothing AndAlso calib.Certification.Length > 0 Then

            ' DBNull.ToString gives an empty string, so a null stored TRACEDOC is logged as an
            ' empty old value.
            CreateLogRow(Me._LogRows, "TRACEDOC", "CALIBRATOR", _
                        "CALIBRATOR", _
                        CType(calib, CalrModel).Model & "-" & calib.SerialNbr, _
                        ds.Tables(0).Rows(0)("TRACEDOC").ToString, _
                        calib.Certification)

            retVal = True
        End If

        ' The Bx checks return True at the first difference and write no log rows; 1900-01-01 and
        ' 0 are treated as unset and skipped.
        If TypeOf calib Is BxCalibrator Then

            'Bx calibrator has date/interval and due date, not DueCaln
            Try
                ' The check is on text, so the stored value is equal only if it renders exactly
                ' like ToShortDateString in the current culture.
                If Not DirectCast(calib, BxCalibrator).CalibrationDate.Equals(New System.DateTime(1900, 1, 1)) AndAlso
                CStr(ds.Tables(0).Rows(0)("CALDATE")) <> DirectCast(calib, BxCalibrator).CalibrationDate.ToShortDateString Then
                    Return True
                End If

                If DirectCast(calib, BxCalibrator).Interval <> 0 AndAlso
                CStr(ds.Tables(0).Rows(0)("INTERVAL")) <> DirectCast(calib, BxCalibrator).Interval.ToString Then
                    Return True
                End If

                If DirectCast(calib, BxCalibrator).IntervalUnit <> 0 AndAlso
                CStr(ds.Tables(0).Rows(0)("INTERVALUNITCODE")) <> DirectCast(calib, BxCalibrator).IntervalUnit.ToString Then
                    Return True
                End If

                ' The due date is compared only when an interval and its unit are also set.
                If Not DirectCast(calib, BxCalibrator).DueDate.Equals(New System.DateTime(1900, 1, 1)) AndAlso
                DirectCast(calib, BxCalibrator).IntervalUnit <> 0 AndAlso DirectCast(calib, BxCalibrator).Interval <> 0 AndAlso
                CStr(ds.Tables(0).Rows(0)("DUEDATE")) <> DirectCast(calib, BxCalibrator).DueDate.ToShortDateString Then

                    Return True
                End If
            Catch ex As Exception
                ' Any failure, such as CStr on a null column, forces True so the record is saved.
                Return True 'return True to force saving
            End Try
        Else

            ' Without DueCaln no date or interval check runs, and the result rests on the
            ' certification check alone.
            If Not calib.DueCaln Is Nothing Then

                ' A change is counted only when the in-memory date is later than the stored one;
                ' an equal or earlier date is left alone.
                If Not calib.DueCaln.LastCalnDate.Equals(New System.DateTime(1900, 1, 1)) AndAlso
                Not IsDBNull(ds.Tables(0).Rows(0)("CALDATE")) AndAlso
                CDate(ds.Tables(0).Rows(0)("CALDATE")) < calib.DueCaln.LastCalnDate Then

                    CreateLogRow(Me._LogRows, "CALDATE", "CALIBRATOR", _
                                "CALIBRATOR", _
                                CType(calib, CalrModel).Model & "-" & calib.SerialNbr, _
                                CDate(ds.Tables(0).Rows(0)("CALDATE")).ToShortDateString, _
                                calib.DueCaln.LastCalnDate.ToShortDateString)

                    retVal = True

                    'could be removed
                ElseIf IsDBNull(ds.Tables(0).Rows(0)("CALDATE")) Then

                    ' A null stored date with a set in-memory date is logged with an empty old
                    ' value.
                    If Not calib.DueCaln.LastCalnDate.Equals(New System.DateTime(1900, 1, 1)) Then
                        CreateLogRow(Me._LogRows, "CALDATE", "CALIBRATOR", _
                                 "CALIBRATOR", _
                                 CType(calib, CalrModel).Model & "-" & calib.SerialNbr, _
                                 "", _
                                 calib.DueCaln.LastCalnDate.ToShortDateString)

                        retVal = True
                    End If
                End If

                ' Same rule as the calibration date, but the due date also needs a defined
                ' interval unit and a non-zero DispValue to count.
                If Not calib.DueCaln.DueDate.Equals(New System.DateTime(1900, 1, 1)) AndAlso
                calib.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso
                calib.DueCaln.DispValue <> 0 AndAlso
                Not IsDBNull(ds.Tables(0).Rows(0)("DUEDATE")) AndAlso
                CDate(ds.Tables(0).Rows(0)("DUEDATE")) < calib.DueCaln.DueDate Then

                    CreateLogRow(Me._LogRows, "DUEDATE", "CALIBRATOR", _
                            "CALIBRATOR", _
                            CType(calib, CalrModel).Model & "-" & calib.SerialNbr, _
                            CDate(ds.Tables(0).Rows(0)("DUEDATE")).ToShortDateString, _
                            calib.DueCaln.DueDate.ToShortDateString)

                    retVal = True

                ElseIf IsDBNull(ds.Tables(0).Rows(0)("DUEDATE")) Then

                    If Not calib.DueCaln.DueDate.Equals(New System.DateTime(1900, 1, 1)) AndAlso
                            calib.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso
                            calib.DueCaln.DispValue <> 0 Then

                        CreateLogRow(Me._LogRows, "DUEDATE", "CALIBRATOR", _
                             "CALIBRATOR", _
                             CType(calib, CalrModel).Model & "-" & calib.SerialNbr, _
                             "", _
                             calib.DueCaln.DueDate.ToShortDateString)

                        retVal = True
                    End If
                End If

                ' The unit is compared as its integer text: stored "5" equals a unit whose enum
                ' value is 5. The value side is checked only when DispValue is non-zero, and
                ' either stored column being null skips its side.
                If (calib.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso
                    Not IsDBNull(ds.Tables(0).Rows(0)("INTERVALUNITCODE")) AndAlso
                    CStr(ds.Tables(0).Rows(0)("INTERVALUNITCODE")) <> CInt(calib.DueCaln.IntervalUnit).ToString) Or
                   (calib.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso calib.DueCaln.DispValue <> 0 AndAlso
                    Not IsDBNull(ds.Tables(0).Rows(0)("INTERVAL")) AndAlso
                    CStr(ds.Tables(0).Rows(0)("INTERVAL")) <> calib.DueCaln.DispValue.ToString) Then

                    ' The old unit symbol is looked up with the caller's connection and
                    ' transaction; the new one uses the GetMeasUnitData overload without them.
                    CreateLogRow(Me._LogRows, "INTERVAL", "CALIBRATOR", _
                            "CALIBRATOR", _
                            CType(calib, CalrModel).Model & "-" & calib.SerialNbr, _
                            ds.Tables(0).Rows(0)("INTERVAL").ToString() & " " & _
                                    If(IsDBNull(ds.Tables(0).Rows(0)("INTERVALUNITCODE")), "", _dbIOQuantity.GetMeasUnitData(CInt(ds.Tables(0).Rows(0)("INTERVALUNITCODE")), connection, transaction).Symbol), _
                            calib.DueCaln.DispValue.ToString & " " & _
                                    _dbIOQuantity.GetMeasUnitData(CInt(calib.DueCaln.IntervalUnit)).Symbol)

                    retVal = True

                ElseIf (IsDBNull(ds.Tables(0).Rows(0)("INTERVAL")) Or
                        IsDBNull(ds.Tables(0).Rows(0)("INTERVALUNITCODE"))) AndAlso _
                    calib.DueCaln.IntervalUnit <> Constants.Units.UNDEFINED AndAlso _
                    calib.DueCaln.DispValue <> 0 Then

                    CreateLogRow(Me._LogRows, "INTERVAL", "CALIBRATOR", _
                         "CALIBRATOR", _
                         CType(calib, CalrModel).Model & "-" & calib.SerialNbr, _
                         "", _
                         calib.DueCaln.DispValue.ToString & " " & _
                                 _dbIOQuantity.GetMeasUnitData(CInt(calib.DueCaln.IntervalUnit)).Symbol)

                    retVal = True
                End If
            End If

            ' Non-Bx result: True if any certification, date or interval difference was logged.
            Return retVal
        End If

        ' The Bx branch ends here when no compared field differed; only the certification
        ' check decides the result.
        Return retVal
    End Function

#End Region

End Class
