' Upgrades an existing database schema in place to a required version, then refreshes the stored
' report layouts from the installation folder. ConvertDatabase first runs two pre-checks, each on
' its own short-lived connection: one counts table owners and one checks database permissions. It
' then opens one connection and transaction and applies every versioned step newer than the
' version read from INFO, plus the extra adjustments, report import and value correction. It
' writes the new version and commits, and any exception that reaches the outer handler rolls
' everything back. The report import compares each layout file with the REPORTLAYOUT rows by name,
' then updates or inserts rows, asking the user at most once unless AlwaysImportReports says to
' skip asking.
Imports FensaVik.ElreTix.DbhQueries
Imports FensaVik.ElreTix.DbhQueries.DatabaseConversion
Imports System.Data.OleDb
Imports System.Text
Imports ValleRo
Imports ValtaRa
Imports PrivoTia
Imports BwDbCache
Imports AldeNex
Imports System.IO
Imports System.Math
Imports System.Linq

Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region "Private fields"
#End Region

#Region "Public members"
#End Region

#Region "Public methods"

    ''' <summary>
    ''' Entry point for the whole conversion. The delegates and flags are kept in instance fields,
    ''' so the conversion steps below receive only the connection and transaction. Any exception
    ''' from the permission check, the steps, the version update or the commit leaves the database
    ''' unchanged, because of the rollback in the outer Catch.
    ''' </summary>
    Public Sub ConvertDatabase( _
                               ByVal requiredVersion As String, _
                               ByVal dGetcalibratorList As GetCalibratorList, _
                                ByVal dReadFunctionBaseData As ReadFunctionBaseData, _
                                ByVal dGetEntities As GetEntities, _
                                ByVal dReadFunctionAditionalData As ReadFunctionAditionalData, _
                                ByVal dSaveAverageResult As SaveAverageResult, _
                                ByVal dGetMeasUnitData As GetMeasUnitData, _
                                ByVal dConvertWoStructureForELVILIX As ConvertWoStructureForELVILIX, _
                                ByVal dGetConnectionString As GetConnectionString, _
                                ByVal dupdateProgressBar As updateProgressBar, _
                                ByVal isLightVersion As Boolean, _
                                ByVal convertDespiteOfWarnings As Boolean, _
                                ByVal sUserAppPath As String)




        ' Stays Nothing until the version UPDATE near the end creates it; the Finally of that
        ' block disposes it.
        Dim sCommand As IDbCommand = Nothing
        Dim sbSQLString As New StringBuilder

        ' Storing the callbacks here is what lets the later steps and AlwaysImportReports (through
        ' _isLightVersion) reach the caller's data without extra parameters, so these assignments
        ' must come before any conversion step runs.
        _getCalibratorList = dGetcalibratorList
        _readFunctionAditionalData = dReadFunctionAditionalData
        _readFunctionBaseData = dReadFunctionBaseData
        _getEntities = dGetEntities
        _saveAverageResult = dSaveAverageResult
        _getMeasUnitData = dGetMeasUnitData
        _convertWoStructure = dConvertWoStructureForELVILIX
        _getConnectionString = dGetConnectionString
        _updateProgressBar = dupdateProgressBar
        _isLightVersion = isLightVersion
        _sUserAppPath = sUserAppPath

        ' Both pre-checks and the main connection use this same string, so all of them address the
        ' same database.
        Dim constring As String = _getConnectionString()

        ' And evaluates both sides, so the owner query runs even when convertDespiteOfWarnings is
        ' True. The exception is raised only when several owners are found and the caller has not
        ' already approved converting anyway; the caller can then ask the user and call again with
        ' the flag set.
        If (DatabaseTablesHasOnlyOneOwner(constring) = False) And (convertDespiteOfWarnings = False) Then
            Dim sCaption As String = uiText.GetUniversalText("approveconversion_heading", "Database conversion problem", True)
            Throw New EllaLinConversionException(uiText.GetUniversalText("approveconversion", _
                "Some tables in the database is owned by different owners. Try to convert database anyway? ", True), sCaption)
        End If

        ' First check DB rights
        If Not SufficientDatabaseRightsExists(constring) Then
            ' Reached when any of the eight permissions tested by SufficientDatabaseRightsExists
            ' is missing; nothing has been opened or changed yet at this point.
            Dim Caption As String = uiText.GetUniversalText("could_not_convert_db_capt", "Could not convert database")
            Throw New BxErrorMessageException(uiText.GetDialogText("could_not_convert_db", "Could not convert the database because of insufficient user rights."), Caption)
        End If


        ' One connection and one transaction carry every step below, so a failure in a late step
        ' also undoes the earlier steps.
        Dim connection As OleDb.OleDbConnection
        Dim transaction As OleDb.OleDbTransaction = Nothing
        connection = New OleDb.OleDbConnection(constring)
        Try
            connection.Open()
            transaction = connection.BeginTransaction()
            ' The starting version is read inside the transaction and kept in _sFromVersion. It
            ' decides which steps run and is also the value matched by the final UPDATE INFO.
            _sFromVersion = GetCurrentVersion(connection, transaction)

            ' Each If compares version strings character by character. For example, starting from
            ' "1.25", the test "1.25" < "1.26" is true, so ConvertToVersion_1_26 through 1_32 run,
            ' while 1_11 through 1_25 are skipped. The steps must stay in ascending order, because
            ' each assumes the structure left by the previous one.
            Try

                ''''''''''''''''''''''''''''''''''''''''''''''''''
                ' CONVERT STRUCTURE TO DEFAULT
                ''''''''''''''''''''''''''''''''''''''''''''''''''
                ' 1.11
                If _sFromVersion < "1.11" Then ConvertToVersion_1_11(connection, transaction)
                ' 1.12
                If _sFromVersion < "1.12" Then ConvertToVersion_1_12(connection, transaction)
                ' 1.13
                If _sFromVersion < "1.13" Then ConvertToVersion_1_13(connection, transaction)
                ' 1.14
                If _sFromVersion < "1.14" Then
                    ' this is used by VR version
                    ConvertToVersion_1_14(connection, transaction)
                    ' After this step the local transaction is reloaded from the _transaction
                    ' field. All later steps, the version update, Commit and Rollback therefore
                    ' use whatever transaction that field now holds, not necessarily the one begun
                    ' above.
                    transaction = _transaction
                End If
                ' 1.15
                If _sFromVersion < "1.15" Then ConvertToVersion_1_15(connection, transaction)
                ' 1.16
                If _sFromVersion < "1.16" Then
                    ' this is used by VR version
                    ConvertToVersion_1_16(connection, transaction)
                    ' Same reload as after 1.14, for the same reason.
                    transaction = _transaction
                End If
                ' 1.17
                If _sFromVersion < "1.17" Then ConvertToVersion_1_17(connection, transaction)

                ' 1.18
                If _sFromVersion < "1.18" Then ConvertToVersion_1_18(connection, transaction)

                ' 1.19
                If _sFromVersion < "1.19" Then ConvertToVersion_1_19(connection, transaction)

                ' 1.20
                If _sFromVersion < "1.20" Then ConvertToVersion_1_20(connection, transaction)

                ' 1.21
                If _sFromVersion < "1.21" Then ConvertToVersion_1_21(connection, transaction)

                ' 1.22
                If _sFromVersion < "1.22" Then ConvertToVersion_1_22(connection, transaction)

                ' 1.23
                If _sFromVersion < "1.23" Then ConvertToVersion_1_23(connection, transaction)

                ' 1.24
                If _sFromVersion < "1.24" Then ConvertToVersion_1_24(connection, transaction)

                ' 1.25
                If _sFromVersion < "1.25" Then ConvertToVersion_1_25(connection, transaction)

                ' 1.26
                If _sFromVersion < "1.26" Then ConvertToVersion_1_26(connection, transaction)

                ' 1.27
                If _sFromVersion < "1.27" Then ConvertToVersion_1_27(connection, transaction)

                ' 1.28
                If _sFromVersion < "1.28" Then ConvertToVersion_1_28(connection, transaction)

                ' WorkOrderStructure conversion 
                ' This is incremental version that cannot be converted with simple structure update queries
                WorkOrderStructureConversion(connection, transaction)

                ' 1.29
                If _sFromVersion < "1.29" Then ConvertToVersion_1_29(connection, transaction)

                ' 1.30
                If _sFromVersion < "1.30" Then ConvertToVersion_1_30(connection, transaction)

                ' 1.31
                If _sFromVersion < "1.31" Then ConvertToVersion_1_31(connection, transaction)

                ' 1.32
                If _sFromVersion < "1.32" Then ConvertToVersion_1_32(connection, transaction)

                ' A failure in the extra adjustments is swallowed here, so it neither stops the
                ' conversion nor triggers the rollback.
                Try
                    ' Additional adjusments
                    AdditionalConversion(connection, transaction)
                Catch
                End Try

                Try
                    ' If the report import throws, the user only sees a message pointing to the
                    ' manual import and the conversion goes on. Updates and inserts already made
                    ' before the exception stay in the transaction and are committed with
                    ' everything else.
                    ImportReports(connection, transaction)
                Catch
                    ' The caption is built from the running assembly's version, not from
                    ' requiredVersion.
                    Dim sCaption As String = "ELVILIX" & " v" & My.Application.Info.Version.ToString
                    sCaption = "ELVILIX" & " v" & My.Application.Info.Version.ToString
                    MsgBox(uiText.GetDialogText("reportlayout_upgrade", "There are new report layouts available for this ELVILIX version. Import them from the ELVILIX installation source into this database by using menu commands: File, Import, Document Layouts..."), , sCaption)
                End Try


                ' Runs after all structure steps and outside any local Try, so an exception here
                ' reaches the outer handler and rolls the whole conversion back.
                InfiniteValueCorrection(connection, transaction)

            Catch ex As Exception
                ' Rethrown unchanged, so the outer Catch performs the rollback.
                Throw
            End Try

            ' The version row is moved forward only if it still holds the version read at the
            ' start. Values pass through DuplicateApostrophe before being placed between the
            ' quotes. If no row matches, ExecuteNonQuery affects 0 rows and no error is raised.
            Try
                ' Version update
                sbSQLString.Length = 0
                sbSQLString.Append(" UPDATE INFO SET VERSION = '")
                sbSQLString.Append(ValleRo.Helpers.DuplicateApostrophe(requiredVersion))
                sbSQLString.Append("'")
                sbSQLString.Append(" WHERE VERSION = '")
                sbSQLString.Append(ValleRo.Helpers.DuplicateApostrophe(_sFromVersion))
                sbSQLString.Append("'")
                sCommand = New OleDbCommand(sbSQLString.ToString, connection, transaction)
                sCommand.ExecuteNonQuery()
            Catch ex As Exception
                Throw
            Finally
                sCommand.Dispose()
            End Try


            ' Commit happens only after the version row is updated, so the schema and the recorded
            ' version are saved together.
            transaction.Commit()
        Catch ex As Exception
            ' After a Commit or Rollback, an ADO.NET transaction's Connection returns Nothing.
            ' This test therefore skips a second rollback, and also skips the case where no
            ' transaction was begun because Open failed.
            If (transaction IsNot Nothing AndAlso transaction.Connection IsNot Nothing) Then
                transaction.Rollback()
            End If
            Throw
        Finally
            ' Closing happens on both success and failure; the pre-check connections are closed
            ' inside their own methods.
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' On SQL Server, counts the schemas that own at least one table and returns True only when
    ''' that count is exactly 1. For example, tables under dbo and sales give 2 and return False,
    ''' and a database without tables gives 0 and also returns False. On Oracle, no query is run and
    ''' the result is always True.
    ''' </summary>
    Private Function DatabaseTablesHasOnlyOneOwner(constring As String) As Boolean
        Dim connection As OleDb.OleDbConnection
        connection = New OleDb.OleDbConnection(constring)
        connection.Open()
        Try
            Dim sSql As String = ""
            If Not ValleRo.Helpers.IsOracle Then
                sSql += "SELECT COUNT(*) "
                sSql += "FROM( SELECT *  FROM INFORMATION_SCHEMA.SCHEMATA"
                sSql += "      WHERE SCHEMA_NAME IN (SELECT s.name"
                sSql += "      FROM   sys.tables AS t "
                sSql += "       INNER JOIN sys.schemas AS s "
                sSql += "               ON t.[schema_id] = s.[schema_id])) NUM_OF_OWNERS"
                Dim cmdNumberOfUsers As IDbCommand = New OleDb.OleDbCommand(sSql, connection)
                Dim iNumberOfOwners As Object = cmdNumberOfUsers.ExecuteScalar()
                ' ExecuteScalar returns Nothing when there is no result row; that case is treated
                ' as "not a single owner".
                If iNumberOfOwners Is Nothing Then
                    Return False
                End If
                If CInt(iNumberOfOwners) <> 1 Then
                    Return False
                End If
                Return True
            End If
            Return True
        Catch
            Throw
        Finally
            ' The pre-check uses its own connection, which is closed and disposed here whatever
            ' the outcome, so it never holds a lock during the conversion.
            connection.Close()
            connection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' On SQL Server, checks through fn_my_permissions that the current login has eight
    ''' database-level permissions: CONNECT, ALTER, DELETE, EXECUTE, INSERT, REFERENCES, SELECT and
    ''' UPDATE. It returns False at the first one missing, so later checks are not run. On Oracle it
    ''' returns True without querying.
    ''' </summary>
    Private Function SufficientDatabaseRightsExists(ByVal constring As String) As Boolean
        Dim connection As OleDb.OleDbConnection
        connection = New OleDb.OleDbConnection(constring)
        connection.Open()
        Try
            If Not ValleRo.Helpers.IsOracle Then
                Dim cmdCommand As IDbCommand

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'CONNECT'", connection)
                ' A missing permission gives no row, so ExecuteScalar returns Nothing and the
                ' method stops here with False.
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'ALTER'", connection)
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'DELETE'", connection)
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'EXECUTE'", connection)
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'INSERT'", connection)
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'REFERENCES'", connection)
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'SELECT'", connection)
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False

                cmdCommand = New OleDb.OleDbCommand("SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'UPDATE'", connection)
                If cmdCommand.ExecuteScalar() Is Nothing Then Return False
                Return True
            End If
            Return True
        Catch
            Throw
        Finally
            connection.Close()
            connection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs a single DDL or DML statement inside the conversion transaction. It allows 120 seconds
    ''' instead of the provider default, which helps long ALTER or UPDATE statements on large
    ''' tables. A failure propagates to the caller unchanged.
    ''' </summary>
    Private Sub ExecuteConversionSentence(ByVal sSQLString As String, _
                                            ByVal connection As OleDb.OleDbConnection, _
                                            ByVal transaction As OleDb.OleDbTransaction)
        Dim sCommand As OleDb.OleDbCommand
        sCommand = New OleDbCommand(sSQLString.ToString, connection, transaction)
        sCommand.CommandTimeout = 120
        sCommand.ExecuteNonQuery()
        sCommand.Dispose()
    End Sub

    ''' <summary>
    ''' OleDb binds parameters by position to the ? markers in the text, not by sParamName. The
    ''' statement must therefore contain exactly one ? marker. The value is always sent as a Unicode
    ''' string.
    ''' </summary>
    Private Sub ExecuteConversionSentenceWithParameter(ByVal sSQLString As String, _
                                                       ByVal sParamName As String, _
                                                       ByVal sParamValue As String, _
                                                       ByVal connection As OleDb.OleDbConnection, _
                                                       ByVal transaction As OleDb.OleDbTransaction)

        Dim sbSQLString As New StringBuilder
        sbSQLString.Append(sSQLString)

        Dim sCommand As OleDb.OleDbCommand

        sCommand = New OleDbCommand(sbSQLString.ToString, connection, transaction)

        Dim sParameter As OleDb.OleDbParameter = New OleDb.OleDbParameter(sParamName, OleDb.OleDbType.VarWChar)

        sParameter.Value = sParamValue

        sCommand.Parameters.Add(sParameter)

        sCommand.ExecuteNonQuery()
        sCommand.Dispose()
    End Sub

    ''' <summary>
    ''' As with the single-parameter version, the two values bind in the order they are added.
    ''' sParamValue1 fills the first ? and sParamValue2 the second, whatever names are passed.
    ''' </summary>
    Private Sub ExecuteConversionSentenceWith2Parameters(ByVal sSQLString As String, _
                                                       ByVal sParamName1 As String, _
                                                       ByVal sParamValue1 As String, _
                                                       ByVal sParamName2 As String, _
                                                       ByVal sParamValue2 As String, _
                                                       ByVal connection As OleDb.OleDbConnection, _
                                                       ByVal transaction As OleDb.OleDbTransaction)

        Dim sbSQLString As New StringBuilder
        sbSQLString.Append(sSQLString)

        Dim sCommand As OleDb.OleDbCommand

        sCommand = New OleDbCommand(sbSQLString.ToString, connection, transaction)

        Dim sParameter1 As OleDb.OleDbParameter = New OleDb.OleDbParameter(sParamName1, OleDb.OleDbType.VarWChar)
        sParameter1.Value = sParamValue1
        sCommand.Parameters.Add(sParameter1)

        Dim sParameter2 As OleDb.OleDbParameter = New OleDb.OleDbParameter(sParamName2, OleDb.OleDbType.VarWChar)
        sParameter2.Value = sParamValue2
        sCommand.Parameters.Add(sParameter2)

        sCommand.ExecuteNonQuery()
        sCommand.Dispose()
    End Sub

