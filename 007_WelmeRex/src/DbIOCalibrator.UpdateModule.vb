' Moves a module downloaded from a calibrator into the CALMODULE table and into its linked
' DOCUMENTS, spec-range and accessibility rows, all on the caller's connection and transaction.
' UpdateModuleDataToDatabase finds the stored module row and its model code, then asks
' CheckModDataChanged whether the download differs. If it does, the method either inserts a new
' newest row that supersedes the old one or updates the existing row in place. When a new row is
' inserted, its code goes with the old one to UpdateCalibratorModuleAccessibility,
' CreateDocumentListHistory and the spec-range helpers, so that dependent rows follow the new
' version. The command members are reused across calls, so each method rebinds them to the passed
' connection and transaction before running them.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Strings

Imports BwDbCache
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa
Imports ValtaRa.Constants
Imports PrivoTia
Imports System.Text
Imports System.Data.OleDb
Imports WelmeRex.CalibratorWS

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region "Command declarations"

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Keeps a document history when a parent row is superseded. It reads every DOCUMENTS row under
    ''' fromCode with the given type, re-points all of them to toCode, then inserts new rows built
    ''' from the values read, whose PARENTCODE is still fromCode. Example: two documents under 12
    ''' with toCode 40 leave both originals under 40 and two new rows under 12. The select, move and
    ''' inserts must run in this order, because the inserts are built from the list read before the
    ''' move.
    ''' </summary>
    Public Shared Sub CreateDocumentListHistory(fromCode As Integer, toCode As Integer, parentTypeCode As ValtaRa.Constants.ParentTypes, connection As System.Data.IDbConnection, transaction As System.Data.IDbTransaction)
        Dim docs As ValleRo.RenleRo.DocumentLink() = Nothing
        Dim cmdSelectDoc As System.Data.OleDb.OleDbCommand = Nothing
        Dim cmdSelectDocCmd As New System.Text.StringBuilder
        With cmdSelectDocCmd
            ' The SELECT and the UPDATE below use the same two criteria, so the list read here is
            ' exactly the set of rows that gets moved.
            .Append("SELECT CODE, PARENTCODE, PARENTTYPECODE, DESCRIPTION, NAME, SENDTOCALIBRATOR, FILESTOREDINDATABASE ")
            .Append("FROM DOCUMENTS ")
            .Append("WHERE PARENTCODE = ")
            .Append(fromCode)
            .Append(" AND PARENTTYPECODE = ")
            .Append(parentTypeCode)
        End With

        Dim dataReader As OleDbDataReader = Nothing
        Try
            ' The reader runs on the caller's transaction, so it sees rows that this transaction
            ' has already written.
            cmdSelectDoc = New System.Data.OleDb.OleDbCommand(cmdSelectDocCmd.ToString, connection, transaction)
            dataReader = cmdSelectDoc.ExecuteReader(CommandBehavior.SingleResult)

            Dim alDocs As New ArrayList
            While dataReader.Read
                ' Each row becomes one DocumentLink. The CBool casts on the two flag columns
                ' require those columns to be non-null.
                Dim doc As New ValleRo.RenleRo.DocumentLink("", CInt(dataReader("CODE")))
                doc.DbCode = CInt(dataReader("CODE"))
                doc.ParentCode = CInt(dataReader("PARENTCODE"))
                doc.ParentType = CInt(dataReader("PARENTTYPECODE"))
                doc.Description = dataReader("DESCRIPTION").ToString
                doc.Name = dataReader("NAME").ToString
                doc.SendToCalibrator = CBool(dataReader("SENDTOCALIBRATOR"))
                doc.FileStoredInDatabase = CBool(dataReader("FILESTOREDINDATABASE"))
                alDocs.Add(doc)
            End While

            ' The reader is closed on success before the UPDATE runs on the same connection. On
            ' failure, the Catch closes it and disposes the command before rethrowing.
            dataReader.Close()
            cmdSelectDoc.Dispose()

            ' ToArray with the element type gives a typed DocumentLink array. No rows gives a
            ' zero-length array, and the insert block below is then skipped.
            docs = CType(alDocs.ToArray(GetType(ValleRo.RenleRo.DocumentLink)), ValleRo.RenleRo.DocumentLink())
        Catch exc As Exception
            If Not cmdSelectDoc Is Nothing Then cmdSelectDoc.Dispose()
            If Not dataReader Is Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
            Throw
        End Try

        'update parentcode for new calModuleCode 
        Dim cmdUpdate As New System.Text.StringBuilder
        Dim cmd As System.Data.IDbCommand = Nothing
        With cmdUpdate
            ' Moves every matching document to toCode. After this, the only rows under fromCode
            ' are the ones inserted next.
            .Append(" UPDATE DOCUMENTS SET PARENTCODE = " & toCode & "")
            .Append(" WHERE PARENTCODE = " & fromCode & "")
            .Append(" AND PARENTTYPECODE = " & CInt(parentTypeCode) & "")
        End With

        ' An OleDbException from the move is passed on to the caller.
        Try
            cmd = New System.Data.OleDb.OleDbCommand(cmdUpdate.ToString, connection, transaction)
            cmd.ExecuteNonQuery()
        Catch exp As System.Data.OleDb.OleDbException
            Throw
        Finally
            cmd.Dispose()
        End Try

        'for calModule history
        If docs.Length > 0 Then
            ' One command is prepared once and executed for each document; only the parameter
            ' values change between runs.
            Dim cmdInsertDoc As New System.Data.OleDb.OleDbCommand
            cmdInsertDoc.CommandText = "INSERT INTO DOCUMENTS (PARENTCODE, PARENTTYPECODE, NAME, DESCRIPTION, SENDTOCALIBRATOR, STOREDFILE, FILESTOREDINDATABASE) VALUES (?,?,?,?,?,?,?)"
            ' OleDb parameters are positional (?), so their order must match the column list in
            ' the INSERT text. The names are used only to set the values below.
            cmdInsertDoc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() _
                {New System.Data.OleDb.OleDbParameter("PARENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "PARENTCODE"), _
                 New System.Data.OleDb.OleDbParameter("PARENTTYPECODE", System.Data.OleDb.OleDbType.Integer, 4, "PARENTTYPECODE"), _
                 New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 512, "NAME"), _
                 New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 512, "DESCRIPTION"), _
                 New System.Data.OleDb.OleDbParameter("SENDTOCALIBRATOR", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "SENDTOCALIBRATOR"), _
                 New System.Data.OleDb.OleDbParameter("STOREDFILE", System.Data.OleDb.OleDbType.Binary, System.Int32.MaxValue, "STOREDFILE"), _
                 New System.Data.OleDb.OleDbParameter("FILESTOREDINDATABASE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "FILESTOREDINDATABASE")})

            ' The command gets the caller's connection and transaction, so the inserted rows
            ' commit or roll back together with the move above.
            cmdInsertDoc.Connection = CType(connection, System.Data.OleDb.OleDbConnection)
            cmdInsertDoc.Transaction = CType(transaction, System.Data.OleDb.OleDbTransaction)

            For Each doc In docs
                ' ParentCode still holds fromCode as it was read before the move. That is why each
                ' insert leaves a row with the old parent.
                cmdInsertDoc.Parameters("PARENTCODE").Value = doc.ParentCode
                cmdInsertDoc.Parameters("PARENTTYPECODE").Value = doc.ParentType
                cmdInsertDoc.Parameters("NAME").Value = doc.Name
                cmdInsertDoc.Parameters("DESCRIPTION").Value = doc.Description
                cmdInsertDoc.Parameters("SENDTOCALIBRATOR").Value = doc.SendToCalibrator
                cmdInsertDoc.Parameters("STOREDFILE").Value = doc.FileToStore
                cmdInsertDoc.Parameters("FILESTOREDINDATABASE").Value = doc.FileStoredInDatabase
                cmdInsertDoc.ExecuteNonQuery()
            Next

            cmdInsertDoc.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Writes one downloaded module into CALMODULE. If CheckModDataChanged reports a difference, it
    ''' either inserts a new newest row or updates the current row in place, merging calibrator
    ''' values with stored ones. If nothing changed, it only refreshes spec ranges when the stored
    ''' AUTOMATICSPECS flag is set. The optional DataSets are caches; when dsAllCalModuleCode is
    ''' supplied, dsAllCalModules must be supplied too, because the row lookup reads it.
    ''' </summary>
    Private Sub UpdateModuleDataToDatabase(calModule As ValtaRa.Module, CalibCode As Integer, CalModelCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, Optional ByVal dsAllCalModuleCode As DataSet = Nothing, Optional ByVal dsAllCalModules As DataSet = Nothing, Optional ByVal dsAllModModelCode As DataSet = Nothing, Optional ByVal mulAllMeasUnitData As MeasUnitsList = Nothing, Optional ByVal dsValueCode() As DataSet = Nothing, Optional ByVal dsModuleSpecs As DataSet = Nothing)
        ' Both codes are derived from the same module ID, and dsAllCalModuleCode is passed to each
        ' lookup.
        Dim CalModuleCode As Integer = CInt(GetCalModuleCodeFromCalID(calModule.GetModuleID(), connection, transaction, dsAllCalModuleCode))
        Dim ModuleCode As Integer = CInt(GetModuleCode(calModule.GetModuleID(), connection, transaction, dsAllCalModuleCode))
        Dim ModModelCode As Integer

        'Try to find the module model information from CalModModel from where
        If CalModelCode <> 0 Then
            ' A nonzero CalModelCode is tried first. A zero result, or a zero CalModelCode, falls
            ' back to a lookup by model name and manufacturer, using GetRefSensorModel for
            ' RefSensor modules. ModModelCode can still end up 0, and the insert path then writes
            ' nothing.
            ModModelCode = GetModModelCode(calModule, CalModelCode, connection, transaction, dsAllModModelCode)
            'Module Model is not connected to CalibModuleModel 
            If ModModelCode = 0 Then
                'even if the connection between CalibModuleModel and ModuleModel is disconnected, try to find module model based on alarm type and dev type
                If Not (TypeOf calModule Is RefSensor) Then
                    ModModelCode = GetModuleModelCode(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction)
                Else
                    'special case: refsensor model does not have alarm type
                    ModModelCode = GetRefSensorModel(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction)
                End If
            End If
            'Module Model not downloaded on calibrator
        Else
            If Not (TypeOf calModule Is RefSensor) Then
                ModModelCode = GetModuleModelCode(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction)
            Else
                'special case: refsensor model does not have alarm type
                ModModelCode = GetRefSensorModel(calModule.Model.Model, calModule.Model.Manufacturer, connection, transaction)
            End If
        End If

        ' Receives the stored CALMODULE row as Tables(0).Rows(0), either from the cache or from
        ' cmdGetCalModule. Every later fallback value is read from that first row.
        Dim dtCalModData As New DataSet

        Dim i As Integer
        Dim intI As Integer
        Dim dtAllCalModules As DataTable, dtSubsetCalModules As DataTable
        If Not dsAllCalModuleCode Is Nothing Then
            '===== Get current stored calModule data from dataset. ==========
            For i = 0 To dsAllCalModules.Tables(0).Rows.Count - 1
                ' Codes are compared as strings, so the test does not depend on the numeric type
                ' of the CODE column. If several rows match, the last one wins.
                If dsAllCalModules.Tables(0).Rows(i)("CODE").ToString = CalModuleCode.ToString Then
                    intI = i
                End If
            Next
            dtAllCalModules = dsAllCalModules.Tables(0)
            ' Clone copies only the schema, so the subset table ends up holding just the one
            ' imported row.
            dtSubsetCalModules = dtAllCalModules.Clone
            dtSubsetCalModules.ImportRow(dtAllCalModules.Rows(intI))

            dtCalModData.Tables.Add(dtSubsetCalModules)
            ' AcceptChanges marks the imported row as unchanged, the same state DataAdapter.Fill
            ' leaves by default.
            dtCalModData.AcceptChanges()
        Else
            ' The same command instance serves every call, so it is rebound to the caller's
            ' connection and transaction each time.
            cmdGetCalModule.Connection = CType(connection, OleDbConnection)
            cmdGetCalModule.Transaction = CType(transaction, OleDbTransaction)
            cmdGetCalModule.Parameters("CODE").Value = CalModuleCode

            Dim daCalModData As New OleDbDataAdapter
            daCalModData.SelectCommand = cmdGetCalModule
            ' Fill adds the result as a new table at Tables(0) of the empty DataSet.
            daCalModData.Fill(dtCalModData)
            daCalModData.Dispose()
        End If

        '=======Check if data is changed from downloading =======
        Dim LastCalnDate As New Date(1900, 1, 1)
        ' The year-1900 date in LastCalnDate and a zero in storedInterval (INTERVAL) or
        ' storedIntervalUnitCode (INTERVALUNITCODE) both mean "no value".
        Dim storedInterval As Integer
        Dim storedIntervalUnitCode As Integer

        ' Only a True result here writes to CALMODULE. Otherwise, only spec ranges may be
        ' refreshed, in the ElseIf branch at the end.
        If CheckModDataChanged(dtCalModData, CalibCode, ModModelCode, calModule, connection, transaction, dsAllModModelCode) = True Then
            '=======Data Changed from download =============================================
            ' to check nby calibcode <> 0 and nby calibcode = null

            Dim nCalModuleCode As Integer
            ' True inserts a new row that supersedes CalModuleCode and moves its dependents to the
            ' new row. False updates the CalModuleCode row in place, and no new code is created.
            If GetIfInResult(0, CalModuleCode, connection, transaction) = True Then
                '=============Update CalModule in database===============================
                'update CALMODULE table ISNEWEST = 0
                If ModModelCode <> 0 Then
                    ' Clears the newest flag on the stored row before the replacement is inserted
                    ' with ISNEWEST = 1, so the replacement takes over the flag.
                    cmdUpdateNewestMod.Connection = CType(connection, OleDbConnection)
                    cmdUpdateNewestMod.Transaction = CType(transaction, OleDbTransaction)
                    cmdUpdateNewestMod.Parameters("CODE").Value = CalModuleCode  'Currently stored calModule code 
                    cmdUpdateNewestMod.ExecuteNonQuery()
                End If

                'insert newest calModule
                cmdInsertCalModule.Connection = CType(connection, OleDbConnection)
                cmdInsertCalModule.Transaction = CType(transaction, OleDbTransaction)

                If ModModelCode <> 0 Then
                    '========== Insert into CALMODULE all data from calibrator ================
                    If Not IsExternal(ModModelCode, connection, transaction) Then
                        ' An external model gets no calibrator link. Unlike the update branch,
                        ' this branch also writes a zero CalibCode.
                        cmdInsertCalModule.Parameters("CALIBRATORCODE").Value = CalibCode
                    Else
                        cmdInsertCalModule.Parameters("CALIBRATORCODE").Value = DBNull.Value
                    End If

                    ' CALMODULECODE receives the value from GetModuleCode. Fields the calibrator
                    ' does not supply, such as the active flag, reference sensor, asset number,
                    ' purchase date, laboratory, protocol, connection string and note, are copied
                    ' from the stored row.
                    cmdInsertCalModule.Parameters("CALMODULECODE").Value = ModuleCode
                    cmdInsertCalModule.Parameters("ISACTIVE").Value = dtCalModData.Tables(0).Rows(0)("ISACTIVE")
                    cmdInsertCalModule.Parameters("REFSENSORCODE").Value = dtCalModData.Tables(0).Rows(0)("REFSENSORCODE")
                    cmdInsertCalModule.Parameters("MODMODELCODE").Value = ModModelCode
                    cmdInsertCalModule.Parameters("ISNEWEST").Value = 1
                    cmdInsertCalModule.Parameters("ASSETNUMBER").Value = dtCalModData.Tables(0).Rows(0)("ASSETNUMBER")
                    cmdInsertCalModule.Parameters("SERNO").Value = calModule.SerialNbr

                    ' A certification made only of spaces counts as absent, and the stored
                    ' TRACEDOC is kept.
                    If Not calModule.Certification Is Nothing AndAlso calModule.Certification.Trim.Length > 0 Then
                        cmdInsertCalModule.Parameters("TRACEDOC").Value = calModule.Certification
                    Else
                        cmdInsertCalModule.Parameters("TRACEDOC").Value = dtCalModData.Tables(0).Rows(0)("TRACEDOC")
                    End If

                    cmdInsertCalModule.Parameters("AUTOMATICSPECS").Value = dtCalModData.Tables(0).Rows(0)("AUTOMATICSPECS")
                    ' The stored AUTOMATICSPECS flag, not the download, decides below whether spec
                    ' ranges are rebuilt or only re-pointed.
                    Dim bolAutomaticSpecs As Boolean = CBool(dtCalModData.Tables(0).Rows(0)("AUTOMATICSPECS"))

                    cmdInsertCalModule.Parameters("PURCHDATE").Value = dtCalModData.Tables(0).Rows(0)("PURCHDATE")

                    ' A calibrator value is used only when it is set: a date other than the
                    ' year-1900 value, or an interval with a defined unit and a nonzero value.
                    ' Otherwise the stored column is carried over.
                    If Not calModule.DueCaln Is Nothing Then
                        'calModule.DueCaln is nothing for Ref Sensors
                        If Not calModule.DueCaln.LastCalnDate.Equals(New Date(1900, 1, 1)) Then
                            cmdInsertCalModule.Parameters("CALDATE").Value = calModule.DueCaln.LastCalnDate.ToShortDateString
                        Else
                            cmdInsertCalModule.Parameters("CALDATE").Value = dtCalModData.Tables(0).Rows(0)("CALDATE")
                        End If
                        ' Interval and unit are taken as a pair from one source, so a calibrator
                        ' interval is never stored with a stored unit.
                        If calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 Then
                            cmdInsertCalModule.Parameters("INTERVAL").Value = calModule.DueCaln.DispValue
                            cmdInsertCalModule.Parameters("INTERVALUNITCODE").Value = CInt(calModule.DueCaln.IntervalUnit)
                        Else
                            cmdInsertCalModule.Parameters("INTERVAL").Value = dtCalModData.Tables(0).Rows(0)("INTERVAL")
                            cmdInsertCalModule.Parameters("INTERVALUNITCODE").Value = dtCalModData.Tables(0).Rows(0)("INTERVALUNITCODE")
                        End If
                        ' The calibrator's due date counts only when its interval is also valid;
                        ' otherwise the stored due date is kept.
                        If Not calModule.DueCaln.DueDate.Equals(New Date(1900, 1, 1)) AndAlso calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 Then
                            cmdInsertCalModule.Parameters("DUEDATE").Value = calModule.DueCaln.DueDate.ToShortDateString
                        Else
                            cmdInsertCalModule.Parameters("DUEDATE").Value = dtCalModData.Tables(0).Rows(0)("DUEDATE")
                        End If
                    Else
                        'update caldate,duedate,interval,intervalunitcode
                        cmdInsertCalModule.Parameters("CALDATE").Value = dtCalModData.Tables(0).Rows(0)("CALDATE")
                        cmdInsertCalModule.Parameters("INTERVAL").Value = dtCalModData.Tables(0).Rows(0)("INTERVAL")
                        cmdInsertCalModule.Parameters("INTERVALUNITCODE").Value = dtCalModData.Tables(0).Rows(0)("INTERVALUNITCODE")
                        cmdInsertCalModule.Parameters("DUEDATE").Value = dtCalModData.Tables(0).Rows(0)("DUEDATE")
                    End If

                    cmdInsertCalModule.Parameters("CALLABORATORY").Value = dtCalModData.Tables(0).Rows(0)("CALLABORATORY")
                    cmdInsertCalModule.Parameters("PROTOCOLCODE").Value = dtCalModData.Tables(0).Rows(0)("PROTOCOLCODE")
                    cmdInsertCalModule.Parameters("CONNECTIONSTRING").Value = dtCalModData.Tables(0).Rows(0)("CONNECTIONSTRING")
                    cmdInsertCalModule.Parameters("NOTE").Value = dtCalModData.Tables(0).Rows(0)("NOTE")
                    ' REMOVED is reset to 0 for the new version, whatever the stored row held.
                    cmdInsertCalModule.Parameters("REMOVED").Value = 0

                    cmdInsertCalModule.ExecuteNonQuery()

                    'update CodeCalib, CodeModBefore
                    nCalModuleCode = GetLastModCode(connection, transaction)
                    ' nCalModuleCode is obtained before CreateDocumentListHistory inserts any
                    ' DOCUMENTS rows. It is then the target for accessibility, documents and spec
                    ' ranges, while CalModuleCode stays the source.
                    UpdateCalibratorModuleAccessibility(CalModuleCode, nCalModuleCode, connection, transaction)
                    CreateDocumentListHistory(CalModuleCode, nCalModuleCode, ParentTypes.CALMODULE, connection, transaction)
                    ' With automatic specs and at least one spec on a MeasModule, RefreshModRange
                    ' rebuilds the ranges for the new code. Otherwise the existing spec rows are
                    ' only re-pointed from the old code to the new one. The cache arguments are
                    ' not passed on this path.
                    If bolAutomaticSpecs = True AndAlso Not TypeOf calModule Is BxModule AndAlso CType(calModule, MeasModule).Specs.Count > 0 Then
                        RefreshModRange(CalModuleCode, nCalModuleCode, calModule, connection, transaction)
                    Else
                        'insert new codemodule into table of specs 
                        UpdateModuleCodeForModRange(CalModuleCode, nCalModuleCode, connection, transaction)
                    End If
                End If

            Else
                '==========================================================================
                Dim dtNextCalibDate As New Date(1900, 1, 1)
                ' These defaults are the no-value markers: the year-1900 date, an empty trace
                ' document and False. They stay in place when the stored row is missing or a
                ' column is null.
                Dim dtNextDueDate As New Date(1900, 1, 1)
                Dim TraceDoc As String = ""
                Dim bolAutomaticSpecs As Boolean = False

                '=======get information for reading from database without overwriting minId
                Dim rdModuleDatesIntervalAutomaticSpecs As IDataReader = Nothing
                ' checkAllSpecsUpdate uses this command too, so it is rebound to the caller's
                ' connection and transaction before each use.
                cmdGetModuleDatesIntervalAutomaticSpecs.Connection = CType(connection, OleDbConnection)
                cmdGetModuleDatesIntervalAutomaticSpecs.Transaction = CType(transaction, OleDbTransaction)
                Try
                    cmdGetModuleDatesIntervalAutomaticSpecs.Parameters("CODE").Value = CalModuleCode
                    rdModuleDatesIntervalAutomaticSpecs = cmdGetModuleDatesIntervalAutomaticSpecs.ExecuteReader(CommandBehavior.SingleResult)
                    ' Only the first row is read. Each null column leaves its marker value in
                    ' place.
                    If rdModuleDatesIntervalAutomaticSpecs.Read() Then
                        If Not IsDBNull(rdModuleDatesIntervalAutomaticSpecs("TRACEDOC")) Then TraceDoc = rdModuleDatesIntervalAutomaticSpecs("TRACEDOC").ToString
                        If Not IsDBNull(rdModuleDatesIntervalAutomaticSpecs("CALDATE")) Then dtNextCalibDate = CDate(rdModuleDatesIntervalAutomaticSpecs("CALDATE"))
                        If Not IsDBNull(rdModuleDatesIntervalAutomaticSpecs("DUEDATE")) Then dtNextDueDate = CDate(rdModuleDatesIntervalAutomaticSpecs("DUEDATE"))
                        If Not IsDBNull(rdModuleDatesIntervalAutomaticSpecs("INTERVAL")) Then storedInterval = CInt(rdModuleDatesIntervalAutomaticSpecs("INTERVAL"))
                        If Not IsDBNull(rdModuleDatesIntervalAutomaticSpecs("INTERVALUNITCODE")) Then storedIntervalUnitCode = CInt(rdModuleDatesIntervalAutomaticSpecs("INTERVALUNITCODE"))
                        If Not IsDBNull(rdModuleDatesIntervalAutomaticSpecs("AUTOMATICSPECS")) Then bolAutomaticSpecs = CBool(rdModuleDatesIntervalAutomaticSpecs("AUTOMATICSPECS"))
                    End If
                Finally
                    ' Closing the reader in Finally frees the connection for the UPDATE that
                    ' follows, even if a read or cast fails.
                    If Not rdModuleDatesIntervalAutomaticSpecs Is Nothing Then
                        rdModuleDatesIntervalAutomaticSpecs.Close()
                        rdModuleDatesIntervalAutomaticSpecs = Nothing
                    End If
                End Try

                '======= update information that is same as calibrator in database ====================================
                cmdUpdateCalModule.Connection = CType(connection, OleDbConnection)
                cmdUpdateCalModule.Transaction = CType(transaction, OleDbTransaction)

                ' The calibrator is linked only when the model is not external and CalibCode is
                ' nonzero; otherwise CALIBRATORCODE becomes null.
                If Not IsExternal(ModModelCode, connection, transaction) AndAlso CalibCode <> 0 Then
                    cmdUpdateCalModule.Parameters("CALIBRATORCODE").Value = CalibCode
                Else
                    cmdUpdateCalModule.Parameters("CALIBRATORCODE").Value = DBNull.Value
                End If
                cmdUpdateCalModule.Parameters("SERNO").Value = calModule.SerialNbr

                'Certification numbers from the calibrator are based on calibration dates. When these are deleted the Certification remains on the calibrator. 
                'Once the module is linked Certification numbers take precedence over Calibration dates and the  Certification stays linked to the module. 
                If Not calModule.Certification Is Nothing AndAlso calModule.Certification.Length > 0 Then
                    ' TRACEDOC precedence is the calibrator's certification, then the stored
                    ' TRACEDOC, then null. A stored link is kept while either source has text.
                    cmdUpdateCalModule.Parameters("TRACEDOC").Value = calModule.Certification
                ElseIf TraceDoc.Length > 0 Then
                    cmdUpdateCalModule.Parameters("TRACEDOC").Value = TraceDoc
                Else
                    cmdUpdateCalModule.Parameters("TRACEDOC").Value = DBNull.Value
                End If

                '*** Module Specific Values
                If TypeOf calModule Is BxModule Then
                    ' For a BxModule, the calibrator's values replace the stored ones outright:
                    ' each is written if set and nulled otherwise, with no fallback to the stored
                    ' row.
                    If Not CType(calModule, BxModule).CalibrationDate.Equals(New Date(1900, 1, 1)) Then
                        cmdUpdateCalModule.Parameters("CALDATE").Value = CType(calModule, BxModule).CalibrationDate.ToShortDateString
                    Else
                        cmdUpdateCalModule.Parameters("CALDATE").Value = DBNull.Value
                    End If
                    If CType(calModule, BxModule).IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso CType(calModule, BxModule).Interval <> 0 Then
                        cmdUpdateCalModule.Parameters("INTERVAL").Value = CType(calModule, BxModule).Interval
                        cmdUpdateCalModule.Parameters("INTERVALUNITCODE").Value = CType(calModule, BxModule).IntervalUnit
                    Else
                        cmdUpdateCalModule.Parameters("INTERVAL").Value = DBNull.Value
                        cmdUpdateCalModule.Parameters("INTERVALUNITCODE").Value = DBNull.Value
                    End If
                    If Not CType(calModule, BxModule).DueDate.Equals(New Date(1900, 1, 1)) AndAlso CType(calModule, BxModule).IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso CType(calModule, BxModule).Interval <> 0 Then
                        cmdUpdateCalModule.Parameters("DUEDATE").Value = CType(calModule, BxModule).DueDate.ToShortDateString
                    Else
                        cmdUpdateCalModule.Parameters("DUEDATE").Value = DBNull.Value
                    End If
                Else
                    'DueCaln is nothing for ref sensor
                    If Not calModule.DueCaln Is Nothing Then
                        ' When both dates are set, CALDATE keeps the later one: a stored date on
                        ' or after the calibrator's date wins, otherwise the calibrator's date is
                        ' used. If only one is set, that one is used; if neither is set, the
                        ' column becomes null. Example: a calibrator date with a stored date one
                        ' month later takes the first branch and keeps the stored date.
                        If Not calModule.DueCaln.LastCalnDate.Equals(New Date(1900, 1, 1)) AndAlso Not dtNextCalibDate.Equals(LastCalnDate) AndAlso dtNextCalibDate >= calModule.DueCaln.LastCalnDate Then
                            cmdUpdateCalModule.Parameters("CALDATE").Value = dtNextCalibDate.ToShortDateString
                        ElseIf Not calModule.DueCaln.LastCalnDate.Equals(New Date(1900, 1, 1)) Then
                            cmdUpdateCalModule.Parameters("CALDATE").Value = calModule.DueCaln.LastCalnDate.ToShortDateString
                        ElseIf Not dtNextCalibDate.Equals(LastCalnDate) Then
                            cmdUpdateCalModule.Parameters("CALDATE").Value = dtNextCalibDate.ToShortDateString
                        Else
                            cmdUpdateCalModule.Parameters("CALDATE").Value = DBNull.Value
                        End If

                        ' DUEDATE follows the same later-wins rule. The calibrator's due date
                        ' counts as set only when its interval unit is defined and DispValue is
                        ' nonzero.
                        If Not calModule.DueCaln.DueDate.Equals(New Date(1900, 1, 1)) AndAlso calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 AndAlso Not dtNextDueDate.Equals(LastCalnDate) AndAlso dtNextDueDate >= calModule.DueCaln.DueDate Then
                            cmdUpdateCalModule.Parameters("DUEDATE").Value = dtNextDueDate.ToShortDateString
                        ElseIf Not calModule.DueCaln.DueDate.Equals(New Date(1900, 1, 1)) AndAlso calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 Then
                            cmdUpdateCalModule.Parameters("DUEDATE").Value = calModule.DueCaln.DueDate.ToShortDateString
                        ElseIf Not dtNextDueDate.Equals(LastCalnDate) Then
                            cmdUpdateCalModule.Parameters("DUEDATE").Value = dtNextDueDate.ToShortDateString
                        Else
                            cmdUpdateCalModule.Parameters("DUEDATE").Value = DBNull.Value
                        End If

                        ' Interval and unit are written as a pair from one source: the
                        ' calibrator's pair if both are valid, otherwise the stored pair if both
                        ' are nonzero, otherwise both null.
                        If calModule.DueCaln.IntervalUnit <> ValtaRa.Constants.Units.UNDEFINED AndAlso calModule.DueCaln.DispValue <> 0 Then
                            cmdUpdateCalModule.Parameters("INTERVAL").Value = calModule.DueCaln.DispValue
                            cmdUpdateCalModule.Parameters("INTERVALUNITCODE").Value = CInt(calModule.DueCaln.IntervalUnit)
                        ElseIf storedIntervalUnitCode <> 0 AndAlso storedInterval <> 0 Then
                            cmdUpdateCalModule.Parameters("INTERVAL").Value = storedInterval
                            cmdUpdateCalModule.Parameters("INTERVALUNITCODE").Value = storedIntervalUnitCode
                        Else
                            cmdUpdateCalModule.Parameters("INTERVAL").Value = DBNull.Value
                            cmdUpdateCalModule.Parameters("INTERVALUNITCODE").Value = DBNull.Value
                        End If
                    Else
                        ' Without DueCaln, the stored values are written back and the marker
                        ' values become nulls.
                        If Not dtNextCalibDate.Equals(LastCalnDate) Then
                            cmdUpdateCalModule.Parameters("CALDATE").Value = dtNextCalibDate.ToShortDateString
                        Else
                            cmdUpdateCalModule.Parameters("CALDATE").Value = DBNull.Value
                        End If
                        If storedIntervalUnitCode <> 0 AndAlso storedInterval <> 0 Then
                            cmdUpdateCalModule.Parameters("INTERVAL").Value = storedInterval
                            cmdUpdateCalModule.Parameters("INTERVALUNITCODE").Value = storedIntervalUnitCode
                        Else
                            cmdUpdateCalModule.Parameters("INTERVAL").Value = DBNull.Value
                            cmdUpdateCalModule.Parameters("INTERVALUNITCODE").Value = DBNull.Value
                        End If
                        If Not dtNextDueDate.Equals(LastCalnDate) Then
                            cmdUpdateCalModule.Parameters("DUEDATE").Value = dtNextDueDate.ToShortDateString
                        Else
                            cmdUpdateCalModule.Parameters("DUEDATE").Value = DBNull.Value
                        End If
                    End If
                End If

                ' CODE selects the row to overwrite. No new row or code is created on this path,
                ' so dependent rows need no re-pointing.
                cmdUpdateCalModule.Parameters("CODE").Value = CalModuleCode
                cmdUpdateCalModule.ExecuteNonQuery()

                ' Spec ranges are refreshed in place, with CalModuleCode as both source and
                ' target. This happens only when the stored AUTOMATICSPECS flag was True and the
                ' MeasModule has specs; the cached data is forwarded here.
                If bolAutomaticSpecs = True Then
                    If Not TypeOf calModule Is BxModule Then
                        If CType(calModule, MeasModule).Specs.Count > 0 Then
                            RefreshModRange(CalModuleCode, CalModuleCode, calModule, connection, transaction, mulAllMeasUnitData, dsValueCode, dsModuleSpecs)
                        End If
                    End If
                End If
            End If

        ElseIf Not TypeOf calModule Is BxModule Then
            ' Even when CALMODULE is not rewritten, ranges are refreshed when the module has specs
            ' and checkAllSpecsUpdate reports the AUTOMATICSPECS flag as set.
            If CType(calModule, MeasModule).Specs.Count > 0 Then
                If checkAllSpecsUpdate(CalModuleCode, dsAllCalModuleCode, connection, transaction) Then
                    RefreshModRange(CalModuleCode, CalModuleCode, calModule, connection, transaction, mulAllMeasUnitData, dsValueCode, dsModuleSpecs)
                End If
            End If
        End If

        dtCalModData.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the stored AUTOMATICSPECS flag for CalModuleCode, read from dsAllCalModuleCode when
    ''' it is given and otherwise from cmdGetModuleDatesIntervalAutomaticSpecs. In both paths, a
    ''' missing row or a null column yields False.
    ''' </summary>
    Private Function checkAllSpecsUpdate(CalModuleCode As Integer, dsAllCalModuleCode As DataSet, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        Dim bolAutomaticSpecs As Boolean = False
        Dim bolNewAutomaticSpecs As Boolean = False
        If Not dsAllCalModuleCode Is Nothing Then
            Dim dtAllCalModuleCode As DataTable = dsAllCalModuleCode.Tables(0)
            Dim drAllCalModuleCode As DataRow
            For Each drAllCalModuleCode In dtAllCalModuleCode.Rows
                ' This matches on the CODE column of dsAllCalModuleCode, as the earlier
                ' cache lookup does on dsAllCalModules.
                If drAllCalModuleCode("CODE").ToString = CalModuleCode.ToString Then
                    ' The first matching row decides, and the loop exits. The row lookup in
                    ' UpdateModuleDataToDatabase instead keeps the last match.
                    If Not IsDBNull(drAllCalModuleCode("AUTOMATICSPECS")) Then bolNewAutomaticSpecs = (CBool(drAllCalModuleCode("AUTOMATICSPECS")))
                    Exit For
                End If
            Next
            bolAutomaticSpecs = bolNewAutomaticSpecs
        Else
            '=======get information for reading from database without overwriting minId
            Dim rdModuleAutomaticSpecs As IDataReader = Nothing
            ' The command is rebound because it may have been bound to another connection or
            ' transaction by an earlier call.
            cmdGetModuleDatesIntervalAutomaticSpecs.Connection = CType(connection, OleDbConnection)
            cmdGetModuleDatesIntervalAutomaticSpecs.Transaction = CType(transaction, OleDbTransaction)
            Try
                cmdGetModuleDatesIntervalAutomaticSpecs.Parameters("CODE").Value = CalModuleCode
                rdModuleAutomaticSpecs = cmdGetModuleDatesIntervalAutomaticSpecs.ExecuteReader(CommandBehavior.SingleResult)
                ' With no row the flag stays False, and a null column also yields False through
                ' bolNewAutomaticSpecs.
                If rdModuleAutomaticSpecs.Read() Then
                    If Not IsDBNull(rdModuleAutomaticSpecs("AUTOMATICSPECS")) Then
                        bolAutomaticSpecs = CBool(rdModuleAutomaticSpecs("AUTOMATICSPECS"))
                    Else
                        bolAutomaticSpecs = bolNewAutomaticSpecs
                    End If
                End If
            Finally
                If Not rdModuleAutomaticSpecs Is Nothing Then
                    rdModuleAutomaticSpecs.Close()
                    rdModuleAutomaticSpecs = Nothing
                End If
            End Try
        End If

        Return bolAutomaticSpecs
    End Function

    ''' <summary>
    ''' Re-points accessibility rows from curCode to nNewCode. Exceptions propagate to the caller.
    ''' </summary>
    Private Sub UpdateCalibratorModuleAccessibility(ByVal curCode As Integer, ByVal nNewCode As Integer, _
                                                   ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        Try
            ' NEWCODE replaces OLDCODE in the accessibility rows. In this file, the method is
            ' called only on the insert path, after GetLastModCode has produced the new code.
            cmdUpdateCalibratorModuleAccessibility.Connection = CType(connection, OleDbConnection)
            cmdUpdateCalibratorModuleAccessibility.Transaction = CType(transaction, OleDbTransaction)
            cmdUpdateCalibratorModuleAccessibility.Parameters("NEWCODE").Value = nNewCode
            cmdUpdateCalibratorModuleAccessibility.Parameters("OLDCODE").Value = curCode
            cmdUpdateCalibratorModuleAccessibility.ExecuteNonQuery()
        Catch ex As OleDbException
            Throw
        End Try

    End Sub
#End Region
End Class
