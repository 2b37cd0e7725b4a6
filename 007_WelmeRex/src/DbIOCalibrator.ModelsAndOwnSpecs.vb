' Stores calibrator models, module models, the links between them and module specifications, each
' only when a lookup finds no matching row already. Every add method first resolves codes through
' a lookup method, then fills the parameters of a shared command object, binds it to the caller's
' connection and transaction, and executes it. Manufacturer names are normalised through
' AdaptManufacturer before lookups, and missing manufacturers are created on the fly through
' DbIODevice. Exceptions are swallowed throughout, so callers see only False or 0 on failure.
' Callers must pass an open connection and a matching transaction.
#Region "Imports"
Imports ValtaRa.clsAllCommonTableDbIOs
Imports PrivoTia
Imports AldeNex
Imports ValleRo.AuditTrail
#End Region

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region "Enums"
    ''' <summary>
    ''' Members take the default values 0 through 6 in declaration order; no use of this enum
    ''' appears in these methods.
    ''' </summary>
    Public Enum eAllTables
        SENSORTYPE
        RJMODE
        PRESSTYPE
        DIOMETHOD
        QUANTITY
        SUPERPOSMETHOD
        FORMULA
    End Enum
#End Region 'Enums

#Region "Variablen"

#End Region 'Variablen