#End Region

#Region "Report import and additional conversion"

    ''' <summary>
    ''' Walks every file under the default layout folder for the current database type and matches
    ''' each file to REPORTLAYOUT rows by exact, case-sensitive file name. A matched row is updated
    ''' only when its stored text length differs from the file's length. An unmatched file is
    ''' inserted as a new layout.
    ''' </summary>
    Private Sub ImportReports(ByVal connection As OleDb.OleDbConnection, _
                                            ByVal transaction As OleDb.OleDbTransaction)
        ' First test if the check box is checked for always updating reports for the current database
        If AlwaysImportReports(connection, transaction) = True Then
            ' When the database qualifies for automatic updates, no prompt is shown at all;
            ' otherwise the first change found triggers one Yes/No question.
            bAskForReportUpdate = False
        Else
            bAskForReportUpdate = True
        End If


        Dim ReportFolder As String = String.Empty
        If ValleRo.Helpers.IsOracle Then
            ' The folder is resolved under the application's install directory, so the layouts
            ' that ship with the running program are the ones imported.
            ReportFolder = "\Report Layouts\Oracle Default"
        Else
            ReportFolder = "\Report Layouts\SQL Server Default"
        End If

        ' Set up a DirectoryInfo object.
        Dim di As DirectoryInfo = New DirectoryInfo(My.Application.Info.DirectoryPath & ReportFolder)
        ' Get  FileInfo objects for all files in the directory 
        Dim aryFi As FileInfo() = di.GetFiles("*.*", System.IO.SearchOption.AllDirectories)

        'spara undan datat så man kan kolla om det är blankt mm.
        Dim DBReplist As ArrayList
        ' All non-removed layouts are loaded once before the loop, so rows inserted during this
        ' loop are not part of the comparison.
        DBReplist = DBReps(connection, transaction)
        Dim fi As FileInfo

        For Each fi In aryFi
            Dim fileExistsInDatabase As Boolean = False
            For Each obj As List(Of reportList) In DBReplist
                ' Each element is a one-item list built by GetReportListFromDB, so obj(0) is the
                ' row itself. If several rows share a name, each of them is checked and can be
                ' updated.
                If fi.Name = obj(0).Name Then
                    fileExistsInDatabase = True
                    ' Any error while reading or updating this one match is swallowed, and the
                    ' loop moves on to the next row or file.
                    Try
                        Using reader As New StreamReader(fi.FullName, System.Text.Encoding.Default)
                            Dim filestring As String = reader.ReadToEnd().ToString()
                            Dim DBstring As String = obj(0).LayoutData.ToString
                            ' Only a change in length counts as a difference. A file whose content
                            ' changed but whose length stayed the same leaves the row untouched.
                            If filestring.Length <> DBstring.Length Then
                                If bAskForReportUpdate = False Then
                                    updateReports(filestring.ToString, obj(0), connection, transaction)
                                Else
                                    Dim sCaption As String = uiText.GetUniversalText("import_new_reports_caption", "Import New Report Layouts", True)
                                    If MsgBox(uiText.GetUniversalText("import_new_reports_text", "There are report layout improvements in this ELVILIX version. Are you sure you want to import the new report layouts? The existing reports will be replaced! You can also import them later from the ELVILIX installation source by using menu commands: File, Import, Document Layouts...", True), MsgBoxStyle.YesNo, sCaption) = MsgBoxResult.Yes Then
                                        updateReports(filestring.ToString, obj(0), connection, transaction)
                                        bAskForReportUpdate = False
                                    Else
                                        ' Answering No ends the entire import at once, including
                                        ' the files not yet visited, and nothing more is asked.
                                        Exit Sub
                                    End If
                                End If

                            End If
                        End Using
                    Catch ex As Exception
                    End Try
                End If
            Next
            ' Unlike the update branch, reading and inserting here are not wrapped in a local
            ' handler. An error therefore ends the import and surfaces in ConvertDatabase as the
            ' manual-import message.
            If fileExistsInDatabase = False Then
                Using reader As New StreamReader(fi.FullName, System.Text.Encoding.Default)
                    Dim FileString As String = reader.ReadToEnd().ToString()
                    If bAskForReportUpdate = False Then
                        addReports(fi.Name, FileString.ToString, connection, transaction)
                    Else
                        Dim sCaption As String = uiText.GetUniversalText("import_new_reports_caption", "Import New Report Layouts", True)
                        If MsgBox(uiText.GetUniversalText("import_new_reports_text", "There are report layout improvements in this ELVILIX version. Are you sure you want to import the new report layouts? The existing reports will be replaced! You can also import them later from the ELVILIX installation source by using menu commands: File, Import, Document Layouts...", True), MsgBoxStyle.YesNo, sCaption) = MsgBoxResult.Yes Then
                            addReports(fi.Name, FileString.ToString, connection, transaction)
                            bAskForReportUpdate = False
                        Else
                            ' Declining here likewise stops the whole import, so files after this
                            ' one are never added.
                            Exit Sub
                        End If
                    End If

                End Using
            End If
        Next

    End Sub

