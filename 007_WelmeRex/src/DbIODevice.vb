' Reads and writes device records and their model and manufacturer rows through OLE DB commands
' that are built once in InitializeComponent and reused by every method. Each public method
' rebinds the command it needs to the caller's connection and, where one is passed, the caller's
' transaction, so all lookups and inserts made during one InsertDevice call run in that same
' transaction. InsertDevice is the main path. It looks up a device by its ID, and only when none
' exists does it resolve or create the manufacturer and model, insert the device, re-read the new
' code and store its document links. Most lookups turn a missing row or a caught error into 0,
' which the callers then treat as "not found".
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb

''' <summary>
''' Holds one command object per statement. Calls on the same instance therefore share those
''' objects, and each call sets Connection, Transaction and parameter values again before it
''' executes.
''' </summary>
Public Class DbIODevice
    Inherits System.ComponentModel.Component

    Public Event OnDataChangedEvent As OnDataChangedEventDelegate

    'Das Komponenten-Designer wird für die Komponente "Component1" benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Registers the component with a designer container so that the container disposes it together
    ''' with its other components.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    'Die Component überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed children are released only on an explicit Dispose, not during finalization. The
        ' base class is called in both cases.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '  Die Verwendung der Eigenschaften cmdXXX und OleDbConnection1 ist den Prozeduren dieser Klasse vorbehalten.
    '  Bitte nicht in "normale" Anwendungsprozeduren verwenden.
    Protected WithEvents cmdSelectDevice As System.Data.OleDb.OleDbCommand
    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Sie kann mit dem Komponenten-Designer modifiziert werden.  
    'Nicht mit dem Code-Editor bearbeiten.
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Inserts a DEVICE row. Its SQL text comes from the class resources. Its parameters are filled
    ''' by name in InsertDevice, so their names must match the ones used there.
    ''' </summary>
    Protected WithEvents cmdInsertDevice As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Returns DEVCODE for a DEVID. InsertDevice uses it both before and after the insert, and
    ''' GetDevCode uses it too.
    ''' </summary>
    Protected WithEvents cmdGetDeviceCode As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Inserts a manufacturer with REMOVED fixed to 0, so a new row is always active.
    ''' </summary>
    Protected WithEvents cmdAddManufacturer As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Returns CODE and REMOVED for a manufacturer name, so a soft-deleted row can be found and
    ''' revived rather than inserted again.
    ''' </summary>
    Protected WithEvents cmdGetManufCode As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Finds a model by manufacturer name and model ID through a join. The join filters on the
    ''' manufacturer name, so a model with no manufacturer never matches.
    ''' </summary>
    Protected WithEvents cmdGetDeviceModelCode As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Inserts a model with REMOVED fixed to 0. MANUFCODE is the last parameter.
    ''' </summary>
    Protected WithEvents cmdAddDeviceModel As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Clears the REMOVED flag of one manufacturer row, selected by CODE.
    ''' </summary>
    Protected WithEvents cmdUpdateRemovedManufacturer As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Clears REMOVED on every MODULEMODEL row of one manufacturer code.
    ''' </summary>
    Protected WithEvents cmdUpdateRemovedModuleModel As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Returns a manufacturer name only while that manufacturer is not marked removed.
    ''' </summary>
    Protected WithEvents cmdGetManufacturerValueByCode As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' SQL text comes from the resources. IsApproved reads its ISAPPROVED column for one DEVID.
    ''' </summary>
    Protected WithEvents cmdIsApproved As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Returns the MODELCODE already stored on a DEVICE row.
    ''' </summary>
    Protected WithEvents cmdGetExistingDeviceModelCode As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Clears REMOVED on every CALMODEL row of one manufacturer code.
    ''' </summary>
    Protected WithEvents cmdUpdateRemovedCalibratorModel As System.Data.OleDb.OleDbCommand
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbIODevice))
        Me.cmdSelectDevice = New System.Data.OleDb.OleDbCommand()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdInsertDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDeviceCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetManufCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDeviceModelCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddDeviceModel = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateRemovedManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateRemovedModuleModel = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateRemovedCalibratorModel = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetManufacturerValueByCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsApproved = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetExistingDeviceModelCode = New System.Data.OleDb.OleDbCommand()
        '
        'cmdSelectDevice
        '
        Me.cmdSelectDevice.CommandText = "SELECT DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, MODEL.ID, MODEL.NAME, DEVICE.S" & _
    "ENSORSERIALNUMBER FROM DEVICE INNER JOIN MODEL ON DEVICE.MODELCODE = MODEL.CODE W" & _
    "HERE (DEVICE.DEVCODE = ?)"
        Me.cmdSelectDevice.Connection = Me.OleDbConnection1
        Me.cmdSelectDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI.1;Data Source=dbserver.example\CMXSQLEXPRESS;User ID=sa;Initial Catalog=De" & _
    "mo"
        '
        'cmdInsertDevice
        '
        Me.cmdInsertDevice.CommandText = resources.GetString("cmdInsertDevice.CommandText")
        Me.cmdInsertDevice.Connection = Me.OleDbConnection1
        Me.cmdInsertDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"), New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"), New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"), New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"), New System.Data.OleDb.OleDbParameter("AUTOCREATED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOCREATED"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"), New System.Data.OleDb.OleDbParameter("MODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODELCODE"), New System.Data.OleDb.OleDbParameter("OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERGROUPCODE"), New System.Data.OleDb.OleDbParameter("OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERPERSONCODE"), New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"), New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"), New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"), New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"), New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"), New System.Data.OleDb.OleDbParameter("SENSORSERIALNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "SENSORSERIALNUMBER"), New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME")})
        '
        'cmdGetDeviceCode
        '
        Me.cmdGetDeviceCode.CommandText = "SELECT DEVCODE FROM DEVICE WHERE (DEVID = ?)"
        Me.cmdGetDeviceCode.Connection = Me.OleDbConnection1
        Me.cmdGetDeviceCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")})
        '
        'cmdAddManufacturer
        '
        Me.cmdAddManufacturer.CommandText = "INSERT INTO MANUFACTUR (NAME, ADDRESS, TELEFON, FAX, CONTPERSON, NOTE, REMOVED) V" & _
    "ALUES (?, ?, ?, ?, ?, ?, 0)"
        Me.cmdAddManufacturer.Connection = Me.OleDbConnection1
        Me.cmdAddManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"), New System.Data.OleDb.OleDbParameter("ADDRESS", System.Data.OleDb.OleDbType.VarWChar, 100, "ADDRESS"), New System.Data.OleDb.OleDbParameter("TELEFON", System.Data.OleDb.OleDbType.VarWChar, 30, "TELEFON"), New System.Data.OleDb.OleDbParameter("FAX", System.Data.OleDb.OleDbType.VarWChar, 30, "FAX"), New System.Data.OleDb.OleDbParameter("CONTPERSON", System.Data.OleDb.OleDbType.VarWChar, 50, "CONTPERSON"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE")})
        '
        'cmdGetManufCode
        '
        Me.cmdGetManufCode.CommandText = "SELECT CODE, REMOVED FROM MANUFACTUR WHERE (NAME = ?)"
        Me.cmdGetManufCode.Connection = Me.OleDbConnection1
        Me.cmdGetManufCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetDeviceModelCode
        '
        Me.cmdGetDeviceModelCode.CommandText = "SELECT MODEL.CODE FROM MODEL LEFT OUTER JOIN MANUFACTUR ON MODEL.MANUFCODE = MANU" & _
    "FACTUR.CODE WHERE (MANUFACTUR.NAME = ?) AND (MODEL.ID = ?)"
        Me.cmdGetDeviceModelCode.Connection = Me.OleDbConnection1
        Me.cmdGetDeviceModelCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"), New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 80, "ID")})
        '
        'cmdAddDeviceModel
        '
        Me.cmdAddDeviceModel.CommandText = "INSERT INTO MODEL (ID, NAME, RANGE, WETPMATER, PCONCODE, PROTEMPRANGE, ENVTEMPRAN" & _
    "GE, ENVHUMIRANGE, WEIGHT, NOTE, MANUFCODE, REMOVED) VALUES (?, ?, ?, ?, ?, ?, ?," & _
    " ?, ?, ?, ?, 0)"
        Me.cmdAddDeviceModel.Connection = Me.OleDbConnection1
        Me.cmdAddDeviceModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 80, "ID"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"), New System.Data.OleDb.OleDbParameter("RANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGE"), New System.Data.OleDb.OleDbParameter("WETPMATER", System.Data.OleDb.OleDbType.VarWChar, 50, "WETPMATER"), New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"), New System.Data.OleDb.OleDbParameter("PROTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "PROTEMPRANGE"), New System.Data.OleDb.OleDbParameter("ENVTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "ENVTEMPRANGE"), New System.Data.OleDb.OleDbParameter("ENVHUMIRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "ENVHUMIRANGE"), New System.Data.OleDb.OleDbParameter("WEIGHT", System.Data.OleDb.OleDbType.VarWChar, 50, "WEIGHT"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"), New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MANUFCODE")})
        '
        'cmdUpdateRemovedManufacturer
        '
        Me.cmdUpdateRemovedManufacturer.CommandText = "UPDATE MANUFACTUR SET REMOVED = 0 WHERE (CODE = ?)"
        Me.cmdUpdateRemovedManufacturer.Connection = Me.OleDbConnection1
        Me.cmdUpdateRemovedManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateRemovedModuleModel
        '
        Me.cmdUpdateRemovedModuleModel.CommandText = "UPDATE MODULEMODEL SET REMOVED = 0 WHERE (MANUFCODE = ?)"
        Me.cmdUpdateRemovedModuleModel.Connection = Me.OleDbConnection1
        Me.cmdUpdateRemovedModuleModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateRemovedCalibratorModel
        '
        Me.cmdUpdateRemovedCalibratorModel.CommandText = "UPDATE CALMODEL SET REMOVED = 0 WHERE (MANUFCODE = ?)"
        Me.cmdUpdateRemovedCalibratorModel.Connection = Me.OleDbConnection1
        Me.cmdUpdateRemovedCalibratorModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetManufacturerValueByCode
        '
        Me.cmdGetManufacturerValueByCode.CommandText = "SELECT NAME FROM MANUFACTUR WHERE (CODE = ?) AND (REMOVED = 0)"
        Me.cmdGetManufacturerValueByCode.Connection = Me.OleDbConnection1
        Me.cmdGetManufacturerValueByCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdIsApproved
        '
        Me.cmdIsApproved.CommandText = resources.GetString("cmdIsApproved.CommandText")
        Me.cmdIsApproved.Connection = Me.OleDbConnection1
        Me.cmdIsApproved.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")})
        '
        'cmdGetExistingDeviceModelCode
        '
        Me.cmdGetExistingDeviceModelCode.CommandText = "SELECT MODELCODE FROM DEVICE WHERE (DEVCODE = ?)"
        Me.cmdGetExistingDeviceModelCode.Connection = Me.OleDbConnection1
        Me.cmdGetExistingDeviceModelCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})

    End Sub

    ''' <summary>
    ''' Returns the name of an active manufacturer for a code. No row, a removed manufacturer and a
    ''' NULL name all give "". Errors from the query are not caught here.
    ''' </summary>
    Public Function GetManufacturerValue(ByVal lManufCode As Integer,
                                         ByVal connection As IDbConnection,
                                         ByVal transaction As IDbTransaction
                                         ) As String
        cmdGetManufacturerValueByCode.Connection = connection
        cmdGetManufacturerValueByCode.Transaction = transaction

        cmdGetManufacturerValueByCode.Parameters("CODE").Value = lManufCode

        ' ExecuteScalar yields Nothing when no row matches and DBNull when the column is NULL, and
        ' both are checked below.
        Dim readerO As Object = cmdGetManufacturerValueByCode.ExecuteScalar()
        If readerO IsNot Nothing AndAlso Not readerO Is DBNull.Value Then
            GetManufacturerValue = CStr(readerO)
        Else
            GetManufacturerValue = ""
        End If

    End Function


    ''' <summary>
    ''' Loads one device joined with its model. It returns Nothing when the code has no row, or when
    ''' the device has no model, because of the inner join. It runs without a transaction.
    ''' </summary>
    Public Function GetDevice(ByVal devCode As Integer,
                              ByVal connection As IDbConnection
                              ) As ValtaRa.Device

        ' The Device object is built up front with the requested code. Only the columns read below
        ' are filled, and the object is discarded when no row is found.
        Dim device As New ValtaRa.Device(devCode)
        Dim reader As IDataReader

        Call AldeNex.Helpers.ClearParameters(cmdSelectDevice.Parameters)

        cmdSelectDevice.Connection = connection
        CType(cmdSelectDevice.Parameters("DEVCODE"), IDataParameter).Value = devCode

        reader = cmdSelectDevice.ExecuteReader()
        If reader.Read Then
            device.ID = reader("DEVID").ToString
            device.SerlNo = reader("SERNO").ToString
            ' Model receives the model's NAME column, not its ID.
            device.Model = reader("NAME").ToString

            device.SensorSerialNumber = reader("SENSORSERIALNUMBER").ToString

            ' The reader is closed on both branches so the connection is free for the caller's
            ' next command.
            reader.Close()
            Return device
        Else
            reader.Close()
            Return Nothing
        End If

    End Function


    'This function inserts if Not existing a New device into the database And returns Then the device code.
    'Attention! The Balance is undone here If neccessary.
    Public Function InsertDevice(ByVal instruFunc As ValtaRa.InstrumentFunction,
                                 ByRef sNewManufModel As Object,
                                 ByVal connection As IDbConnection,
                                 ByVal transaction As IDbTransaction) As Integer

        ' devCode stays 0 when the device is not found. VB converts the Nothing returned by
        ' ExecuteScalar to 0 for an Integer.
        Dim devCode As Integer
        Dim bxDocLinkHist As New DbIOGeneral
        Dim bxPerson As New DbIOPerson

        cmdGetDeviceCode.Connection = connection
        cmdGetDeviceCode.Transaction = transaction

        ' The lookup key is DeviceID, or PositionID when DeviceID is empty. The same rule is
        ' repeated for the insert and the re-query, so all three use the same key.
        If instruFunc.DeviceID.Length > 0 Then
            cmdGetDeviceCode.Parameters("DEVID").Value = instruFunc.DeviceID
        Else
            cmdGetDeviceCode.Parameters("DEVID").Value = instruFunc.PositionID
        End If
        ' An existing device is returned unchanged, and its model, owner and link data are not
        ' touched. Only code 0 leads to an insert.
        devCode = cmdGetDeviceCode.ExecuteScalar()
        If devCode = 0 Then
            Dim cmd As OleDbCommand
            Dim modelCode As Integer
            Dim dateTime As Date

            ' The insert command is shared, so its parameter collection goes through the helper
            ' before new values are set.
            Call AldeNex.Helpers.ClearParameters(cmdInsertDevice.Parameters)

            cmd = cmdInsertDevice

            cmd.Connection = connection
            cmd.Transaction = transaction

            If instruFunc.DeviceID.Length > 0 Then
                cmd.Parameters("DEVID").Value = instruFunc.DeviceID
            Else
                cmd.Parameters("DEVID").Value = instruFunc.PositionID
            End If

            ' Only PelbeRia carries an active flag. Any other InstrumentFunction is
            ' always stored as active (1).
            If TypeOf instruFunc Is PrivoTia.PelbeRia Then
                If CType(instruFunc, PrivoTia.PelbeRia).DeviceActive Then
                    cmd.Parameters("ISACTIVE").Value = 1
                Else
                    cmd.Parameters("ISACTIVE").Value = 0
                End If
            Else
                cmd.Parameters("ISACTIVE").Value = 1
            End If

            ' A new device starts with status 0. All status user, time and location fields are
            ' NULL.
            cmd.Parameters("STATUS").Value = 0
            cmd.Parameters("STATUSUSER").Value = DBNull.Value
            cmd.Parameters("STATUSTIME").Value = DBNull.Value
            cmd.Parameters("STATUSUTCTIME").Value = DBNull.Value
            cmd.Parameters("STATUSLOCATION").Value = DBNull.Value

            cmd.Parameters("AUTOCREATED").Value = True 'devices created by the software itself have a 1 here

            ' Empty or missing text is stored as NULL rather than as an empty string. The same
            ' rule holds for every optional text column below.
            If instruFunc.DeviceSerialNumber IsNot Nothing AndAlso instruFunc.DeviceSerialNumber.Length > 0 Then
                cmd.Parameters("SERNO").Value = instruFunc.DeviceSerialNumber
            Else
                cmd.Parameters("SERNO").Value = DBNull.Value
            End If

            'searching Or creating the model Of the device
            If Not String.IsNullOrEmpty(instruFunc.DeviceModel) AndAlso Not String.IsNullOrEmpty(instruFunc.DeviceModelManufacturer) Then
                ' An existing model is looked up only when both model ID and manufacturer are
                ' given. Otherwise modelCode stays 0 and MODELCODE becomes NULL.
                modelCode = GetDeviceModelCode(instruFunc.DeviceModel, instruFunc.DeviceModelManufacturer, connection, transaction)
                ' When the model is unknown, the manufacturer is added first, which also revives a
                ' removed one. The model is added next, and the model code is then read again,
                ' because the add methods only report success.
                If modelCode = 0 AndAlso (instruFunc.DeviceModel.Length > 0 And instruFunc.DeviceModelManufacturer.Length > 0) Then
                    Dim manuf As New PrivoTia.Manufacturer
                    manuf.Name = instruFunc.DeviceModelManufacturer
                    AddManufacturerToDatabase(manuf, connection, transaction)
                    Dim devicemodel As New PrivoTia.DeviceModel
                    devicemodel.Manufacturer = instruFunc.DeviceModelManufacturer
                    devicemodel.ID = instruFunc.DeviceModel
                    AddDeviceModelToDatabase(devicemodel, connection, transaction)
                    modelCode = GetDeviceModelCode(instruFunc.DeviceModel, instruFunc.DeviceModelManufacturer, connection, transaction)
                    ' Reports the created pair to the caller as "manufacturer/model". For example,
                    ' manufacturer "M1" and model "X200" give "M1/X200". The argument is left
                    ' untouched when nothing was created.
                    sNewManufModel = devicemodel.Manufacturer & "/" & devicemodel.ID
                End If
            Else
                modelCode = 0
            End If
            ' Code 0 covers both "no model given" and "lookup or creation failed", and is stored
            ' as NULL.
            If modelCode = 0 Then
                cmd.Parameters("MODELCODE").Value = DBNull.Value
            Else
                cmd.Parameters("MODELCODE").Value = modelCode
            End If

            ' Purchase date, note and owners exist only on PelbeRia. Every other
            ' InstrumentFunction gets NULL for all four, in the Else branch.
            If TypeOf instruFunc Is PrivoTia.PelbeRia Then
                ' dateTime is never assigned and so holds the default Date value. A purchase date
                ' equal to that default counts as unset and becomes NULL. Any other date is sent
                ' as a short date string in the current culture's format.
                If Not CType(instruFunc, PrivoTia.PelbeRia).DevicePurchDate.Equals(dateTime) Then
                    cmd.Parameters("PURCHDATE").Value = CType(instruFunc, PrivoTia.PelbeRia).DevicePurchDate.ToShortDateString
                Else
                    cmd.Parameters("PURCHDATE").Value = DBNull.Value
                End If

                If CType(instruFunc, PrivoTia.PelbeRia).DeviceNote IsNot Nothing AndAlso
                        CType(instruFunc, PrivoTia.PelbeRia).DeviceNote.Length > 0 Then
                    cmd.Parameters("NOTE").Value = CType(instruFunc, PrivoTia.PelbeRia).DeviceNote
                Else
                    cmd.Parameters("NOTE").Value = DBNull.Value
                End If

                If CType(instruFunc, PrivoTia.PelbeRia).DeviceOwner IsNot Nothing AndAlso
                    CType(instruFunc, PrivoTia.PelbeRia).DeviceOwner.Length > 0 Then
                    Dim personCode As Integer = 0
                    ' An owner name that the person lookup cannot resolve (code 0) is stored as
                    ' NULL rather than failing the insert.
                    personCode = bxPerson.GetPersonCodeByName(CType(instruFunc, PrivoTia.PelbeRia).DeviceOwner, connection, transaction)
                    If personCode = 0 Then
                        cmd.Parameters("OWNERPERSONCODE").Value = DBNull.Value
                    Else
                        cmd.Parameters("OWNERPERSONCODE").Value = personCode
                    End If
                Else
                    cmd.Parameters("OWNERPERSONCODE").Value = DBNull.Value
                End If

                If CType(instruFunc, PrivoTia.PelbeRia).DeviceOwnerGroup IsNot Nothing AndAlso
                   CType(instruFunc, PrivoTia.PelbeRia).DeviceOwnerGroup.Length > 0 Then
                    Dim personCode As Integer = 0
                    ' Resolves the owner group the same way: a group code of 0 becomes NULL.
                    personCode = bxPerson.GetPersonGroupCode(CType(instruFunc, PrivoTia.PelbeRia).DeviceOwnerGroup, connection, transaction)
                    If personCode = 0 Then
                        cmd.Parameters("OWNERGROUPCODE").Value = DBNull.Value
                    Else
                        cmd.Parameters("OWNERGROUPCODE").Value = personCode
                    End If
                Else
                    cmd.Parameters("OWNERGROUPCODE").Value = DBNull.Value
                End If

            Else
                cmd.Parameters("PURCHDATE").Value = DBNull.Value
                cmd.Parameters("NOTE").Value = DBNull.Value
                cmd.Parameters("OWNERGROUPCODE").Value = DBNull.Value
                cmd.Parameters("OWNERPERSONCODE").Value = DBNull.Value
            End If



            If instruFunc.DeviceUFText1 IsNot Nothing AndAlso instruFunc.DeviceUFText1.Length > 0 Then
                cmd.Parameters("UFTEXT1").Value = instruFunc.DeviceUFText1
            Else
                cmd.Parameters("UFTEXT1").Value = DBNull.Value
            End If

            If instruFunc.DeviceUFText2 IsNot Nothing AndAlso instruFunc.DeviceUFText2.Length > 0 Then
                cmd.Parameters("UFTEXT2").Value = instruFunc.DeviceUFText2
            Else
                cmd.Parameters("UFTEXT2").Value = DBNull.Value
            End If

            If instruFunc.DeviceUFText3 IsNot Nothing AndAlso instruFunc.DeviceUFText3.Length > 0 Then
                cmd.Parameters("UFTEXT3").Value = instruFunc.DeviceUFText3
            Else
                cmd.Parameters("UFTEXT3").Value = DBNull.Value
            End If

            If instruFunc.DeviceUFText4 IsNot Nothing AndAlso instruFunc.DeviceUFText4.Length > 0 Then
                cmd.Parameters("UFTEXT4").Value = instruFunc.DeviceUFText4
            Else
                cmd.Parameters("UFTEXT4").Value = DBNull.Value
            End If

            If instruFunc.DeviceUFText5 IsNot Nothing AndAlso instruFunc.DeviceUFText5.Length > 0 Then
                cmd.Parameters("UFTEXT5").Value = instruFunc.DeviceUFText5
            Else
                cmd.Parameters("UFTEXT5").Value = DBNull.Value
            End If

            ' The five check flags are passed as they are into the one-byte UFBOOLEAN columns,
            ' with no NULL case.
            cmd.Parameters("UFBOOLEAN1").Value = instruFunc.DeviceUFCheck1
            cmd.Parameters("UFBOOLEAN2").Value = instruFunc.DeviceUFCheck2
            cmd.Parameters("UFBOOLEAN3").Value = instruFunc.DeviceUFCheck3
            cmd.Parameters("UFBOOLEAN4").Value = instruFunc.DeviceUFCheck4
            cmd.Parameters("UFBOOLEAN5").Value = instruFunc.DeviceUFCheck5

            If instruFunc.DeviceSensorSerialNumber IsNot Nothing AndAlso instruFunc.DeviceSensorSerialNumber.Length > 0 Then
                cmd.Parameters("SENSORSERIALNUMBER").Value = instruFunc.DeviceSensorSerialNumber
            Else
                cmd.Parameters("SENSORSERIALNUMBER").Value = DBNull.Value
            End If

            ' Errors from the insert are not caught here, so they reach the caller. The caller can
            ' then roll back the transaction, including any manufacturer and model rows added
            ' above.
            cmd.ExecuteNonQuery()
            cmd = Nothing

            ' The new DEVCODE is read back by the same key, because the insert statement does not
            ' return it. The document links below need this code.
            cmdGetDeviceCode.Connection = connection
            cmdGetDeviceCode.Transaction = transaction

            If instruFunc.DeviceID.Length > 0 Then
                cmdGetDeviceCode.Parameters("DEVID").Value = instruFunc.DeviceID
            Else
                cmdGetDeviceCode.Parameters("DEVID").Value = instruFunc.PositionID
            End If
            devCode = cmdGetDeviceCode.ExecuteScalar

            ' Document links are converted with the Device parent type and the new devCode. They
            ' are stored only when the conversion yields at least one link.
            If TypeOf instruFunc Is PrivoTia.PelbeRia Then
                If CType(instruFunc, PrivoTia.PelbeRia).DeviceDocumentLinks IsNot Nothing AndAlso
                CType(instruFunc, PrivoTia.PelbeRia).DeviceDocumentLinks.Count > 0 Then
                    Dim links() As ValleRo.RenleRo.DocumentLink
                    links = bxDocLinkHist.ConvertDocumentLinks(ValtaRa.Constants.ParentTypes.Device, devCode, CType(instruFunc, PrivoTia.PelbeRia).DeviceDocumentLinks)
                    If links IsNot Nothing AndAlso links.Length > 0 Then
                        Call bxDocLinkHist.AddDocumentList(links, connection, transaction)
                    End If
                End If
            End If
        End If
        ' Returns the existing code, or the newly created one.
        Return devCode
    End Function


    ''' <summary>
    ''' Looks up a device code by ID. Any error, like a missing row, is reported as 0.
    ''' </summary>
    Public Function GetDevCode(ByVal sDevID As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Dim lDevCode As Integer

        Try
            cmdGetDeviceCode.Connection = connection
            cmdGetDeviceCode.Transaction = transaction

            cmdGetDeviceCode.Parameters("DEVID").Value = sDevID
            lDevCode = cmdGetDeviceCode.ExecuteScalar
        Catch
            lDevCode = 0
        End Try

        Return lDevCode
    End Function

    'This function adds a manufacturer added by user to the MANUFACTUR table.
    Public Function AddManufacturerToDatabase(ByVal manuf As PrivoTia.Manufacturer,
                                              ByVal connection As IDbConnection,
                                              ByVal transaction As IDbTransaction) As Boolean

        ' Stays False when the name is empty or an error is swallowed. It becomes True both when a
        ' row is inserted and when the manufacturer already exists.
        Dim bSucces As Boolean = False

        Try
            ' Passing True revives a soft-deleted manufacturer of the same name, so no duplicate
            ' row is inserted for it.
            If GetManufacturerCode(True, manuf.Name, connection, transaction) = 0 Then
                Dim cmd As OleDbCommand

                Call AldeNex.Helpers.ClearParameters(cmdAddManufacturer.Parameters)

                ' In VB a Nothing string compares equal to "", so a missing name also skips the
                ' insert and returns False.
                If Not manuf.Name = "" Then
                    cmd = cmdAddManufacturer

                    cmd.Connection = connection
                    cmd.Transaction = transaction

                    If manuf.Name IsNot Nothing AndAlso manuf.Name.Length > 0 Then
                        cmd.Parameters("NAME").Value = manuf.Name
                    Else
                        cmd.Parameters("NAME").Value = DBNull.Value
                    End If

                    If manuf.Address IsNot Nothing AndAlso manuf.Address.Length > 0 Then
                        cmd.Parameters("ADDRESS").Value = manuf.Address
                    Else
                        cmd.Parameters("ADDRESS").Value = DBNull.Value
                    End If

                    If manuf.Telephone IsNot Nothing AndAlso manuf.Telephone.Length > 0 Then
                        cmd.Parameters("TELEFON").Value = manuf.Telephone
                    Else
                        cmd.Parameters("TELEFON").Value = DBNull.Value
                    End If

                    If manuf.Fax IsNot Nothing AndAlso manuf.Fax.Length > 0 Then
                        cmd.Parameters("FAX").Value = manuf.Fax
                    Else
                        cmd.Parameters("FAX").Value = DBNull.Value
                    End If

                    If manuf.Note IsNot Nothing AndAlso manuf.Note.Length > 0 Then
                        cmd.Parameters("NOTE").Value = manuf.Note
                    Else
                        cmd.Parameters("NOTE").Value = DBNull.Value
                    End If

                    If manuf.ContactPerson IsNot Nothing AndAlso manuf.ContactPerson.Length > 0 Then
                        cmd.Parameters("CONTPERSON").Value = manuf.ContactPerson
                    Else
                        cmd.Parameters("CONTPERSON").Value = DBNull.Value
                    End If

                    cmd.ExecuteNonQuery()

                    bSucces = True

                    cmd = Nothing
                End If
            Else
                bSucces = True
            End If
        Catch
        End Try

        Return bSucces
    End Function


    ''' <summary>
    ''' Returns the CODE for a manufacturer name, or 0 when no row matches or any error occurs,
    ''' including a Nothing name. A removed manufacturer is revived only when bTakeUseIfRemoved is
    ''' True. Otherwise its code is returned with REMOVED unchanged.
    ''' </summary>
    Public Function GetManufacturerCode(ByVal bTakeUseIfRemoved As Boolean,
                                        ByVal sManuf As String,
                                        ByVal connection As IDbConnection,
                                        ByVal transaction As IDbTransaction
                                        ) As Integer
        Dim lManufCode As Integer
        Dim bManufRemoved As Boolean

        Try
            ' A name containing this marker text in any letter case is replaced by the name of
            ' manufacturer code 1. When that manufacturer is removed the replacement is "", which
            ' then matches no row.
            If InStr(sManuf.ToUpper, "VELLELIA") > 0 Then
                sManuf = GetManufacturerValue(1, connection, transaction)
            End If

            cmdGetManufCode.Connection = connection
            cmdGetManufCode.Transaction = transaction

            cmdGetManufCode.Parameters("NAME").Value = sManuf
            ' Only the first matching row is read, so with duplicate names the first row returned
            ' decides both the code and the removed state.
            Dim reader As OleDbDataReader = cmdGetManufCode.ExecuteReader(CommandBehavior.SingleResult)
            If reader.Read Then
                bManufRemoved = reader.Item("REMOVED")
                lManufCode = reader.Item("CODE")
            Else
                lManufCode = 0
            End If

            reader.Close()
            ' bManufRemoved keeps its default False when no row was read, so a missing
            ' manufacturer never reaches the update.
            If bManufRemoved Then
                If bTakeUseIfRemoved Then
                    ' Returns whatever the revive returns: the code on success, or 0 if the update
                    ' failed.
                    Return UpdateRemovedManufacturer(lManufCode, connection, transaction)
                End If
            End If
            Return lManufCode
        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Clears REMOVED on the manufacturer and returns lCode, or 0 on any error. The update runs in
    ''' the caller's transaction.
    ''' </summary>
    Public Function UpdateRemovedManufacturer(ByVal lCode As Integer,
                                              ByVal connection As IDbConnection,
                                              ByVal transaction As IDbTransaction
                                              ) As Integer

        'setzt REMOVED bei Vellelia wieder auf 0

        Try
            cmdUpdateRemovedManufacturer.Connection = connection

            cmdUpdateRemovedManufacturer.Transaction = transaction

            cmdUpdateRemovedManufacturer.Parameters("CODE").Value = lCode
            cmdUpdateRemovedManufacturer.ExecuteNonQuery()


            ' The CALMODEL and MODULEMODEL rows of the manufacturer are revived too, but only for
            ' negative codes. For example, code -3 revives its models, while code 5 revives only
            ' the manufacturer row.
            If lCode < 0 Then
                cmdUpdateRemovedCalibratorModel.Connection = connection
                cmdUpdateRemovedCalibratorModel.Transaction = transaction
                cmdUpdateRemovedCalibratorModel.Parameters("MANUFCODE").Value = lCode
                cmdUpdateRemovedCalibratorModel.ExecuteNonQuery()

                cmdUpdateRemovedModuleModel.Connection = connection
                cmdUpdateRemovedModuleModel.Transaction = transaction
                cmdUpdateRemovedModuleModel.Parameters("MANUFCODE").Value = lCode
                cmdUpdateRemovedModuleModel.ExecuteNonQuery()
            End If

            Return lCode

        Catch
            Return 0
        End Try

    End Function


    'This function inserts If not existing a New device model into the database And returns Then success.
    Public Function AddDeviceModelToDatabase(ByVal devmodel As PrivoTia.DeviceModel,
                                             ByVal connection As IDbConnection,
                                             ByVal transaction As IDbTransaction) As Boolean
        ' DbIOGeneral supplies the process connection code for PCONCODE.
        Dim bxdocLink As New DbIOGeneral
        ' True also when the model already exists. False only when an error was swallowed.
        Dim bSucces As Boolean = False
        Try
            ' Argument order is model ID, then manufacturer name, matching GetDeviceModelCode's
            ' parameters.
            If GetDeviceModelCode(devmodel.ID, devmodel.Manufacturer, connection, transaction) = 0 Then
                Dim cmd As OleDbCommand
                ' A second DbIODevice instance is used for the manufacturer lookup, so its command
                ' objects are separate from this instance's.
                Dim iocommand As New DbIODevice

                Call AldeNex.Helpers.ClearParameters(cmdAddDeviceModel.Parameters)
                cmd = cmdAddDeviceModel

                cmd.Connection = connection
                cmd.Transaction = transaction

                If devmodel.ID IsNot Nothing AndAlso devmodel.ID.Length > 0 Then
                    cmd.Parameters("ID").Value = devmodel.ID
                Else
                    cmd.Parameters("ID").Value = DBNull.Value
                End If

                If devmodel.Name IsNot Nothing AndAlso devmodel.Name.Length > 0 Then
                    cmd.Parameters("NAME").Value = devmodel.Name
                Else
                    cmd.Parameters("NAME").Value = DBNull.Value
                End If

                If devmodel.Range IsNot Nothing AndAlso devmodel.Range.Length > 0 Then
                    cmd.Parameters("RANGE").Value = devmodel.Range
                Else
                    cmd.Parameters("RANGE").Value = DBNull.Value
                End If

                If devmodel.WettedParts IsNot Nothing AndAlso devmodel.WettedParts.Length > 0 Then
                    cmd.Parameters("WETPMATER").Value = devmodel.WettedParts
                Else
                    cmd.Parameters("WETPMATER").Value = DBNull.Value
                End If

                ' PCONCODE comes from GetPickUpRelation, which is given the process connection
                ' text and the PCONNECT names.
                cmd.Parameters("PCONCODE").Value = bxdocLink.GetPickUpRelation(devmodel.ProcessConnection, "PCONNECT", "VALUE", "CODE", connection, transaction)

                ' False here means a removed manufacturer is not revived at this step, and its
                ' code is still used as it is.
                Dim iManuf As Integer = iocommand.GetManufacturerCode(False, devmodel.Manufacturer, connection, transaction)
                If devmodel.ProcessTemperatureRange IsNot Nothing AndAlso devmodel.ProcessTemperatureRange.Length > 0 Then
                    cmd.Parameters("PROTEMPRANGE").Value = devmodel.ProcessTemperatureRange
                Else
                    cmd.Parameters("PROTEMPRANGE").Value = DBNull.Value
                End If

                If devmodel.EnvironmentTemperatureRange IsNot Nothing AndAlso devmodel.EnvironmentTemperatureRange.Length > 0 Then
                    cmd.Parameters("ENVTEMPRANGE").Value = devmodel.EnvironmentTemperatureRange
                Else
                    cmd.Parameters("ENVTEMPRANGE").Value = DBNull.Value
                End If

                If devmodel.EnvironmentHumidityRange IsNot Nothing AndAlso devmodel.EnvironmentHumidityRange.Length > 0 Then
                    cmd.Parameters("ENVHUMIRANGE").Value = devmodel.EnvironmentHumidityRange
                Else
                    cmd.Parameters("ENVHUMIRANGE").Value = DBNull.Value
                End If

                If devmodel.Weight IsNot Nothing AndAlso devmodel.Weight.Length > 0 Then
                    cmd.Parameters("WEIGHT").Value = devmodel.Weight
                Else
                    cmd.Parameters("WEIGHT").Value = DBNull.Value
                End If

                If devmodel.Note IsNot Nothing AndAlso devmodel.Note.Length > 0 Then
                    cmd.Parameters("NOTE").Value = devmodel.Note
                Else
                    cmd.Parameters("NOTE").Value = DBNull.Value
                End If

                ' When the manufacturer is unknown it is added first, and its code is read back
                ' for MANUFCODE. If that add fails, the read gives 0 and the model is still
                ' inserted with MANUFCODE 0.
                If Not iManuf = 0 Then
                    cmd.Parameters("MANUFCODE").Value = iManuf
                Else
                    Dim manuf As New PrivoTia.Manufacturer
                    manuf.Name = devmodel.Manufacturer
                    AddManufacturerToDatabase(manuf, connection, transaction)
                    cmd.Parameters("MANUFCODE").Value = GetManufacturerCode(False, manuf.Name, connection, transaction)
                End If
                ' Any failure of the insert is swallowed by the Catch below, and the method then
                ' returns False.
                cmd.ExecuteNonQuery()

                bSucces = True

                cmd = Nothing
            Else
                bSucces = True
            End If
        Catch
        End Try

        Return bSucces

    End Function

    'This function returns the device model code from a string.
    Public Function GetDeviceModelCode(ByVal sModel As String,
                                       ByVal sManuf As String,
                                       ByVal connection As IDbConnection,
                                       ByVal transaction As IDbTransaction
                                       ) As Integer
        ' Nothing from ExecuteScalar (no match) converts to 0, and any error also gives 0.
        Dim modelCode As Integer

        Try
            ' Missing arguments become "", so ToUpper below cannot fail on Nothing. "" then
            ' matches only a model whose ID or manufacturer name is empty.
            If sModel Is Nothing Then
                sModel = ""
            End If
            If sManuf Is Nothing Then
                sManuf = ""
            End If

            ' Applies the same marker-name replacement as GetManufacturerCode, so both methods
            ' resolve that manufacturer to the same row.
            If InStr(sManuf.ToUpper, "VELLELIA") > 0 Then
                sManuf = GetManufacturerValue(1, connection, transaction)
            End If

            AldeNex.Helpers.ClearParameters(cmdGetDeviceModelCode.Parameters)

            cmdGetDeviceModelCode.Connection = connection
            cmdGetDeviceModelCode.Transaction = transaction

            ' Parameters are set by name. OLE DB still binds the ? placeholders by position, and
            ' the collection lists NAME before ID, which matches the order in the query.
            cmdGetDeviceModelCode.Parameters("ID").Value = sModel
            cmdGetDeviceModelCode.Parameters("NAME").Value = sManuf

            modelCode = cmdGetDeviceModelCode.ExecuteScalar

        Catch
            modelCode = 0
        End Try

        Return modelCode
    End Function


    'This function returns the device model code from a deviceCode.
    Public Function GetExistingDeviceModelCode(ByVal lDevCode As Integer,
                                               ByVal connection As IDbConnection,
                                               ByVal transaction As IDbTransaction
                                               ) As Integer

        ' 0 covers a missing device, a NULL MODELCODE, since DBNull cannot be converted to Integer
        ' and the exception is caught, and any query error.
        Dim modelCode As Integer

        Try
            AldeNex.Helpers.ClearParameters(cmdGetExistingDeviceModelCode.Parameters)

            cmdGetExistingDeviceModelCode.Connection = connection
            cmdGetExistingDeviceModelCode.Transaction = transaction

            cmdGetExistingDeviceModelCode.Parameters("DEVCODE").Value = lDevCode

            modelCode = cmdGetExistingDeviceModelCode.ExecuteScalar

        Catch
            modelCode = 0
        End Try

        Return modelCode
    End Function

    'This function Is needed for the VelleLiaBx program when the module ID
    'has been changed by an operator at the reception. For this case, the whole tests
    'must be deleted.
    Public Function IsApproved(ByVal sDevID As String, ByVal connection As IDbConnection) As Boolean

        ' Defaults to False when no row is found. A database error is not turned into False: it is
        ' written to the console and rethrown.
        Dim bApproved As Boolean
        Dim reader As IDataReader = Nothing

        cmdIsApproved.Connection = connection

        bApproved = False

        Try
            cmdIsApproved.Parameters("DEVID").Value = sDevID
            ' SingleRow reads only the first row, so only that row's ISAPPROVED value is used.
            reader = cmdIsApproved.ExecuteReader(CommandBehavior.SingleRow)

            If reader.Read Then
                ' Option Strict Off lets the column value convert to Boolean. A NULL value throws
                ' InvalidCastException, which the OleDbException handler does not catch.
                bApproved = reader("ISAPPROVED")
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
            Throw
        Finally
            ' The reader is closed even when the query fails. It is Nothing when ExecuteReader
            ' itself threw.
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try

        ' Returns False when no row matched.
        Return bApproved
    End Function

End Class 'Class DbIODevice
