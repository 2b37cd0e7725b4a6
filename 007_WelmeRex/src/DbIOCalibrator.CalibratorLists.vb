' Loads calibrators from an OLE DB database into CalibratorList objects: either every active,
' newest, not-removed calibrator, or only those recommended for a procedure. Both can be filtered
' by the user's person-group access and by the model's weight-set flag. Each list method builds
' its SQL text and turns every row into a calibrator through CreateCalibratorFromReader, which
' uses ReadModelData and sets the due-calibration interval. Only after the reader is closed are
' modules loaded per calibrator with GetModulesListForCalibrator, then pruned to weights or
' non-weights. Overloads without a user pass a supervisor user, which skips the access join.
' Recommended codes come from GetRecommendedCalibratorCodeList, which
' GetRecommendedCalibratorsList and IsCalibratorRecommended share.
Imports AldeNex
Imports ValtaRa
Imports ValleRo
Imports ValleRo.RenleRo
Imports PrivoTia
Imports CytaTor
Imports System.Data.OleDb
Imports System.Text

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    ''' <summary>
    ''' Builds three cached commands with positional ? placeholders, so the order of each AddRange
    ''' array must match the order of the ? marks in its SQL text.
    ''' </summary>
    Private Sub InitializeCachedComponent()
        ' Finds the calibrator code holding the newest module row for a module serial number,
        ' commercial model name and module manufacturer name; ISNEWEST <> 0 accepts any nonzero
        ' flag, while the two commands below require exactly 1.
        Me.cmdGetCalibratorCodeFromModComnameUsingManufacturer = New CytaTor.TalbedexDbCommand("SELECT CALMODULE.CALIBRATORCODE " & _
        "FROM MODULEMODEL INNER JOIN CALMODULE ON MODULEMODEL.CODE = CALMODULE.MODMODELCODE INNER JOIN " & _
        "MANUFACTUR ON MODULEMODEL.MANUFCODE = MANUFACTUR.CODE " & _
        "WHERE (CALMODULE.SERNO = ?) AND (CALMODULE.ISNEWEST <> 0) AND (MODULEMODEL.COMMNAME = ?) AND (MANUFACTUR.NAME = ?)")
        '
        Me.cmdGetCalibratorCodeFromModComnameUsingManufacturer.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), _
                        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"), _
                    New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        Me.cmdGetModuleForCalibID = New CytaTor.TalbedexDbCommand("SELECT MODULEMODEL.MODEL AS MODMODEL, " & _
        "CALMODULE.SERNO AS MODSERNO, MANUFACTUR.NAME AS MODMANUF " & _
        "FROM CALIBRATOR INNER JOIN CALMODULE ON CALIBRATOR.CODE = CALMODULE.CALIBRATORCODE INNER JOIN " & _
        "MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE INNER JOIN MANUFACTUR ON " & _
        "MODULEMODEL.MANUFCODE = MANUFACTUR.CODE INNER JOIN CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE " & _
        "WHERE (CALMODEL.MODEL = ?) AND (CALIBRATOR.SERNO = ?) AND (CALMODULE.ISACTIVE = 1) AND (CALMODULE.ISNEWEST = 1)")
        Me.cmdGetModuleForCalibID.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"), _
            New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO")})
        ' Same query as cmdGetModuleForCalibID, but joins MANUFACTUR a second time as MANUFACTUR_1
        ' so the calibrator model's manufacturer can be filtered independently of the module
        ' manufacturer returned as MODMANUF.
        Me.cmdGetModuleForCalIDAndManufacturer = New CytaTor.TalbedexDbCommand("SELECT MODULEMODEL.MODEL AS MODMODEL, " & _
        "CALMODULE.SERNO AS MODSERNO, MANUFACTUR.NAME AS MODMANUF " & _
        "FROM CALIBRATOR INNER JOIN CALMODULE ON CALIBRATOR.CODE = CALMODULE.CALIBRATORCODE INNER JOIN " & _
        "MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE INNER JOIN MANUFACTUR ON " & _
        "MODULEMODEL.MANUFCODE = MANUFACTUR.CODE INNER JOIN CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE " & _
        "INNER JOIN MANUFACTUR MANUFACTUR_1 ON CALMODEL.MANUFCODE = MANUFACTUR_1.CODE " & _
        "WHERE (CALMODEL.MODEL = ?) AND (CALIBRATOR.SERNO = ?) AND (CALMODULE.ISACTIVE = 1) AND " & _
        "(CALMODULE.ISNEWEST = 1) AND (MANUFACTUR_1.NAME = ?)")
        ' The third parameter binds to MANUFACTUR_1.NAME, the calibrator's manufacturer, not the
        ' module's.
        Me.cmdGetModuleForCalIDAndManufacturer.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"), _
            New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), _
            New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
    End Sub