#Region "Auto Updating Reports Options"

    ''' <summary>
    ''' Decides whether layouts may be replaced without asking. The light version always may. An
    ''' empty database, meaning no POSITION rows, may. A database named exactly "ELVILIX DEMO
    ''' DATABASE" may when it has 1 to 20 rows. Every other case, including any read error on INFO,
    ''' returns False.
    ''' </summary>
    Public Function AlwaysImportReports(ByVal connection As OleDb.OleDbConnection, _
                                            ByVal transaction As OleDb.OleDbTransaction) As Boolean

        ' Rules:
        ' 1. Return True if it's the LIGHT VERSION
        ' 2. Return True if it's the full version AND the database is empty
        ' 3. Return False if the full version and the database is NOT empty and it's NOT the Demo Database
        ' 4. Return True if the full version and the database is NOT empty, it's the Demo Database AND the number of WOrk Orders is <= 20
        If _isLightVersion = True Then
            Return True
        Else
            Dim sbSQLString As New StringBuilder
            Dim dbReader As IDataReader = Nothing
            Dim iNumberOfWorkOrders As Integer
            sbSQLString.Length = 0
            sbSQLString.Append("SELECT COUNT(POSCODE) FROM POSITION")
            ' The count of POSITION rows stands for the number of work orders. With no row read,
            ' iNumberOfWorkOrders stays at its default of 0 and the database is treated as empty.
            dbReader = New OleDbCommand(sbSQLString.ToString, connection, transaction).ExecuteReader(CommandBehavior.SingleResult)
            If dbReader.Read Then
                iNumberOfWorkOrders = CInt(dbReader(0).ToString)
            End If
            ' The reader is closed before the next command runs on the same connection.
            If dbReader.IsClosed = False Then dbReader.Close()

            If iNumberOfWorkOrders = 0 Then
                ' Database has no work order so it's empty
                Return True
            Else
                ' Database has work orders cehck if it's the Demo Database
                Try
                    sbSQLString.Length = 0
                    sbSQLString.Append("SELECT DBNAME FROM INFO")
                    ' Only the first INFO row is inspected. For example, a demo database with 20
                    ' positions returns True, while the same database with 21 returns False and
                    ' the user will be asked.
                    dbReader = New OleDbCommand(sbSQLString.ToString, connection, transaction).ExecuteReader(CommandBehavior.SingleResult)
                    If dbReader.Read Then
                        ' The demo exception applies only to the exact name "ELVILIX DEMO DATABASE"
                        ' with at most 20 work orders. At 21 the user is asked again.
                        If dbReader("DBNAME").ToString = "ELVILIX DEMO DATABASE" And iNumberOfWorkOrders <= 20 Then
                            Return True
                        End If
                    End If
                    If dbReader.IsClosed = False Then dbReader.Close()
                Catch
                    Return False
                Finally
                    ' The Finally also runs after the Return inside the Try, so the reader is
                    ' closed whichever branch returns.
                    If dbReader.IsClosed = False Then dbReader.Close()
                End Try
                Return False

            End If
        End If

    End Function