#Region "Add Functions"
    ''' <summary>
    ''' Adds the given calibrator model to the calibrator model table
    ''' </summary>
    ''' <param name="calmodel">the CalibratorModel object to be saved</param>
    ''' <returns>true on success, false otherwise</returns>
    Public Function AddCalibratorModelToDatabase(ByVal calmodel As CalibratorModelExt, connection As IDbConnection, transaction As IDbTransaction) As Boolean

        ' The result starts as False and is only changed after the work succeeds, so any swallowed
        ' exception returns False.
        AddCalibratorModelToDatabase = False
        Try
            ' check if calibrator model already exists. We don't need to add it in this case

            If (GetCalibratorModelCode(calmodel.Model, calmodel.Manufacturer, connection, transaction) = 0) Then

                ' DbIODevice supplies the manufacturer lookup and insert used below.
                Dim dbiodevice As New DbIODevice

                Helpers.ClearParameters(cmdAddCalibratorModel.Parameters)
                With cmdAddCalibratorModel
                    .Connection = connection
                    .Transaction = transaction

                    ' Empty or Nothing strings are stored as database NULL rather than as an empty
                    ' string; the same rule applies to DESCRIPTION below.
                    If (calmodel.Model IsNot Nothing) AndAlso (calmodel.Model.Length > 0) Then
                        .Parameters("MODEL").Value = calmodel.Model
                    Else
                        .Parameters("MODEL").Value = DBNull.Value
                    End If

                    If (calmodel.Description IsNot Nothing) AndAlso (calmodel.Description.Length > 0) Then
                        .Parameters("DESCRIPTION").Value = calmodel.Description
                    Else
                        .Parameters("DESCRIPTION").Value = DBNull.Value
                    End If

                    .Parameters("ISWEIGHTSET").Value = calmodel.IsWeightSet

                    ' Resolves the manufacturer to its code. If it is unknown but a name was
                    ' given, it is inserted and looked up again; if the second lookup still yields
                    ' 0, or no name was given, MANUFCODE is stored as NULL. Example: "Acme" not
                    ' found gives code 0, so a row is added and the new code is used.
                    Dim iMCode As Integer = dbiodevice.GetManufacturerCode(True, calmodel.Manufacturer, connection, transaction)
                    If iMCode <> 0 Then
                        .Parameters("MANUFCODE").Value = iMCode
                    ElseIf (calmodel.Manufacturer IsNot Nothing) AndAlso (calmodel.Manufacturer.Length > 0) Then
                        Dim m As New Manufacturer
                        m.Name = calmodel.Manufacturer
                        dbiodevice.AddManufacturerToDatabase(m, connection, transaction)
                        iMCode = dbiodevice.GetManufacturerCode(True, calmodel.Manufacturer, connection, transaction)
                        If iMCode <> 0 Then
                            .Parameters("MANUFCODE").Value = iMCode
                        Else
                            .Parameters("MANUFCODE").Value = DBNull.Value
                        End If
                    Else
                        .Parameters("MANUFCODE").Value = DBNull.Value
                    End If

                    .ExecuteNonQuery()
                End With

                AddCalibratorModelToDatabase = True
            Else
                ' An existing model also counts as success, so True does not tell the caller
                ' whether a row was inserted.
                AddCalibratorModelToDatabase = True
            End If

        Catch Exception As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the code of the calibrator model with this model name and manufacturer, or 0. When
    ''' no row matches, ExecuteScalar gives Nothing, which CInt turns into 0. Any exception, such as
    ''' a NULL scalar that cannot be cast, is also mapped to 0.
    ''' </summary>
    Private Function GetCalibratorModelCode(ByVal sModel As String, ByVal sManuf As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Try
            ' The manufacturer is normalised first so that spelling variants match the stored
            ' name.
            sManuf = AdaptManufacturer(sManuf, connection, transaction)

            Helpers.ClearParameters(cmdGetCalibratorModelCode.Parameters)
            cmdGetCalibratorModelCode.Connection = connection
            cmdGetCalibratorModelCode.Transaction = transaction

            cmdGetCalibratorModelCode.Parameters("MODEL").Value = sModel
            cmdGetCalibratorModelCode.Parameters("NAME").Value = sManuf
            GetCalibratorModelCode = CInt(cmdGetCalibratorModelCode.ExecuteScalar)

        Catch e As Exception
            GetCalibratorModelCode = 0
        End Try

    End Function

    ''' <summary>
    ''' Adds the given module model to the module model table
    ''' </summary>
    ''' <param name="modmodel"></param>
    ''' <returns>true on success, false otherwise</returns>
    Public Function AddModuleModelToDatabase(ByVal modmodel As ModuleModelExt, connection As IDbConnection, transaction As IDbTransaction) As Boolean

        ' As with calibrator models, False is left only when an exception is swallowed.
        AddModuleModelToDatabase = False

        Try
            Dim iModel As Integer = 0
            ' Reference sensors are checked with their own lookup command, while all other modules
            ' use GetModuleModelCode without the optional dataset.
            If Not modmodel.IsReferenceSensor Then
                iModel = GetModuleModelCode(modmodel.Model, modmodel.Manufacturer, connection, transaction)
            Else
                iModel = GetRefSensorModel(modmodel.Model, modmodel.Manufacturer, connection, transaction)
            End If

            If iModel = 0 Then

                Dim dbiodevice As New DbIODevice

                Helpers.ClearParameters(cmdAddModuleModel.Parameters)
                With cmdAddModuleModel
                    .Connection = connection
                    .Transaction = transaction

                    If (modmodel.Model IsNot Nothing) AndAlso (modmodel.Model.Length > 0) Then
                        .Parameters("MODEL").Value = modmodel.Model
                    Else
                        .Parameters("MODEL").Value = DBNull.Value
                    End If

                    If (modmodel.Description IsNot Nothing) AndAlso (modmodel.Description.Length > 0) Then
                        .Parameters("DESCRIPTION").Value = modmodel.Description
                    Else
                        .Parameters("DESCRIPTION").Value = DBNull.Value
                    End If

                    .Parameters("EXTERNALMODULE").Value = modmodel.External

                    If (modmodel.CommunicationName IsNot Nothing) AndAlso (modmodel.CommunicationName.Length > 0) Then
                        .Parameters("COMMNAME").Value = modmodel.CommunicationName
                    Else
                        .Parameters("COMMNAME").Value = DBNull.Value
                    End If

                    ' Weight takes priority over reference sensor: a model flagged as both is
                    ' stored as WEIGHT, and a model flagged as neither is stored as MEASUREMENT.
                    If modmodel.IsWeight Then
                        .Parameters("TYPECODE").Value = ValtaRa.Constants.ModuleTypes.WEIGHT
                    ElseIf modmodel.IsReferenceSensor Then
                        .Parameters("TYPECODE").Value = ValtaRa.Constants.ModuleTypes.REFERENCE
                    Else
                        .Parameters("TYPECODE").Value = ValtaRa.Constants.ModuleTypes.MEASUREMENT
                    End If

                    ' Manufacturer resolution repeats the calibrator model logic: look up, insert
                    ' if a name was given, look up again, and fall back to NULL.
                    Dim iMCode As Integer = dbiodevice.GetManufacturerCode(True, modmodel.Manufacturer, connection, transaction)
                    If iMCode <> 0 Then
                        .Parameters("MANUFCODE").Value = iMCode
                    ElseIf (modmodel.Manufacturer IsNot Nothing) AndAlso (modmodel.Manufacturer.Length > 0) Then
                        Dim mf As New Manufacturer
                        mf.Name = modmodel.Manufacturer
                        dbiodevice.AddManufacturerToDatabase(mf, connection, transaction)
                        iMCode = dbiodevice.GetManufacturerCode(True, modmodel.Manufacturer, connection, transaction)
                        If iMCode <> 0 Then
                            .Parameters("MANUFCODE").Value = iMCode
                        Else
                            .Parameters("MANUFCODE").Value = DBNull.Value
                        End If
                    Else
                        .Parameters("MANUFCODE").Value = DBNull.Value
                    End If

                    .ExecuteNonQuery()
                End With

                AddModuleModelToDatabase = True
            Else
                ' An already existing model returns True without inserting anything.
                AddModuleModelToDatabase = True
            End If

        Catch Exception As Exception
        End Try
    End Function

    ''' <summary>
    ''' Get moduleCode for given modulemodel
    ''' </summary>
    ''' <param name="sModel"></param>
    ''' <returns></returns>
    ''' <remarks>0 at error or module not existing</remarks>
    Public Function GetModuleModelCode(ByVal sModel As String, ByVal sManuf As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, Optional ByVal sSerialNumber As String = Nothing, Optional ByVal dsAllCalCodeFromCalID As DataSet = Nothing) As Integer

        ' With a dataset, the match is made in memory over its first table. Without one, a single
        ' database query on model and manufacturer is used, and sSerialNumber is ignored. Both
        ' paths return 0 when nothing matches or an exception occurs.
        Try

            sManuf = AdaptManufacturer(sManuf, connection, transaction)

            If dsAllCalCodeFromCalID IsNot Nothing Then

                Dim dt As DataTable = dsAllCalCodeFromCalID.Tables(0)
                Dim sCode As String = Nothing
                Dim dr As DataRow
                sManuf = AdaptManufacturer(sManuf, connection, transaction)
                ' Rows are scanned in order and the first match wins. A Nothing, empty or blank
                ' manufacturer matches every NAME. The serial number must equal SERNO, and under
                ' VB string equality a Nothing serial number equals the empty string that a NULL
                ' SERNO gives via ToString.
                For Each dr In dt.Rows

                    If ((sManuf IsNot Nothing) AndAlso (sManuf.Trim.Length > 0) AndAlso (dr.Item("NAME").ToString = sManuf)) Or (sManuf Is Nothing) Or ((sManuf IsNot Nothing) AndAlso sManuf.Trim.Length = 0) Then

                        If (dr.Item("SERNO").ToString = sSerialNumber) Then
                            If (((dr.Item("MODEL")).ToString = sModel) Or ((dr.Item("MODEL")).ToString = sModel)) Then
                                sCode = dr.Item("CODE").ToString
                                Exit For
                            End If
                        End If
                    End If

                Next
                ' CODE is carried as a string and converted only after the loop. A non-numeric
                ' code throws, and the exception is caught and returns 0.
                If sCode Is Nothing Then
                    Return 0
                Else
                    Return CInt(sCode)
                End If
            Else
                ' The database path relies on ExecuteScalar returning Nothing for no row, which
                ' CInt turns into 0.
                Helpers.ClearParameters(cmdGetModuleModelCode.Parameters)
                cmdGetModuleModelCode.Connection = connection
                cmdGetModuleModelCode.Transaction = transaction

                cmdGetModuleModelCode.Parameters("MODEL").Value = sModel
                cmdGetModuleModelCode.Parameters("NAME").Value = sManuf
                Return CInt(cmdGetModuleModelCode.ExecuteScalar)
            End If

        Catch e As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the code of a reference sensor model with this model name and normalised
    ''' manufacturer, or 0 when there is no match or an error occurs.
    ''' </summary>
    Private Function GetRefSensorModel(ByVal sModel As String, ByVal sManuf As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Try
            sManuf = AdaptManufacturer(sManuf, connection, transaction)

            Helpers.ClearParameters(cmdGetRefSensorModelCode.Parameters)
            cmdGetRefSensorModelCode.Connection = connection
            cmdGetRefSensorModelCode.Transaction = transaction

            cmdGetRefSensorModelCode.Parameters("MODEL").Value = sModel
            cmdGetRefSensorModelCode.Parameters("NAME").Value = sManuf
            GetRefSensorModel = CInt(cmdGetRefSensorModelCode.ExecuteScalar)

        Catch Exception As Exception
            GetRefSensorModel = 0
        End Try

    End Function

    ''' <summary>
    ''' Looks a module model up by name alone. The same string is bound to both MODEL and COMMNAME,
    ''' and 0 is returned when nothing is found or an error occurs.
    ''' </summary>
    Public Function GetModuleModelCodeWithoutManufacturer(ByVal sModel As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Try
            Helpers.ClearParameters(cmdGetModuleModelCodeWithoutManufacturer.Parameters)
            cmdGetModuleModelCodeWithoutManufacturer.Connection = connection
            cmdGetModuleModelCodeWithoutManufacturer.Transaction = transaction

            cmdGetModuleModelCodeWithoutManufacturer.Parameters("MODEL").Value = sModel
            ' The communication name parameter receives the model string, not a separate value.
            cmdGetModuleModelCodeWithoutManufacturer.Parameters("COMMNAME").Value = sModel
            GetModuleModelCodeWithoutManufacturer = CInt(cmdGetModuleModelCodeWithoutManufacturer.ExecuteScalar)

        Catch Exception As Exception
            GetModuleModelCodeWithoutManufacturer = 0
        End Try

    End Function

    ''' <summary>
    ''' Inserts a calibrator-to-module model link once both model codes resolve and no such link
    ''' exists.
    ''' </summary>
    Public Function AddCalibratorAndModuleModelLink(ByVal modelLink As CalibratorAndModuleModelLink, connection As IDbConnection, transaction As IDbTransaction) As Boolean

        AddCalibratorAndModuleModelLink = False
        Try

            Dim iModuleCode As Integer = GetModuleModelCode(modelLink.ModuleModel, modelLink.ModuleManufacturer, connection, transaction)
            Dim iCalModelCode As Integer = GetCalibratorModelCode(modelLink.CalibratorModel, modelLink.CalibratorManufacturer, connection, transaction)

            ' If either model is unknown (code 0) or the link already exists, nothing is written,
            ' yet the method still returns True. True therefore does not prove that the link is
            ' present.
            If (iModuleCode <> 0) AndAlso (iCalModelCode <> 0) AndAlso Not IsExistingLink(iCalModelCode, iModuleCode, connection, transaction) Then
                With cmdAddCalibratorAndModuleModelLink
                    Helpers.ClearParameters(.Parameters)
                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("CALMODELCODE").Value = iCalModelCode
                    .Parameters("MODMODELCODE").Value = iModuleCode
                    .ExecuteNonQuery()

                End With
                AddCalibratorAndModuleModelLink = True
            Else
                AddCalibratorAndModuleModelLink = True
            End If


        Catch Exception As Exception
        End Try
    End Function


    ''' <summary>
    ''' Reports whether a link row exists, treating a scalar greater than 0 as present. On an
    ''' exception it returns False, which lets the caller go on to insert.
    ''' </summary>
    Private Function IsExistingLink(ByVal lCalibratorModelCode As Integer, ByVal lModuleModelCode As Integer, connection As IDbConnection, transaction As IDbTransaction) As Boolean

        Try

            Helpers.ClearParameters(cmdModelLinkExist.Parameters)
            cmdModelLinkExist.Connection = connection
            cmdModelLinkExist.Transaction = transaction

            cmdModelLinkExist.Parameters("CALMODELCODE").Value = lCalibratorModelCode
            cmdModelLinkExist.Parameters("MODMODELCODE").Value = lModuleModelCode
            Return CInt(cmdModelLinkExist.ExecuteScalar) > 0

        Catch Exception As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a module specification row unless its module is unknown or identical specs already
    ''' exist. Both of those cases return True, and only a swallowed exception leaves False.
    ''' </summary>
    Public Function AddOwnModuleSpecsToDatabase(ByVal moduleSpecs As OwnModuleSpecs, connection As IDbConnection, transaction As IDbTransaction) As Boolean
        AddOwnModuleSpecsToDatabase = False
        Try

            ' The lookup returns an Object, and DBNull.Value signals that no calibrator module was
            ' found for this module.
            Dim iModuleCode As Object = GetCalModuleCodeFromCalID(moduleSpecs.Module, connection, transaction, Nothing)

            If (iModuleCode IsNot DBNull.Value) Then
                ' Check, if the same CalModuleCode, -specsname and actor is there

                If GetModuleSpecsCode(CInt(iModuleCode), moduleSpecs,
                    connection, transaction) IsNot DBNull.Value Then

                    ' These specs do exist already!
                    Return True

                End If


                ' Optional columns below are set only when their source holds a value. Comparisons
                ' with Nothing on value types test against the type's default, so a zero code
                ' counts as absent.
                With cmdAddModuleSpec
                    Helpers.ClearParameters(.Parameters)
                    .Connection = connection
                    .Transaction = transaction

                    ' The module code is fetched again here rather than reusing iModuleCode, so it
                    ' takes a second query.
                    .Parameters("CALMODULECODE").Value = GetCalModuleCodeFromCalID(moduleSpecs.Module, connection, transaction, Nothing)
                    .Parameters("RANGENAME").Value = moduleSpecs.RangeName
                    .Parameters("ISMANUFSPEC").Value = moduleSpecs.IsManufSpec

                    .Parameters("QUANTITYCODE").Value = moduleSpecs.Quantity
                    .Parameters("DIOMCODE").Value = moduleSpecs.DIOM

                    ' Range limits are written as text via ToString, so their format follows the
                    ' current culture.
                    .Parameters("RANGE0").Value = moduleSpecs.Range0.ToString
                    .Parameters("RANGE100").Value = moduleSpecs.Range100.ToString

                    .Parameters("RANGEUNITCODE").Value = moduleSpecs.RangeUnitCode

                    If moduleSpecs.PressureType <> Nothing Then
                        .Parameters("PTYPECODE").Value = moduleSpecs.PressureType
                    End If

                    ' A temperature scale is stored only for temperature quantities.
                    If moduleSpecs.Quantity = ValtaRa.Constants.Quantities.Temperature Then
                        If moduleSpecs.TempScale <> Nothing Then
                            .Parameters("TEMPSCALECODE").Value = moduleSpecs.TempScale
                        End If
                    End If

                    If moduleSpecs.SensorTypeCode <> 0 Then
                        .Parameters("STYPECODE").Value = moduleSpecs.SensorTypeCode
                    End If

                    ' The reference junction value and its unit are written only when the RJ mode
                    ' is MANUAL. The unit is taken from TemperatureUnit, the same property used
                    ' for TEMPUNITCODE.
                    If moduleSpecs.RJMode <> Nothing Then
                        .Parameters("RJMODECODE").Value = moduleSpecs.RJMode
                        If (moduleSpecs.RJMode = ValtaRa.Constants.RJModes.MANUAL) Then
                            .Parameters("RJVALUE").Value = moduleSpecs.RJValue.ToString
                            If moduleSpecs.TemperatureUnit <> 0 Then
                                .Parameters("RJUNITCODE").Value = moduleSpecs.TemperatureUnit
                            End If
                        End If
                    End If

                    ' whatever the temperature scale is, store also the temperature unit if it exists.
                    If moduleSpecs.TemperatureUnit <> 0 Then
                        .Parameters("TEMPUNITCODE").Value = moduleSpecs.TemperatureUnit
                    End If

                    If moduleSpecs.WireCount <> Nothing Then
                        .Parameters("WIRECOUNTCODE").Value = moduleSpecs.WireCount
                    End If


                    ' Operating and reference temperature ranges are written as Low/High pairs
                    ' only when the range object exists.
                    If (moduleSpecs.OperatingTemperature IsNot Nothing) Then
                        .Parameters("MINOPTEMP").Value = moduleSpecs.OperatingTemperature.Low
                        .Parameters("MAXOPTEMP").Value = moduleSpecs.OperatingTemperature.High
                    End If
                    If (moduleSpecs.ReferenceTemperature IsNot Nothing) Then
                        .Parameters("MINREFTEMP").Value = moduleSpecs.ReferenceTemperature.Low
                        .Parameters("MAXREFTEMP").Value = moduleSpecs.ReferenceTemperature.High
                    End If

                    ' Each error figure is written together with its resolution, and only when it
                    ' is not flagged as an illegal value.
                    If moduleSpecs.TempCoeff.IsIllegalValue = False Then
                        .Parameters("TEMPCOEFF").Value = moduleSpecs.TempCoeff.Reading
                        .Parameters("TEMPCOEFFRESOLUTION").Value = moduleSpecs.TempCoeff.Resolution
                    End If

                    If moduleSpecs.BaseError.IsIllegalValue = False Then
                        .Parameters("BASEERROR").Value = moduleSpecs.BaseError.Reading
                        .Parameters("BASEERRORRESOLUTION").Value = moduleSpecs.BaseError.Resolution
                    End If

                    If moduleSpecs.RelativeError.IsIllegalValue = False Then
                        .Parameters("RELATIVEERROR").Value = moduleSpecs.RelativeError.Reading
                        .Parameters("RELATIVEERRORRESOLUTION").Value = moduleSpecs.RelativeError.Resolution
                    End If

                    .Parameters("SUPERPOSMETHODCODE").Value = moduleSpecs.SuperPosMethod

                    .ExecuteNonQuery()

                End With
                ' Both the inserted case and the unknown module case return True.
                Return True
            Else
                Return True
            End If

        Catch e As Exception
        End Try


    End Function

    ''' <summary>
    ''' Creates a Logrow in difference to the "old" Method with a collection object, that is extensible when needed - must be defined in AuditTrail Dll
    ''' </summary>
    ''' <returns>Array of log rows</returns>
    ''' <remarks></remarks>
    Private Function CreateLogRow(ByVal LogRows As ArrayList, ByVal Field As String, ByVal Table As String, ByVal ObjName As String, ByVal ObjRef As String, ByVal ValueBefore As String, ByVal ValueAfter As String) As ArrayList

        ' Stamps the entry with the current local time, appends it to the list passed in, and
        ' returns that same list so calls can be chained.
        Dim aLR As New AuditLogRow
        With aLR
            .Date = Now
            .Field = Field
            .Table = Table
            .ObjectName = ObjName
            .ObjectRef = ObjRef
            .ValueBefore = ValueBefore
            .ValueAfter = ValueAfter
        End With
        LogRows.Add(aLR)
        Return LogRows

    End Function

    ''' <summary>
    ''' Return all updated Calibrator Data
    ''' </summary>
    ''' <returns>Audit Log</returns>
    ''' <remarks></remarks>
    Public Function GetUpdatedCalibratorData() As ArrayList

        ' Returns the field's list itself, not a copy, so changes made by the caller affect the
        ' log this object holds.
        Return _LogRows

    End Function

    ''' <summary>
    ''' Maps a manufacturer name to the canonical name stored in the database, using a
    ''' case-insensitive substring match on four keywords tested in order. The first keyword found
    ''' wins. Example: "fluke corp." upper-cases to contain "FLUKE", so the stored Fluke value is
    ''' returned.
    ''' </summary>
    Public Function AdaptManufacturer(ByVal sValue As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As String

        If sValue IsNot Nothing AndAlso InStr(sValue.ToUpper, "VELLELIA") > 0 Then
            ' The database value is fetched once per instance and cached together with a flag.
            ' Later calls reuse it whatever connection or transaction they pass, and an empty
            ' result is also cached and never retried.
            If Not _bBxAdapted Then
                Dim dbiodevice As New DbIODevice

                _sBxManufacturer = dbiodevice.GetManufacturerValue(ValtaRa.Constants.Manufacturers.Vellelia, connection, transaction)
                _bBxAdapted = True
            End If
            ' An empty canonical value falls back to the caller's original string.
            If _sBxManufacturer.Length > 0 Then
                Return _sBxManufacturer
            Else
                Return sValue
            End If
        ElseIf sValue IsNot Nothing AndAlso InStr(sValue.ToUpper, "FLUKE") > 0 Then
            ' The Fluke branch follows the same fetch-once and cache pattern.
            If Not _bFlukeAdapted Then
                Dim dbiodevice As New DbIODevice

                _sFlukeManufacturer = dbiodevice.GetManufacturerValue(ValtaRa.Constants.Manufacturers.Fluke, connection, transaction)
                _bFlukeAdapted = True
            End If
            If _sFlukeManufacturer.Length > 0 Then
                Return _sFlukeManufacturer
            Else
                Return sValue
            End If
        ElseIf sValue IsNot Nothing AndAlso InStr(sValue.ToUpper, "DRUCK") > 0 Then
            ' The Druck branch follows the same fetch-once and cache pattern.
            If Not _bDruckAdapted Then
                Dim dbiodevice As New DbIODevice

                _sDruckManufacturer = dbiodevice.GetManufacturerValue(ValtaRa.Constants.Manufacturers.Druck, connection, transaction)
                _bDruckAdapted = True
            End If
            If _sDruckManufacturer.Length > 0 Then
                Return _sDruckManufacturer
            Else
                Return sValue
            End If
        ElseIf sValue IsNot Nothing AndAlso InStr(sValue.ToUpper, "OMEGA") > 0 Then
            ' The Omega branch follows the same fetch-once and cache pattern.
            If Not _bOmegaAdapted Then
                Dim dbiodevice As New DbIODevice

                _sOmegaManufacturer = dbiodevice.GetManufacturerValue(ValtaRa.Constants.Manufacturers.Omega, connection, transaction)
                _bOmegaAdapted = True
            End If
            If _sOmegaManufacturer.Length > 0 Then
                Return _sOmegaManufacturer
            Else
                Return sValue
            End If
        ElseIf sValue IsNot Nothing Then
            Return sValue
        Else
            Return Nothing
        End If

    End Function

#End Region 'Add Functions

End Class
