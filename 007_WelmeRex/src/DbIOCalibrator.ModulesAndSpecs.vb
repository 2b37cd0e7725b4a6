' Loads the I/O modules of one calibrator from the database into its IOModules collection and,
' optionally, their range specifications. GetModulesListForCalibrator builds a single SQL query
' over the module, model, reference sensor and accessibility tables. Each row goes through Create,
' which picks a module class from TYPECODE, and then through GetData/GetModuleData, which fill
' serial number, dates and the due-calibration interval. GetAllSuppData then reads the MODRANGE
' rows for every loaded module in one query and attaches them as specs by CALMODULECODE. Weights
' left without specs are then dropped. The fromDBVersion and bDBConversion arguments let the same
' queries run against older schemas during conversion.
Option Strict On

Imports System.ComponentModel
Imports System.Data.OleDb
Imports AldeNex
Imports AldeNex.Helpers
Imports ValtaRa
Imports ValleRo.Helpers
Imports TalbedexLang.Language

Partial Public Class DbIOCalibrator
    Inherits Component

#Region " Module Accessibility"

#Region " Database Command Objects "
#End Region

#End Region

#Region " Calibrator Retrival "

    ''' <summary>
    ''' Fills calr.IOModules for the calibrator identified by calr.DbCalrCode. bOnlyActive adds an
    ''' ISACTIVE filter, and a non-supervisor User only sees modules allowed for their person
    ''' groups. getSpecs controls whether range specs are loaded afterwards.
    ''' </summary>
    Private Sub GetModulesListForCalibrator(ByVal bOnlyActive As Boolean, ByRef calr As Calibrator,
                                            ByVal User As ValleRo.RenleRo.User,
                                            ByVal connection As IDbConnection,
                                            Optional ByVal getSpecs As Boolean = True,
                                            Optional ByVal bDBConversion As Boolean = False,
                                            Optional ByVal fromDBVersion As String = "")
        ' A calibrator that already holds modules is left untouched, so a reload must clear
        ' IOModules first or the old modules stay as they are.
        If calr Is Nothing Then Exit Sub
        If calr.IOModules.Count > 0 Then Exit Sub

        Dim sCommand As New System.Text.StringBuilder
        Dim reader As OleDbDataReader = Nothing
        ' Name of the MODULEMODEL column that flags external modules. Outside conversion it is
        ' always EXTERNALMODULE.
        Dim sExternalModuleName As String = "EXTERNALMODULE"

        ' During conversion the source schema may still have the column under the name EXTERNAL.
        ' The catalog view is chosen by dialect, and a count above zero switches every later
        ' reference to that name. If no row is read, the default is kept.
        If bDBConversion Then
            Dim sCmd As String = ""
            If IsOracle Then
                sCmd = "SELECT count(*) as ISROWFOUND FROM USER_TAB_COLUMNS " & _
                    "WHERE table_name = 'MODULEMODEL' AND column_name = 'EXTERNAL'"
            Else
                sCmd = "SELECT count(*) as ISROWFOUND FROM INFORMATION_SCHEMA.COLUMNS " & _
                    "WHERE TABLE_NAME = 'MODULEMODEL' AND COLUMN_NAME = 'EXTERNAL'"
            End If

            Dim cmd As New OleDbCommand(sCmd, CType(connection, OleDbConnection))
            reader = cmd.ExecuteReader(CommandBehavior.SingleResult)
            If reader.Read() Then
                If ReadDb.GetInt32(reader, "ISROWFOUND") > 0 Then
                    sExternalModuleName = "EXTERNAL"
                Else
                    sExternalModuleName = "EXTERNALMODULE"
                End If
            End If
            ' The same reader variable is reused for the main query, and the Finally only closes
            ' the reader assigned last, so this one is closed here.
            reader.Close()
        End If


        ' NOTE is cast to a 4000-character string type, and the type name differs per dialect.
        Dim sVarchar As String
        If IsOracle Then
            sVarchar = "varchar2"
        Else
            sVarchar = "nvarchar"
        End If

        Try
            With sCommand
                .Append("SELECT DISTINCT CALMODEL.CALRID, MODULEMODEL.TYPECODE, CALMODULE.CODE AS MODULECODE, MODULEMODEL.CODE AS MODELCODE, ")
                .Append("MODULEMODEL.MODEL, MANUFACTUR.NAME AS MANUFACTURER, MODULEMODEL." & sExternalModuleName & ", CALMODULE.CALIBRATORCODE, CALMODULE.SERNO, CALMODULE.ASSETNUMBER, CALMODULE.ISACTIVE, ")
                ' in version 1.19 column AUTOMATICSPECS of CALMODULE was replaced with MANUAUTOM of CALMODULE to indicate whether the database really contains specifications
                If fromDBVersion Is Nothing Or (Not fromDBVersion Is Nothing AndAlso (fromDBVersion.Length = 0 Or fromDBVersion >= "1.19")) Then
                    ' AUTOMATICSPECS is selected when fromDBVersion is Nothing or empty, or
                    ' compares as a string at or above "1.19"; for example "1.18" leaves the
                    ' column out of the select list.
                    .Append("CALMODULE.AUTOMATICSPECS, ")
                End If
                ' as of 1.30
                If fromDBVersion Is Nothing Or (Not fromDBVersion Is Nothing AndAlso (fromDBVersion.Length = 0 Or fromDBVersion >= "1.30")) Then
                    ' Same rule with "1.30" as the threshold: "1.29" omits EXCLUDEUNCERTAINTY,
                    ' while an empty version includes it.
                    .Append("MODULEMODEL.EXCLUDEUNCERTAINTY, ")
                End If
                .Append("CALMODULE.PURCHDATE, CALMODULE.DUEDATE, CALMODULE.CALDATE, CALMODULE.INTERVAL, MEASUNIT.QUANTITYCODE AS INTERVALQTY, ")
                .Append("CALMODULE.INTERVALUNITCODE, CALMODULE.TRACEDOC, CALMODULE.CALLABORATORY, CALMODULE.PROTOCOLCODE, CALMODULE.CONNECTIONSTRING, CALMODULE.REFSENSORCODE, ")
                .Append("cast(CALMODULE.NOTE as " & sVarchar & "(4000)) AS NOTE, CALMODULE.CALLABORATORY, REFERENCESENSOR.INPQTYCODE, REFERENCESENSOR.INPUTUNITCODE, REFERENCESENSOR.INPUT0, ")
                .Append("REFERENCESENSOR.INPUT100, REFERENCESENSOR.OUTQTYCODE, REFERENCESENSOR.OUTPUTUNITCODE, REFERENCESENSOR.OUTPUT0, REFERENCESENSOR.OUTPUT100, ")
                .Append("SENSORTYPE.SENSORFAMILYCODE AS SNSRFAMILY, REFERENCESENSOR.STYPECODE AS SNSRTYPE, REFERENCESENSOR.TEMPSCALECODE, ")
                .Append("REFERENCESENSOR.RJMODECODE AS RJMODE, REFERENCESENSOR.RJVALUE, REFERENCESENSOR.RJUNITCODE, REFERENCESENSOR.WIRECOUNTCODE, ")
                .Append("REFERENCESENSOR.EXTSTYPECODE AS EXTSNSRTYPE, REFERENCESENSOR.EXTWIRECOUNTCODE, REFERENCESENSOR.CORRECTION, ")
                ' REFERENCESENSOR is outer-joined, so modules without a reference sensor still
                ' return a row with null sensor columns. Create relies on a null OUTQTYCODE when
                ' it chooses the reference class.
                .Append("REFERENCESENSOR.ACCURACY, CALIBRATOR.CODE FROM REFERENCESENSOR LEFT OUTER JOIN SENSORTYPE ON REFERENCESENSOR.STYPECODE = SENSORTYPE.CODE ")
                .Append("RIGHT OUTER JOIN CALIBRATOR INNER JOIN CALMODEL INNER JOIN CALMODMODEL ON CALMODEL.CODE = CALMODMODEL.CALMODELCODE ")
                .Append("INNER JOIN CALMODULE ON CALMODMODEL.MODMODELCODE = CALMODULE.MODMODELCODE ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE ")
                .Append("INNER JOIN MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE LEFT OUTER JOIN ")
                .Append("MANUFACTUR ON MODULEMODEL.MANUFCODE = MANUFACTUR.CODE ON REFERENCESENSOR.CODE = CALMODULE.REFSENSORCODE ")
                .Append("LEFT OUTER JOIN MEASUNIT ON CALMODULE.INTERVALUNITCODE = MEASUNIT.CODE ")
                If Not User.Supervisor Then
                    ' For non-supervisors the accessibility table is left-joined, so a module with
                    ' no accessibility rows yields a null CALMODULECODE, which the filter below
                    ' accepts as open to everyone.
                    .Append("LEFT OUTER JOIN CALMODULEACCESSIBILITY ON CALMODULE.CODE = CALMODULEACCESSIBILITY.CALMODULECODE ")
                End If
                ' The WHERE clause has two OR'ed branches, each repeating the
                ' removed/newest/active conditions. The first takes modules assigned to this
                ' calibrator. The second takes modules with no calibrator code whose model carries
                ' the external flag.
                .Append("WHERE (CALMODULE.REMOVED = 0) AND (CALMODULE.ISNEWEST = 1) AND  ")
                If bOnlyActive Then
                    .Append(" (CALMODULE.ISACTIVE = 1) AND  ")
                End If
                .Append("(CALIBRATOR.CODE = CALMODULE.CALIBRATORCODE) AND (CALIBRATOR.CODE = ")
                ' The calibrator code is written into the SQL text as a literal rather than passed
                ' as a parameter.
                .Append(calr.DbCalrCode)
                .Append(") ")
                If Not User.Supervisor Then
                    ' A module passes if one of the user's person groups, found through
                    ' PERSONLINK, is listed for it, or if it has no accessibility rows at all.
                    .Append("AND (CALMODULE.CODE IN (SELECT DISTINCT CALMODULECODE FROM CALMODULEACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    .Append(User.DbCode)
                    .Append(")) OR CALMODULEACCESSIBILITY.CALMODULECODE IS NULL) ")
                End If
                .Append("OR (CALMODULE.REMOVED = 0) AND (CALMODULE.ISNEWEST = 1) AND ")
                If bOnlyActive Then
                    .Append(" (CALMODULE.ISACTIVE = 1) AND  ")
                End If
                .Append("(CALIBRATOR.CODE = ")
                .Append(calr.DbCalrCode)
                .Append(") AND (CALMODULE.CALIBRATORCODE IS NULL) AND (MODULEMODEL." & sExternalModuleName & " = 1) ")
                If Not User.Supervisor Then
                    .Append("AND (CALMODULE.CODE IN (SELECT DISTINCT CALMODULECODE FROM CALMODULEACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    .Append(User.DbCode)
                    .Append(")) OR CALMODULEACCESSIBILITY.CALMODULECODE IS NULL) ")
                End If
                ' This ordering fixes the order of IOModules: by calibrator code descending, then
                ' model name, then serial number.
                .Append("ORDER BY CALMODULE.CALIBRATORCODE DESC, MODULEMODEL.MODEL, CALMODULE.SERNO")
            End With

            Dim cmd As New OleDbCommand(sCommand.ToString, CType(connection, OleDbConnection))
            reader = cmd.ExecuteReader(CommandBehavior.SingleResult)

            ' Rows whose type Create does not build come back as Nothing and are skipped. A row
            ' that throws while being built is dropped, and the loop moves on to the next row.
            Do While reader.Read
                Try
                    Dim lModule As DAModule = GetData(Create(reader), reader, sExternalModuleName, calr, connection)
                    If Not lModule Is Nothing Then
                        ' The back-reference to the calibrator is set before the module is added.
                        lModule.Calr = calr
                        calr.IOModules.Add(lModule)
                    End If
                Catch ex As Exception
                End Try
            Loop

            reader.Close()

            ' Specs for all loaded modules are read in one query rather than one per module.
            If getSpecs Then
                Try
                    ' Errors are passed on to the caller, so partial specs are not kept
                    ' as if loading had succeeded.
                    GetAllSuppData(calr, connection, fromDBVersion)
                Catch ex As Exception
                    Throw
                End Try
            End If

            ' Updated to fix a bug
            If calr.IOModules.Count > 0 Then
                ' The loop runs backwards so that RemoveAt(i) only shifts entries already visited.
                ' For example, removing index 3 of 5 leaves indexes 0 to 2 still to be checked,
                ' unchanged.
                For i As Integer = calr.IOModules.Count - 1 To 0 Step -1
                    Dim module1 As DAModule = CType(calr.IOModules(i), DAModule)

                    If TypeOf (module1) Is Weight Then

                        Dim weightModule As Weight = DirectCast(module1, Weight)

                        ' This also runs when getSpecs is False. In that case weights have
                        ' received no specs from this method and are removed.
                        If weightModule.Specs.Count = 0 Then

                            calr.IOModules.RemoveAt(i)

                        End If


                    End If
                Next

            End If


        Finally
            ' Also covers an exception thrown between ExecuteReader and the explicit Close calls
            ' above.
            If Not reader Is Nothing Then reader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the module object for the current row. The last argument is True when the row's
    ''' OUTQTYCODE is null, which is also the case when no reference sensor was joined.
    ''' </summary>
    Public Shared Function Create(ByVal rdr As OleDbDataReader) As DAModule
        Return Create(ReadDb.GetInt32(rdr, "MODULECODE"), ReadDb.GetInt32(rdr, "MODELCODE"), ReadDb.GetInt32(rdr, "TYPECODE"), ReadDb.IsNull(rdr, "OUTQTYCODE"))
    End Function

    ''' <summary>
    ''' Maps a module type code to its class. Measurement modules and weights are built directly. A
    ''' reference module becomes RefSensor when isRefSensor is True and RefXMTR otherwise. Control
    ''' devices, digital ports and unknown codes return Nothing, which the loader treats as a row to
    ''' skip.
    ''' </summary>
    Public Shared Function Create(ByVal codeModule As Integer, ByVal codeModel As Integer, ByVal codeType As Integer, ByVal isRefSensor As Boolean) As DAModule
        Select Case codeType
            Case Constants.ModuleTypes.MEASUREMENT
                Return New MeasModule(codeModule, codeModel)

            Case Constants.ModuleTypes.REFERENCE
                If isRefSensor Then
                    Return New RefSensor(codeModule, codeModel)
                Else
                    Return New RefXMTR(codeModule, codeModel)
                End If

            Case Constants.ModuleTypes.CNTRLDEV
                Return Nothing
            Case Constants.ModuleTypes.DIGITALPORT
                Return Nothing
            Case Constants.ModuleTypes.WEIGHT
                Return New Weight(codeModule, codeModel)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Completes a module from the current row. Only MeasModule instances read further columns. For
    ''' a BxCalibrator the created object is replaced by a new BxModule built from the same module
    ''' and model codes. Any other module is returned as created.
    ''' </summary>
    Private Function GetData(ByVal modle As DAModule, ByVal rdr As OleDbDataReader, ByVal sExternalModuleName As String, ByVal calr As Calibrator, ByVal connection As IDbConnection) As DAModule
        If modle Is Nothing Then
            Return modle
        End If

        If TypeOf (modle) Is MeasModule Then
            If TypeOf (calr) Is PrivoTia.BxCalibrator Then
                Dim eModle As PrivoTia.BxModule = New PrivoTia.BxModule(ReadDb.GetInt32(rdr, "MODULECODE"), ReadDb.GetInt32(rdr, "MODELCODE"))
                Return GetModuleData(eModle, rdr, sExternalModuleName, connection)
            Else
                Return GetModuleData(CType(modle, [Module]), rdr, sExternalModuleName, connection)

            End If


        ElseIf TypeOf (modle) Is CntrlDev Then
            ' Not reached from GetModulesListForCalibrator, because Create never returns control
            ' devices or digital ports.
            Throw New NotImplementedException

        ElseIf TypeOf (modle) Is DigitalPort Then
            Throw New NotImplementedException
        Else
            Return modle
        End If
    End Function

    ''' <summary>
    ''' Copies the row's columns onto the module after loading its model data from the same row.
    ''' BxModule instances also receive asset, activity, date, interval and note fields, plus their
    ''' accessibility groups from a separate query. The due-calibration object is built last.
    ''' </summary>
    Private Function GetModuleData(ByVal modle As ValtaRa.Module, ByVal rdr As IDataReader, ByVal sExternalModuleName As String, ByVal connection As IDbConnection) As [Module]
        GetModuleModelsDta(modle.Model, rdr, sExternalModuleName, connection)

        modle.SerialNbr = ReadDb.GetString(rdr, "SERNO")
        modle.CalnLabs = ReadDb.GetString(rdr, "CALLABORATORY")

        '...Certification (obsolte)
        modle.Certification = ReadDb.GetString(rdr, "TRACEDOC")

        If TypeOf (modle) Is PrivoTia.BxModule Then
            Dim eModle As PrivoTia.BxModule = DirectCast(modle, PrivoTia.BxModule)
            eModle.AssetNbr = ReadDb.GetString(rdr, "ASSETNUMBER")
            eModle.IsActive = (ReadDb.GetInt32(rdr, "ISACTIVE") <> 0)
            eModle.AutomaticSpecsUpdate = ReadDb.GetBool(rdr, "AUTOMATICSPECS")

            Dim refmodle As ValtaRa.Module = eModle
            refmodle.Certification = ReadDb.GetString(rdr, "TRACEDOC")

            eModle.PurchDate = ReadDb.GetDateTime(rdr, "PURCHDATE")
            eModle.CalibrationDate = ReadDb.GetDateTime(rdr, "CALDATE")
            eModle.DueDate = ReadDb.GetDateTime(rdr, "DUEDATE")
            eModle.Interval = ReadDb.GetInt32(rdr, "INTERVAL")
            eModle.IntervalUnit = ReadDb.GetInt32(rdr, "INTERVALUNITCODE")
            eModle.Note = ReadDb.GetString(rdr, "NOTE")

            Dim reader As IDataReader
            ' The shared prepared command is cleared and rebound to this connection on every call,
            ' so it always runs against the caller's connection with only this module's code.
            ClearParameters(cmdGetModuleAccessability.Parameters)
            cmdGetModuleAccessability.Connection = CType(connection, OleDbConnection)
            cmdGetModuleAccessability.Parameters("CALMODULECODE").Value = ReadDb.GetInt32(rdr, "MODULECODE")
            reader = cmdGetModuleAccessability.ExecuteReader(CommandBehavior.SingleResult)

            ' Every PGRPCODE row is appended, so the list holds exactly the groups returned for
            ' this module code.
            Do While reader.Read
                eModle.Accessibility.Add(ReadDb.GetInt32(reader, "PGRPCODE"))
            Loop

            reader.Close()
        End If

        Try
            ' A due-calibration object exists only when CALDATE is set. If INTERVAL and
            ' INTERVALUNITCODE are both present, they are used: INTERVAL 12 with a month unit code
            ' gives CalnIntrvlFixed(CALDATE, 12, that unit). Otherwise the interval becomes 0
            ' months. A stored DUEDATE is kept separately as DueDateDatabase in both cases.
            If rdr("CALDATE") IsNot DBNull.Value Then
                If (rdr("INTERVAL") IsNot DBNull.Value) AndAlso (rdr("INTERVALUNITCODE") IsNot DBNull.Value) Then
                    modle.DueCaln = New CalnIntrvlFixed(ReadDb.GetDateTime(rdr, "CALDATE"), ReadDb.GetInt32(rdr, "INTERVAL"), ReadDb.GetInt32(rdr, "INTERVALUNITCODE"))
                    If rdr("DUEDATE") IsNot DBNull.Value Then
                        modle.DueCaln.DueDateDatabase = ReadDb.GetDateTime(rdr, "DUEDATE")
                    End If
                Else
                    ' A zero interval still records the calibration date when the interval columns
                    ' are null.
                    modle.DueCaln = New CalnIntrvlFixed(ReadDb.GetDateTime(rdr, "CALDATE"), 0, CInt(ValtaRa.Constants.Units.MONTH))
                    If rdr("DUEDATE") IsNot DBNull.Value Then
                        modle.DueCaln.DueDateDatabase = ReadDb.GetDateTime(rdr, "DUEDATE")
                    End If
                End If
            End If
        Catch
            'do nothing
        End Try

        Return modle

    End Function

    ''' <summary>
    ''' Per-module path: only MeasModule instances get specs, loaded by their own query.
    ''' </summary>
    Private Sub GetSuppData(ByVal mdle As DAModule, ByVal connection As IDbConnection)
        If Not mdle Is Nothing AndAlso TypeOf mdle Is MeasModule Then
            GetSpecsList(CType(mdle, MeasModule), connection)
        End If
    End Sub

    ''' <summary>
    ''' Since calr is typed as Calibrator, the TypeOf test passes whenever calr is not Nothing, so
    ''' this acts as a Nothing check only.
    ''' </summary>
    Private Sub GetAllSuppData(ByVal calr As Calibrator, ByVal connection As IDbConnection, Optional ByVal fromDBVersion As String = "")
        If Not calr Is Nothing AndAlso TypeOf calr Is Calibrator Then
            GetAllSpecsList(calr, connection, fromDBVersion)
        End If
    End Sub

    ''' <summary>
    ''' Loads the specs of one module with the prepared command keyed by its DbCode. Each spec's
    ''' operating-temperature unit is then swapped for the full unit object from the shared unit
    ''' list.
    ''' </summary>
    Private Sub GetSpecsList(ByRef mdle As MeasModule, ByVal connection As IDbConnection)
        Dim reader As IDataReader
        Dim lstUnitsData As MeasUnitsList
        Dim mSpecs As ModuleSpecs

        ClearParameters(cmdSelectModuleSpecsByCalModule.Parameters)
        cmdSelectModuleSpecsByCalModule.Connection = CType(connection, OleDbConnection)
        cmdSelectModuleSpecsByCalModule.Parameters("CALMODULECODE").Value = mdle.DbCode
        reader = cmdSelectModuleSpecsByCalModule.ExecuteReader(CommandBehavior.SingleResult)

        ' The unit list is fetched once per call and shared by every spec built from the reader.
        lstUnitsData = _dbIOQuantity.GetAllMeasUnitData(connection)

        Do While reader.Read
            mdle.Specs.Add(CreateSpecs(reader, lstUnitsData))
        Loop
        reader.Close()

        ' Units are matched by UnitCode. When no entry matches, the unit stays as CreateSpecs left
        ' it.
        For Each mSpecs In mdle.Specs
            For i As Integer = 0 To lstUnitsData.Count - 1
                If lstUnitsData.Item(i).UnitCode = mSpecs.OperatingTemperature.Unit.UnitCode Then
                    mSpecs.OperatingTemperature.Unit = lstUnitsData.Item(i)
                    Exit For
                End If
            Next i

            ' The exclude range is given the same unit object as the operating temperature, so
            ' both refer to one instance.
            mSpecs.TemperatureExcludeRange.Unit = mSpecs.OperatingTemperature.Unit
            If TypeOf (mSpecs) Is TemperatureModuleSpecs Then
                _dbIOQuantity.SupplementMeasUnitData(lstUnitsData, CType(mSpecs, TemperatureModuleSpecs).Sensor,
                    connection)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads specs for every module of the calibrator in one MODRANGE query and distributes the
    ''' rows to modules by CALMODULECODE.
    ''' </summary>
    Private Sub GetAllSpecsList(ByRef calr As Calibrator, ByVal connection As IDbConnection, Optional ByVal fromDBVersion As String = "")
        'get specifications for all modules of a calibrator
        Dim sCommand As New System.Text.StringBuilder
        Dim mdle As DAModule

        With sCommand
            .Append("SELECT MODRANGE.CODE, MODRANGE.CALMODULECODE, MODRANGE.RANGENAME, MODRANGE.ISMANUFSPEC, MODRANGE.QUANTITYCODE, ")
            ' Resolution columns are left out only for a non-empty version below "1.18" as a
            ' string, such as "1.17". An empty version selects them.
            If fromDBVersion <> "" AndAlso fromDBVersion < "1.18" Then
                .Append("MODRANGE.DIOMCODE, MODRANGE.RANGE0, MODRANGE.RANGE100, ")
            Else
                .Append("MODRANGE.DIOMCODE, MODRANGE.RANGE0, MODRANGE.RANGE0RESOLUTION, MODRANGE.RANGE100, MODRANGE.RANGE100RESOLUTION, ")
            End If
            .Append("MODRANGE.RANGEUNITCODE, MODRANGE.PTYPECODE, MODRANGE.TEMPSCALECODE, SENSORTYPE.SENSORFAMILYCODE AS SNSRFAMILY, ")
            .Append("MODRANGE.STYPECODE AS SNSRTYPE, MODRANGE.RJMODECODE AS RJMODE, MODRANGE.RJVALUE, MODRANGE.RJUNITCODE, ")
            .Append("MODRANGE.WIRECOUNTCODE, EXTSENSORTYPE.SENSORFAMILYCODE AS EXTSNSRFAMILY, MODRANGE.EXTSTYPECODE AS EXTSNSRTYPE, ")
            .Append("MODRANGE.EXTWIRECOUNTCODE, MODRANGE.MINOPTEMP, MODRANGE.MAXOPTEMP, MODRANGE.MINREFTEMP, MODRANGE.MAXREFTEMP, ")
            .Append("MODRANGE.TEMPCOEFF, MODRANGE.TEMPUNITCODE, MODRANGE.BASEERROR, MODRANGE.RELATIVEERROR, ")
            .Append("MODRANGE.SUPERPOSMETHODCODE, MODRANGE.SPECFORMCODE, MeasUnit.SIUNIT, MeasUnit.REFERUNITCODE, MeasUnit.Factor, ")
            .Append("MEASUNIT.CONSTANT, MODRANGE.TEMPCOEFFRESOLUTION, MODRANGE.BASEERRORRESOLUTION, MODRANGE.RELATIVEERRORRESOLUTION, ")
            .Append("MEASUNIT.UNITNAME, MEASUNIT.QUANTITYCODE AS Expr1, MEASUNIT.SYSTEMCODE ")
            .Append("FROM MODRANGE LEFT OUTER JOIN ")
            .Append("MEASUNIT ON MODRANGE.RANGEUNITCODE = MEASUNIT.CODE LEFT OUTER JOIN ")
            .Append("SENSORTYPE EXTSENSORTYPE ON MODRANGE.EXTSTYPECODE = EXTSENSORTYPE.CODE LEFT OUTER JOIN ")
            .Append("SENSORTYPE ON MODRANGE.STYPECODE = SENSORTYPE.CODE ")
        End With

        ' Builds an OR list of module codes: for codes 11 and 12 the text becomes "WHERE
        ' (MODRANGE.CALMODULECODE = 11 OR MODRANGE.CALMODULECODE = 12)". With no modules no WHERE
        ' is added, but the rows returned match no module, so nothing is attached.
        Dim iCount As Integer = 0
        For Each mdle In calr.IOModules
            If iCount = 0 Then
                sCommand.Append("WHERE (MODRANGE.CALMODULECODE = " & mdle.DbCode.ToString)
            Else
                sCommand.Append(" OR MODRANGE.CALMODULECODE = " & mdle.DbCode.ToString)
            End If
            iCount += 1
        Next
        If iCount > 0 Then
            sCommand.Append(")")
        End If

        Dim reader As IDataReader = (New OleDbCommand(sCommand.ToString, CType(connection, OleDbConnection))).ExecuteReader(CommandBehavior.SingleResult)

        Dim lstUnitsData As MeasUnitsList

        ' 5/30/2008 Do not retrieve UnitsData for each module reset
        'For discussion see TSCalInfo.LoadModuleSpecs
        lstUnitsData = _dbIOQuantity.GetAllMeasUnitData(connection)

        Dim mSpecs As ModuleSpecs
        Dim iUnit As Integer
        ' Each row goes to the first module whose DbCode equals its CALMODULECODE. BxCalibrator
        ' modules are iterated as BxModule, and all others as MeasModule.
        Do While reader.Read
            If TypeOf calr Is PrivoTia.BxCalibrator Then
                For Each calModule As PrivoTia.BxModule In calr.IOModules
                    If calModule.DbCode = ReadDb.GetInt32(reader, "CALMODULECODE") Then
                        calModule.Specs.Add(CreateSpecs(reader, lstUnitsData))
                        ' After each add, all specs of that module are resolved again, not only
                        ' the new one. A module with three ranges goes through 1+2+3 = 6
                        ' resolutions, with the same result because an already-resolved unit
                        ' matches its own code.
                        For Each mSpecs In calModule.Specs
                            For iUnit = 0 To lstUnitsData.Count - 1
                                If lstUnitsData.Item(iUnit).UnitCode = mSpecs.OperatingTemperature.Unit.UnitCode Then
                                    mSpecs.OperatingTemperature.Unit = lstUnitsData.Item(iUnit)
                                    Exit For
                                End If
                            Next iUnit

                            mSpecs.TemperatureExcludeRange.Unit = mSpecs.OperatingTemperature.Unit
                            If TypeOf (mSpecs) Is TemperatureModuleSpecs Then
                                _dbIOQuantity.SupplementMeasUnitData(lstUnitsData, CType(mSpecs, TemperatureModuleSpecs).Sensor,
                                    connection)
                            End If
                        Next
                        ' Stops at the first matching module, so if two modules shared a code only
                        ' the first would receive the row.
                        Exit For
                    End If
                Next
            Else
                ' Same matching and unit resolution as the BxCalibrator branch, for ordinary
                ' modules.
                For Each calModule As MeasModule In calr.IOModules
                    If calModule.DbCode = ReadDb.GetInt32(reader, "CALMODULECODE") Then
                        calModule.Specs.Add(CreateSpecs(reader, lstUnitsData))

                        For Each mSpecs In calModule.Specs
                            For iUnit = 0 To lstUnitsData.Count - 1
                                If lstUnitsData.Item(iUnit).UnitCode = mSpecs.OperatingTemperature.Unit.UnitCode Then
                                    mSpecs.OperatingTemperature.Unit = lstUnitsData.Item(iUnit)
                                    Exit For
                                End If
                            Next iUnit

                            mSpecs.TemperatureExcludeRange.Unit = mSpecs.OperatingTemperature.Unit
                            If TypeOf (mSpecs) Is TemperatureModuleSpecs Then
                                _dbIOQuantity.SupplementMeasUnitData(lstUnitsData, CType(mSpecs, TemperatureModuleSpecs).Sensor,
                                    connection)
                            End If
                        Next
                        ' As above, a row is attached to a single module only.
                        Exit For
                    End If
                Next
            End If
        Loop
        reader.Close()
    End Sub

#End Region

End Class