#End Region

    ''' <summary>
    ''' Reads every layout with REMOVED = 0 into an ArrayList. Each entry is a List(Of reportList)
    ''' holding one row, which is the shape ImportReports expects when it reads obj(0).
    ''' </summary>
    Private Function DBReps(ByVal connection As OleDb.OleDbConnection, _
                                            ByVal transaction As OleDb.OleDbTransaction) As ArrayList

        Dim sbSQLString As New StringBuilder
        Dim dbReader As IDataReader = Nothing
        Dim repList As New ArrayList
        sbSQLString.Length = 0
        sbSQLString.Append("SELECT CODE, REPORTTYPECODE, NAME, DESCRIPTION, LAYOUTDATA FROM REPORTLAYOUT WHERE (REMOVED = 0)")
        dbReader = New OleDbCommand(sbSQLString.ToString, connection, transaction).ExecuteReader(CommandBehavior.SingleResult)
        While dbReader.Read
            repList.Add(GetReportListFromDB(dbReader))
        End While
        If dbReader.IsClosed = False Then dbReader.Close()
        Return repList

    End Function

    ''' <summary>
    ''' Wraps one reader row in a single-item list. The column order CODE, REPORTTYPECODE, NAME,
    ''' DESCRIPTION, LAYOUTDATA must match the SELECT in DBReps, because values are read by
    ''' position.
    ''' </summary>
    Private Function GetReportListFromDB(ByVal dbReader As IDataReader) As IEnumerable(Of reportList)
        Dim RepList As New List(Of reportList)
        Dim rep As New reportList(
                CInt(dbReader(0)),
                CInt(dbReader(1)),
                dbReader(2).ToString,
                dbReader(3).ToString,
                dbReader(4).ToString
                )
        RepList.Add(rep)
        Return RepList
    End Function

    ''' <summary>
    ''' Overwrites the layout text of one existing row identified by its CODE and records the layout
    ''' name in arUpdatedReportList. The two parameters are added in the same order as the ?
    ''' markers: layout text first, code second.
    ''' </summary>
    Private Sub updateReports(ByVal fileData As String, _
                              ByVal dbRepObj As reportList, _
                              ByVal connection As OleDb.OleDbConnection, _
                              ByVal transaction As OleDb.OleDbTransaction)
        Dim sbSql As New StringBuilder
        sbSql.Length = 0
        sbSql.Append("UPDATE REPORTLAYOUT SET LAYOUTDATA = ? WHERE CODE = ?")
        Dim sCommand As OleDb.OleDbCommand = New OleDbCommand(sbSql.ToString, connection, transaction)
        Dim sSListParameter1 As OleDb.OleDbParameter = New OleDb.OleDbParameter("layoutdata", OleDb.OleDbType.VarWChar)
        sSListParameter1.Value = fileData
        sCommand.Parameters.Add(sSListParameter1)
        ' CODE is bound as an integer, matching the CInt conversion made when the row was read.
        Dim sSListParameter2 As OleDb.OleDbParameter = New OleDb.OleDbParameter("code", OleDb.OleDbType.Integer)
        sSListParameter2.Value = dbRepObj.Code
        sCommand.Parameters.Add(sSListParameter2)
        sCommand.ExecuteNonQuery()
        arUpdatedReportList.Add(dbRepObj.Name)
    End Sub

    ''' <summary>
    ''' Inserts a file as a new, non-removed layout. Its type code and description are derived from
    ''' the file name, and the name is recorded in arAddedReportList. CODE is not supplied, so the
    ''' database must assign it.
    ''' </summary>
    Private Sub addReports(ByVal fileName As String, ByVal fileData As String, _
                              ByVal connection As OleDb.OleDbConnection, _
                              ByVal transaction As OleDb.OleDbTransaction)
        Dim sbSql As New StringBuilder
        sbSql.Length = 0
        sbSql.Append("INSERT INTO REPORTLAYOUT (REPORTTYPECODE,NAME,DESCRIPTION,LAYOUTDATA,REMOVED) VALUES (?,?,?,?,0)")
        Dim sCommand As OleDb.OleDbCommand = New OleDbCommand(sbSql.ToString, connection, transaction)
        Dim sSListParameter0 As OleDb.OleDbParameter = New OleDb.OleDbParameter("reptypecode", OleDb.OleDbType.Integer)
        ' Parameters are added in column order REPORTTYPECODE, NAME, DESCRIPTION, LAYOUTDATA to
        ' match the four ? markers; REMOVED is fixed at 0 in the text.
        sSListParameter0.Value = getReportTypeCode(fileName)
        sCommand.Parameters.Add(sSListParameter0)
        Dim sSListParameter1 As OleDb.OleDbParameter = New OleDb.OleDbParameter("name", OleDb.OleDbType.VarWChar)
        sSListParameter1.Value = fileName
        sCommand.Parameters.Add(sSListParameter1)
        Dim sSListParameter2 As OleDb.OleDbParameter = New OleDb.OleDbParameter("desc", OleDb.OleDbType.VarWChar)
        sSListParameter2.Value = getReportDescription(fileName)
        sCommand.Parameters.Add(sSListParameter2)
        Dim sSListParameter3 As OleDb.OleDbParameter = New OleDb.OleDbParameter("layoutdata", OleDb.OleDbType.VarWChar)
        sSListParameter3.Value = fileData
        sCommand.Parameters.Add(sSListParameter3)
        sCommand.ExecuteNonQuery()
        arAddedReportList.Add(fileName)
    End Sub

    ''' <summary>
    ''' Looks up a localized description through a key built from the type code and the cleaned file
    ''' name, in the form "CBO-" &amp; code &amp; "-" &amp; name &amp; "_DESC". When no text exists
    ''' for that key, the description is an empty string.
    ''' </summary>
    Private Function getReportDescription(ByVal sfilename As String) As String
        Return uiText.GetReportText("CBO-" & getReportTypeCode(sfilename) & "-" & ValleRo.Helpers.RemoveSpecialCharacters(sfilename) & "_DESC", "")
    End Function

    ''' <summary>
    ''' Classifies by the first matching substring in upper case, in this order. For example,
    ''' "CalibrationHistoryLabel" contains LABEL and returns 2 before HISTORY is tested, and
    ''' "AuditTrail" matches none of the first three and returns 16. A name matching nothing gets 4.
    ''' </summary>
    Private Function getReportTypeCode(ByVal sfilename As String) As Integer
        If sfilename.ToUpper.IndexOf("CERTIFICATE") <> -1 Then Return 1
        If sfilename.ToUpper.IndexOf("LABEL") <> -1 Then Return 2
        If sfilename.ToUpper.IndexOf("HISTORY") <> -1 Then Return 8
        If sfilename.ToUpper.IndexOf("AUDITTRAIL") <> -1 Then Return 16
        Return 4
    End Function

    ''' <summary>
    ''' Makes sure REPORTSETTING exists. A failed SELECT of SHOWALLREFERENCEDATES is taken to mean
    ''' the table is absent, so the table is created with that one column and seeded with a single
    ''' row holding 0. Any error during creation is also swallowed, so this method never throws to
    ''' its caller.
    ''' </summary>
    Private Sub AdditionalConversion(ByVal connection As OleDb.OleDbConnection, _
                                       ByVal transaction As OleDb.OleDbTransaction)

        ' Add field SHOWALLREFERENCEDATES in REPORTSETTING (REF-9616)
        Dim sb_SQLString As New System.Text.StringBuilder
        Dim sCommand As IDbCommand = Nothing
        Dim sReader As IDataReader = Nothing
        Try
            sb_SQLString.Append("SELECT SHOWALLREFERENCEDATES FROM REPORTSETTING")
            sCommand = New OleDbCommand(sb_SQLString.ToString, connection, transaction)
            ' This probe only needs to succeed or fail; no rows are read before the reader is
            ' closed.
            sReader = sCommand.ExecuteReader(CommandBehavior.SingleResult)
            sReader.Close()
            sCommand.Dispose()
        Catch
            Try
                If sReader IsNot Nothing Then sReader.Close()
                If sCommand IsNot Nothing Then sCommand.Dispose()
                sb_SQLString.Length = 0
                ' The column type depends on the database, NUMBER(3) on Oracle and tinyint on SQL
                ' Server, both holding small integers such as the 0 inserted next.
                If ValleRo.Helpers.IsOracle Then
                    sb_SQLString.Append("CREATE TABLE REPORTSETTING (SHOWALLREFERENCEDATES NUMBER(3))")
                Else
                    sb_SQLString.Append("CREATE TABLE REPORTSETTING (SHOWALLREFERENCEDATES tinyint)")
                End If
                Me.ExecuteConversionSentence(sb_SQLString.ToString, connection, transaction)
                sb_SQLString.Length = 0
                sb_SQLString.Append("INSERT INTO REPORTSETTING(SHOWALLREFERENCEDATES) VALUES(0)")
                Me.ExecuteConversionSentence(sb_SQLString.ToString, connection, transaction)
            Catch
            End Try
        Finally
            ' Closing an already closed reader and disposing an already disposed command do not
            ' throw here, so this cleanup is harmless after the explicit closes above.
            If sReader IsNot Nothing Then sReader.Close()
            If sCommand IsNot Nothing Then sCommand.Dispose()
        End Try
    End Sub
#End Region
End Class