#End Region

#Region "DbCommands"
#End Region

#Region "Public procedures"
    ''' <summary>
    ''' Runs as a supervisor, so no access filter applies; modules are always loaded and reduced to
    ''' non-weight modules, because getOnlyCalibrators and getWeightSets are passed as False.
    ''' </summary>
    Public Function GetCalibratorsList(ByVal bRegular As Boolean, ByVal connection As System.Data.IDbConnection, _
        Optional ByVal getSpecs As Boolean = True, Optional ByVal bDBConversion As Boolean = False, Optional ByVal fromDBVersion As String = "", _
        Optional ByVal CalibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder = Constants.CalibratorSortOrder.MODEL) As ValtaRa.CalibratorList
        ' Only the Supervisor flag matters to the query builder; the supervisor branch never reads
        ' the user's database code.
        Dim SuperUser As New ValleRo.RenleRo.User("", 0)
        SuperUser.Supervisor = True
        Return Me.GetCalibratorsList(bRegular, SuperUser, connection, False, False, getSpecs, bDBConversion, fromDBVersion, CalibratorSortOrder)
    End Function

    ''' <summary>
    ''' Returns every non-removed, newest, active calibrator the user may see, ordered in SQL by
    ''' model then serial number; CalibratorSortOrder is only stored on the list.
    ''' </summary>
    Public Function GetCalibratorsList(ByVal bRegular As Boolean, ByVal User As ValleRo.RenleRo.User, _
        ByVal connection As System.Data.IDbConnection, _
        Optional ByVal getOnlyCalibrators As Boolean = False, _
        Optional ByVal getWeightSets As Boolean = False, _
        Optional ByVal getSpecs As Boolean = True, _
        Optional ByVal bDBConversion As Boolean = False, _
        Optional ByVal fromDBVersion As String = "", _
        Optional ByVal CalibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder = Constants.CalibratorSortOrder.MODEL) As ValtaRa.CalibratorList

        Dim i As Integer
        Dim calib As ValtaRa.Calibrator
        Dim calibratorList As CalibratorList
        Dim cmd As System.Text.StringBuilder
        Dim rdr As System.Data.IDataReader

        calibratorList = New CalibratorList
        calibratorList.CalibratorSortOrder = CalibratorSortOrder

        cmd = New System.Text.StringBuilder
        rdr = Nothing
        Try
            With cmd
                ' The aliases CALRCODE, MODELCODE and MANUFACTURER are the column names
                ' CreateCalibratorFromReader and ReadModelData read, so renaming them breaks
                ' object creation.
                .Append("SELECT DISTINCT CALMODEL.MODEL, CALMODEL.DESCRIPTION, CALMODEL.CALRID, MANUFACTUR.NAME AS ")
                .Append("MANUFACTURER, CALIBRATOR.CODE AS CALRCODE, CALMODEL.CODE AS MODELCODE, CALIBRATOR.CALIBRATORCODE, ")
                .Append("CALIBRATOR.CALMODELCODE, CALIBRATOR.ISNEWEST, CALIBRATOR.ASSETNUMBER, CALIBRATOR.SERNO, CALIBRATOR.ISACTIVE, ")
                .Append("CALIBRATOR.PURCHDATE, CALIBRATOR.COVERFACT, CALIBRATOR.CALIBHIERCODE, CALIBRATOR.CALDATE, CALIBRATOR.INTERVAL, ")
                .Append("CALIBRATOR.INTERVALUNITCODE, CALIBRATOR.DUEDATE, CALIBRATOR.TRACEDOC, ")
                .Append("CALIBRATOR.REMOVED FROM MANUFACTUR INNER JOIN CALMODEL ON MANUFACTUR.CODE = CALMODEL.MANUFCODE ")
                ' The RIGHT OUTER JOIN keeps calibrators whose model row is missing, with NULL
                ' model columns; when bRegular adds the ISWEIGHTSET test, such rows drop out
                ' because a comparison with NULL is never true.
                .Append("RIGHT OUTER JOIN CALIBRATOR ON CALMODEL.CODE = CALIBRATOR.CALMODELCODE ")
                If Not User.Supervisor Then
                    ' The LEFT OUTER JOIN yields NULL for calibrators without accessibility rows,
                    ' which the IS NULL branch below treats as visible to everyone.
                    .Append("LEFT OUTER JOIN CALIBRATORACCESSIBILITY ON CALIBRATOR.CODE = CALIBRATORACCESSIBILITY.CALIBRATORCODE ")
                    .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) ")
                    If bRegular Then
                        .Append("AND CALMODEL.ISWEIGHTSET = ")
                        ' CInt(True) is -1 in Visual Basic, so Abs turns True into 1 and False
                        ' into 0 to match the stored flag.
                        .Append(System.Math.Abs(CInt(getWeightSets)))
                    End If
                    ' A calibrator is visible if one of its accessibility groups is a group the
                    ' person is linked to in PERSONLINK, or if it has no accessibility row; the
                    ' parentheses keep this OR from bypassing the REMOVED/ISNEWEST/ISACTIVE tests.
                    .Append(" AND (CALIBRATOR.CODE IN (SELECT DISTINCT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    ' The user's database code is appended as the PERSONCODE value.
                    .Append(CType(User, ListObj).DbCode)
                    .Append(")) OR CALIBRATORACCESSIBILITY.CALIBRATORCODE IS NULL) ")
                Else
                    .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) ")
                    If bRegular Then
                        .Append("AND CALMODEL.ISWEIGHTSET = ")
                        .Append(System.Math.Abs(CInt(getWeightSets)))
                    End If

                End If
                ' The leading space is required because the weight-set flag is appended without a
                ' trailing space.
                .Append(" ORDER BY CALMODEL.MODEL, CALIBRATOR.SERNO")
            End With
            ' The Finally block closes the reader even when executing or reading throws.
            rdr = New OleDbCommand(cmd.ToString(), connection).ExecuteReader(CommandBehavior.SingleResult)
            While rdr.Read
                calibratorList.Add(Me.CreateCalibratorFromReader(rdr, connection))
            End While
        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try
        ' Modules are fetched only after the calibrator reader is closed, one
        ' GetModulesListForCalibrator call per calibrator on the same connection.
        If Not getOnlyCalibrators Then
            For Each calib In calibratorList
                Me.GetModulesListForCalibrator(True, calib, User, connection, getSpecs, bDBConversion, fromDBVersion)
                If calib.IOModules.Count > 0 Then
                    ' Walks backwards so RemoveAt does not shift items not yet visited; with three
                    ' modules, removing index 2 leaves indexes 1 and 0 valid.
                    For i = calib.IOModules.Count - 1 To 0 Step -1
                        ' getWeightSets True keeps only Weight modules and False keeps only
                        ' non-Weight modules, matching the ISWEIGHTSET filter on the calibrator
                        ' models.
                        If getWeightSets And TypeOf calib.IOModules(i) IsNot Weight Then
                            calib.IOModules.RemoveAt(i)
                        ElseIf Not getWeightSets And TypeOf calib.IOModules(i) Is Weight Then
                            calib.IOModules.RemoveAt(i)
                        End If
                    Next
                End If
            Next
        End If
        Return calibratorList
    End Function

    ''' <summary>
    ''' Supervisor overload that loads modules without specs (getSpecs False) and keeps non-weight
    ''' modules; like the main overload, it returns Nothing when the procedure has no
    ''' recommendations.
    ''' </summary>
    Public Function GetRecommendedCalibratorsList(ByVal bRegular As Boolean, ByVal procCode As Integer, ByVal connection As System.Data.IDbConnection, _
        ByVal calibratorSortOrder As ValtaRa.Constants.CalibratorSortOrder) _
        As ValtaRa.CalibratorList
        Dim SuperUser As New ValleRo.RenleRo.User("", 0)
        SuperUser.Supervisor = True
        Return Me.GetRecommendedCalibratorsList(bRegular, procCode, SuperUser, connection, False, False, False, calibratorSortOrder)
    End Function

    ''' <summary>
    ''' Collects calibrator codes recommended for a procedure: first codes listed directly (NULL
    ''' entries skipped), then the newest calibrators whose model is recommended, skipping codes
    ''' already present. Example: a direct entry 5 plus model hits 5 and 9 give [5, 9]. No active or
    ''' removed test is applied here.
    ''' </summary>
    Public Function GetRecommendedCalibratorCodeList(ByVal procCode As Integer, _
        ByVal connection As System.Data.IDbConnection) As ArrayList


        Dim cmd As System.Text.StringBuilder
        Dim rdr As System.Data.IDataReader
        Dim calrCodeList As ArrayList
        Dim calrCode As Integer

        cmd = New System.Text.StringBuilder
        rdr = Nothing

        calrCodeList = New ArrayList
        Try
            With cmd
                .Append("SELECT CALIBRATORCODE FROM RECOMMENDEDCALIBRATORS WHERE PROCEDURECODE = ")
                .Append(procCode)
            End With
            rdr = New OleDbCommand(cmd.ToString(), connection).ExecuteReader(CommandBehavior.SingleResult)
            While rdr.Read
                If rdr("CALIBRATORCODE") IsNot System.DBNull.Value Then
                    calrCode = CInt(rdr("CALIBRATORCODE"))
                    calrCodeList.Add(calrCode)
                End If
            End While
            ' The first reader is closed before the second command runs, and Length = 0 empties
            ' the builder so the second query starts from scratch.
            If Not rdr Is Nothing Then rdr.Close()
            cmd.Length = 0
            With cmd
                .Append("SELECT DISTINCT CALIBRATOR.CODE ")
                .Append("FROM CALIBRATOR INNER JOIN ")
                .Append("RECOMMENDEDCALIBRATORS ON CALIBRATOR.CALMODELCODE = RECOMMENDEDCALIBRATORS.CALIBRATORMODELCODE ")
                .Append("WHERE (CALIBRATOR.ISNEWEST = 1) AND RECOMMENDEDCALIBRATORS.PROCEDURECODE = ")
                .Append(procCode)
            End With
            rdr = New OleDbCommand(cmd.ToString(), connection).ExecuteReader(CommandBehavior.SingleResult)
            ' Reset to False after each row so that a match on one row does not suppress the next.
            Dim alreadyInList As Boolean
            While rdr.Read
                If rdr("CODE") IsNot System.DBNull.Value Then
                    calrCode = CInt(rdr("CODE"))
                    For Each addedCalrCode As Integer In calrCodeList
                        If calrCode = addedCalrCode Then
                            alreadyInList = True
                            Exit For
                        End If
                    Next
                    If Not alreadyInList Then
                        calrCodeList.Add(CInt(rdr("CODE")))
                    End If
                    alreadyInList = False
                End If
            End While

        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try
        Return calrCodeList
    End Function

    ''' <summary>
    ''' Runs one query per recommended code and returns Nothing, not an empty list, when the
    ''' procedure has no recommendations. Codes failing the removed, newest, active, weight-set or
    ''' access tests are skipped, so the list can be empty even when codes exist. The result keeps
    ''' code-list order; each ORDER BY sorts only within one code.
    ''' </summary>
    Public Function GetRecommendedCalibratorsList(ByVal bRegular As Boolean, ByVal procCode As Integer, ByVal User As ValleRo.RenleRo.User, _
            ByVal connection As System.Data.IDbConnection, _
            Optional ByVal getOnlyCalibrators As Boolean = False, _
            Optional ByVal getWeightSets As Boolean = False, _
            Optional ByVal getSpecs As Boolean = True, _
            Optional ByVal calSortOrder As ValtaRa.Constants.CalibratorSortOrder = Constants.CalibratorSortOrder.MODEL) As ValtaRa.CalibratorList


        Dim cmd As System.Text.StringBuilder
        Dim rdr As System.Data.IDataReader
        Dim calibratorList As CalibratorList

        cmd = New System.Text.StringBuilder
        rdr = Nothing

        calibratorList = New CalibratorList
        calibratorList.CalibratorSortOrder = calSortOrder
        Try
            Dim calList As ArrayList = GetRecommendedCalibratorCodeList(procCode, connection)
            ' Returning inside Try still runs Finally, where rdr is still Nothing.
            If calList.Count = 0 Then
                Return Nothing
            End If

            For Each calCode As Integer In calList
                cmd.Length = 0
                With cmd
                    .Append("SELECT DISTINCT CALMODEL.MODEL, CALMODEL.DESCRIPTION, CALMODEL.CALRID, MANUFACTUR.NAME AS ")
                    .Append("MANUFACTURER, CALIBRATOR.CODE AS CALRCODE, CALMODEL.CODE AS MODELCODE, CALIBRATOR.CALIBRATORCODE, ")
                    .Append("CALIBRATOR.CALMODELCODE, CALIBRATOR.ISNEWEST, CALIBRATOR.ASSETNUMBER, CALIBRATOR.SERNO, CALIBRATOR.ISACTIVE, ")
                    .Append("CALIBRATOR.PURCHDATE, CALIBRATOR.COVERFACT, CALIBRATOR.CALIBHIERCODE, CALIBRATOR.CALDATE, CALIBRATOR.INTERVAL, ")
                    .Append("CALIBRATOR.INTERVALUNITCODE, CALIBRATOR.DUEDATE, CALIBRATOR.TRACEDOC, ")
                    .Append("CALIBRATOR.REMOVED FROM MANUFACTUR INNER JOIN CALMODEL ON MANUFACTUR.CODE = CALMODEL.MANUFCODE ")
                    .Append("RIGHT OUTER JOIN CALIBRATOR ON CALMODEL.CODE = CALIBRATOR.CALMODELCODE ")
                    If Not User.Supervisor Then
                        .Append("LEFT OUTER JOIN CALIBRATORACCESSIBILITY ON CALIBRATOR.CODE = CALIBRATORACCESSIBILITY.CALIBRATORCODE ")
                        .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) ")
                        ' The calibrator code is appended as a number, limiting each query to one
                        ' recommended calibrator.
                        .Append("AND CALIBRATOR.CODE = ")
                        .Append(calCode)
                        If bRegular Then
                            ' The leading space is needed because calCode is appended without a
                            ' trailing space.
                            .Append(" AND CALMODEL.ISWEIGHTSET = ")
                            .Append(System.Math.Abs(CInt(getWeightSets)))
                        End If
                        .Append(" AND (CALIBRATOR.CODE IN (SELECT DISTINCT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                        .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                        .Append(CType(User, ListObj).DbCode)
                        .Append(")) OR CALIBRATORACCESSIBILITY.CALIBRATORCODE IS NULL) ")
                    Else
                        .Append("WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) ")
                        .Append("AND CALIBRATOR.CODE = ")
                        .Append(calCode)
                        If bRegular Then
                            .Append(" AND CALMODEL.ISWEIGHTSET = ")
                            .Append(System.Math.Abs(CInt(getWeightSets)))
                        End If

                    End If
                    .Append(" ORDER BY CALMODEL.MODEL, CALIBRATOR.SERNO")
                End With
                ' Closes the previous iteration's reader before executing the next query; the last
                ' one is closed in Finally.
                If rdr IsNot Nothing Then rdr.Close()
                rdr = New OleDbCommand(cmd.ToString(), connection).ExecuteReader(CommandBehavior.SingleResult)
                While rdr.Read
                    calibratorList.Add(Me.CreateCalibratorFromReader(rdr, connection))
                End While
            Next
        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try

        If Not getOnlyCalibrators Then
            For Each calib As ValtaRa.Calibrator In calibratorList

                ' Always passes no database conversion and an empty version string, unlike
                ' GetCalibratorsList.
                GetModulesListForCalibrator(True, calib, User, connection, getSpecs, False, "")
                If calib.IOModules.Count > 0 Then
                    For i As Integer = calib.IOModules.Count - 1 To 0 Step -1
                        If getWeightSets And TypeOf calib.IOModules(i) IsNot Weight Then
                            calib.IOModules.RemoveAt(i)
                        ElseIf Not getWeightSets And TypeOf calib.IOModules(i) Is Weight Then
                            calib.IOModules.RemoveAt(i)
                        End If
                    Next
                End If
            Next
        End If
        Return calibratorList
    End Function

    ''' <summary>
    ''' Joins the recommended calibrators for a procedure into one comma-separated string. Rows with
    ''' a model show only the model; rows without one show calibrator and serial number, so rows
    ''' ("A") and (NULL, "B", "12") give "A, B - 12". An OleDbException is written to the console
    ''' and yields an empty string; other exceptions propagate.
    ''' </summary>
    Public Function GetAllRecommendedCalibratorsAsString(ByVal calProcCode As Integer, _
            ByVal connection As System.Data.IDbConnection, _
            ByVal transaction As System.Data.IDbTransaction) As String

        Dim rdr As System.Data.IDataReader = Nothing
        Dim allCalibratorsAsString As String = ""
        Dim separator As String = ""

        Try
            ' The casts need OLE DB objects; another IDbConnection implementation throws
            ' InvalidCastException, while a Nothing transaction stays Nothing.
            cmdGetRecommendedCalibrators.Connection = CType(connection, OleDbConnection)
            cmdGetRecommendedCalibrators.Transaction = CType(transaction, OleDbTransaction)

            cmdGetRecommendedCalibrators.Parameters("PROCEDURECODE").Value = calProcCode
            rdr = cmdGetRecommendedCalibrators.ExecuteReader(CommandBehavior.SingleResult)
            While rdr.Read()
                If rdr("CALMODEL") Is DBNull.Value Then
                    allCalibratorsAsString = allCalibratorsAsString & separator & rdr("CALIBRATOR").ToString & " - " & rdr("SERNO").ToString
                Else
                    allCalibratorsAsString = allCalibratorsAsString & separator & rdr("CALMODEL").ToString
                End If
                ' Set only after the first row is appended, so the string never starts with a
                ' separator.
                separator = ", "
            End While
        Catch exc As OleDb.OleDbException
            Console.WriteLine(exc)
            Return ""
        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try
        Return allCalibratorsAsString

    End Function

    ''' <summary>
    ''' True when the calibrator's code is among the procedure's recommended codes, and also True
    ''' when the procedure has no recommendations at all; GetCalCodeFromCalID is called only when
    ''' the list is not empty.
    ''' </summary>
    Public Function IsCalibratorRecommended(ByVal calib As ValtaRa.Calibrator, _
            ByVal procCode As Integer, ByVal connection As System.Data.IDbConnection) As Boolean
        Dim rtrn As Boolean
        Dim recCalList As ArrayList
        Dim calCode As Integer


        rtrn = False
        recCalList = Me.GetRecommendedCalibratorCodeList(procCode, connection)
        calCode = 0

        If recCalList.Count > 0 Then
            calCode = Me.GetCalCodeFromCalID(calib.GetCalibratorID, connection)
            For Each rCalCode As Integer In recCalList
                If calCode = rCalCode Then
                    rtrn = True
                    Exit For
                End If
            Next
        Else
            rtrn = True
        End If
        Return rtrn

    End Function

    ''' <summary>
    ''' Loads active modules with specs into the first list entry whose DbCalrCode matches calib,
    ''' not into calib itself, and returns the same list instance.
    ''' </summary>
    Public Function GetModulesList(ByVal calib As ValtaRa.Calibrator, _
        ByVal calibratorList As ValtaRa.CalibratorList, ByVal User As ValleRo.RenleRo.User, _
        ByVal connection As System.Data.IDbConnection) As ValtaRa.CalibratorList

        For Each calibItem As ValtaRa.Calibrator In calibratorList
            If calibItem.DbCalrCode = calib.DbCalrCode Then
                Me.GetModulesListForCalibrator(True, calibItem, User, connection, True, False, "")
                Exit For
            End If
        Next

        Return calibratorList

    End Function

    ''' <summary>
    ''' Maps the ID to a calibrator code, then reads the row with cmdGetCalByCode; ANDALSO is 0 when
    ''' inactive calibrators should be included and 1 otherwise. Returns Nothing for a Nothing ID or
    ''' when no row matches; if several rows match, the last one wins.
    ''' </summary>
    Public Function GetCalibratorsSpecs(ByVal calID As ValtaRa.CalibratorID, ByVal connection As IDbConnection, _
        Optional ByVal bBxCalibrator As Boolean = False, Optional ByVal bGetAlsoInactive As Boolean = False) As ValtaRa.Calibrator
        Dim rdr As System.Data.IDataReader
        Dim cal As ValtaRa.Calibrator
        Dim calCode As Integer

        If calID Is Nothing Then
            Return Nothing
        End If

        cal = Nothing
        calCode = Me.GetCalCodeFromCalID(calID, connection)

        rdr = Nothing
        cmdGetCalByCode.Connection = connection
        Try
            cmdGetCalByCode.Parameters("CALRCODE").Value = calCode
            If bGetAlsoInactive Then 'damit in id.orig auch inactive kalibratoren sichtbar sind
                cmdGetCalByCode.Parameters("ANDALSO").Value = 0
            Else
                cmdGetCalByCode.Parameters("ANDALSO").Value = 1
            End If
            rdr = cmdGetCalByCode.ExecuteReader(CommandBehavior.SingleResult)
            While rdr.Read
                cal = CreateCalibratorFromReader(rdr, connection, bBxCalibrator)
            End While
        Finally
            If rdr IsNot Nothing Then rdr.Close()
        End Try
        If cal Is Nothing Then
            Return Nothing
        End If
        ' Loads modules through the supervisor overload with bOnlyActive False.
        Me.GetModulesListForCalibrator(False, cal, connection)
        Return cal
    End Function

#End Region

#Region "Private and Protected Overrides"

    ''' <summary>
    ''' Builds a BxCalibrator or a plain Calibrator from the reader's current row. The list methods
    ''' use the default False, so their SELECT need not contain NOTE or CALIBHIER, which only the
    ''' BxCalibrator path reads.
    ''' </summary>
    Private Function CreateCalibratorFromReader(ByVal rdr As System.Data.IDataReader, ByVal connection As System.Data.IDbConnection, Optional ByVal bBxCalibrator As Boolean = False) As ValtaRa.Calibrator
        Dim calib As ValtaRa.Calibrator
        If bBxCalibrator Then
            calib = New PrivoTia.BxCalibrator(ReadDb.GetInt32(rdr, "CALRCODE"), ReadDb.GetInt32(rdr, "MODELCODE"))
        Else
            calib = New ValtaRa.Calibrator(ReadDb.GetInt32(rdr, "CALRCODE"), ReadDb.GetInt32(rdr, "MODELCODE"))
        End If
        ' The model's CALRID is stored as an unsigned value in ModelCode.
        calib.ModelCode = ReadDb.GetUInt32(rdr, "CALRID")
        Me.ReadModelData(calib, rdr, connection)

        calib.AssetNbr = ReadDb.GetString(rdr, "ASSETNUMBER")
        calib.SerialNbr = ReadDb.GetString(rdr, "SERNO")
        calib.Certification = ReadDb.GetString(rdr, "TRACEDOC")
        If bBxCalibrator Then
            CType(calib, PrivoTia.BxCalibrator).Note = ReadDb.GetString(rdr, "NOTE")
            CType(calib, PrivoTia.BxCalibrator).IsActive = Convert.ToBoolean(ReadDb.GetInt32(rdr, "ISACTIVE"))
            CType(calib, PrivoTia.BxCalibrator).PurchDate = ReadDb.GetDateTime(rdr, "PURCHDATE")
            CType(calib, PrivoTia.BxCalibrator).CalibrationDate = ReadDb.GetDateTime(rdr, "CALDATE")
            CType(calib, PrivoTia.BxCalibrator).Hierarchy = ReadDb.GetString(rdr, "CALIBHIER")
            CType(calib, PrivoTia.BxCalibrator).DueDate = ReadDb.GetDateTime(rdr, "DUEDATE")
            CType(calib, PrivoTia.BxCalibrator).Interval = ReadDb.GetInt32(rdr, "INTERVAL")
            CType(calib, PrivoTia.BxCalibrator).IntervalUnit = ReadDb.GetInt32(rdr, "INTERVALUNITCODE")
            Dim calibrAccessRdr As System.Data.IDataReader
            ' The shared accessibility command is reset and rebound on each call, then every
            ' PGRPCODE for this calibrator is added to Accessibility.
            AldeNex.Helpers.ClearParameters(Me.cmdGetCalibratorAccessibility.Parameters)
            Me.cmdGetCalibratorAccessibility.Connection = connection
            Me.cmdGetCalibratorAccessibility.Parameters("CALIBRATORCODE").Value = ReadDb.GetInt32(rdr, "CALRCODE")
            calibrAccessRdr = Me.cmdGetCalibratorAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            While calibrAccessRdr.Read
                CType(calib, PrivoTia.BxCalibrator).Accessibility.Add(ReadDb.GetInt32(calibrAccessRdr, "PGRPCODE"))
            End While
            calibrAccessRdr.Close()
        End If
        ' With CALDATE, INTERVAL and INTERVALUNITCODE all present, a full interval is built; with
        ' only CALDATE, interval 0 and unit -50 are used. In both cases a stored DUEDATE goes to
        ' DueDateDatabase. Without CALDATE, DueCaln is left as it was. Any exception here is
        ' discarded, so the calibrator is still returned.
        Try
            If rdr("CALDATE") IsNot DBNull.Value AndAlso rdr("INTERVAL") IsNot DBNull.Value AndAlso _
                    rdr("INTERVALUNITCODE") IsNot System.DBNull.Value Then
                calib.DueCaln = New CalnIntrvlFixed(ReadDb.GetDateTime(rdr, "CALDATE"), ReadDb.GetInt32(rdr, "INTERVAL"), ReadDb.GetInt32(rdr, "INTERVALUNITCODE"))
                If rdr("DUEDATE") IsNot DBNull.Value Then calib.DueCaln.DueDateDatabase = ReadDb.GetDateTime(rdr, "DUEDATE")
            ElseIf rdr("CALDATE") IsNot DBNull.Value Then
                calib.DueCaln = New CalnIntrvlFixed(ReadDb.GetDateTime(rdr, "CALDATE"), 0, -50)
                If rdr("DUEDATE") IsNot DBNull.Value Then calib.DueCaln.DueDateDatabase = ReadDb.GetDateTime(rdr, "DUEDATE")

            End If
        Catch
        End Try

        Return calib
    End Function

    ''' <summary>
    ''' Writes the model name and the manufacturer returned by AdaptManufacturer onto the object
    ''' passed in, and returns that same object.
    ''' </summary>
    Private Function ReadModelData(ByVal model As CalrModel, ByVal rdr As System.Data.IDataReader, ByVal connection As System.Data.IDbConnection) As CalrModel

        model.Model = ReadDb.GetString(rdr, "MODEL")
        model.Manufacturer = Me.AdaptManufacturer(ReadDb.GetString(rdr, "MANUFACTURER"), connection, Nothing)
        Return model
    End Function

    ''' <summary>
    ''' Loads a calibrator's modules as a supervisor, with specs and without database conversion.
    ''' </summary>
    Private Sub GetModulesListForCalibrator(ByVal bOnlyActive As Boolean, ByVal calr As ValtaRa.Calibrator, _
            ByVal connection As System.Data.IDbConnection)
        Dim User As New ValleRo.RenleRo.User("", 0)
        User.Supervisor = True
        Me.GetModulesListForCalibrator(bOnlyActive, calr, User, connection, True, False, "")
    End Sub

#End Region

End Class
