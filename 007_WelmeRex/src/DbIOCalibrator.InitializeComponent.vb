Imports BwDbCache

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbIOCalibrator))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdSelectModuleSpecsByCalModule = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalCodeFromCalID = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModuleCodeFromModComname = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddCalibrator = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddModule = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLastCalCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModelCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateCalCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModModelCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLastModCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateModCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetExternal = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateNewestMod = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModule = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertCalModule = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateCalibrator = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateNewestCal = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateCalModule = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalByCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModuleCodeFromModId = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddCalibratorModel = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddModuleModel = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibratorModelCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleModelCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddCalibratorAndModuleModelLink = New System.Data.OleDb.OleDbCommand()
        Me.cmdModelLinkExist = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddModuleSpec = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleSpecsCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleModelCodeWithoutManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalActiveStatus = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModActiveStatus = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibratorDatesAndInterval = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleDatesIntervalAutomaticSpecs = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibratorCodeFromModComname = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibratorCodeFromModId = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalIDByCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModIDByCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModelFromCommName = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetInactiveCalibrators = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetInactiveCalibratorModules = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateCalModCodeInModRange = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeleteFromModRange = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleSpecByRangeName = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleSpecs = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateRemovedModuleModel = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateRemovedCalibratorModel = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertCalibrator = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibrator = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateCalibratorAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateCalibratorModuleAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetRecommendedCalibrators = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibratorCodeFromModIdAndManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalCodeFromCalIDAndManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibCodeUsingManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModuleCodeFromModIdAndManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleCodeUsingManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModuleCodeFromModComnameUsingManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModelFromCommNameUsingManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModModelCodeUsingManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModelCodeUsingManufacturer = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddCalibratorAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibratorAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModuleAccessability = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddModuleAccessability = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalibratorFromModelAndSn = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetRefSensorModelCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetExtModuleFromModelAndSn = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=sqlhost.example\CMXSQLEXPRESS12;Integrated Security=SSPI;I" &
    "nitial Catalog=ELVILIX_Demo_Database"
        '
        'cmdSelectModuleSpecsByCalModule
        '
        Me.cmdSelectModuleSpecsByCalModule.CommandText = resources.GetString("cmdSelectModuleSpecsByCalModule.CommandText")
        Me.cmdSelectModuleSpecsByCalModule.Connection = Me.OleDbConnection1
        Me.cmdSelectModuleSpecsByCalModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Current, Nothing)})
        '
        'cmdGetCalCodeFromCalID
        '
        Me.cmdGetCalCodeFromCalID.CommandText = "SELECT CALIBRATOR.CODE FROM CALMODEL INNER JOIN CALIBRATOR ON CALMODEL.CODE = CAL" &
    "IBRATOR.CALMODELCODE WHERE (CALMODEL.MODEL = ?) AND (CALIBRATOR.SERNO = ?) AND (" &
    "CALIBRATOR.ISNEWEST <> 0)"
        Me.cmdGetCalCodeFromCalID.Connection = Me.OleDbConnection1
        Me.cmdGetCalCodeFromCalID.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO")})
        '
        'cmdGetCalModuleCodeFromModComname
        '
        Me.cmdGetCalModuleCodeFromModComname.CommandText = "SELECT CALMODULE.CODE FROM MODULEMODEL INNER JOIN CALMODULE ON MODULEMODEL.CODE = " &
    "CALMODULE.MODMODELCODE WHERE (CALMODULE.SERNO = ?) AND (CALMODULE.ISNEWEST <> 0)" &
    " AND (MODULEMODEL.COMMNAME = ?)"
        Me.cmdGetCalModuleCodeFromModComname.Connection = Me.OleDbConnection1
        Me.cmdGetCalModuleCodeFromModComname.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME")})
        '
        'cmdAddCalibrator
        '
        Me.cmdAddCalibrator.CommandText = resources.GetString("cmdAddCalibrator.CommandText")
        Me.cmdAddCalibrator.Connection = Me.OleDbConnection1
        Me.cmdAddCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"),
        New System.Data.OleDb.OleDbParameter("COVERFACT", System.Data.OleDb.OleDbType.[Double], 8, "COVERFACT"),
        New System.Data.OleDb.OleDbParameter("CALIBHIERCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBHIERCODE"),
        New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "CALDATE"),
        New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"),
        New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"),
        New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "DUEDATE"),
        New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"),
        New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"),
        New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "PURCHDATE"),
        New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER")})
        '
        'cmdAddModule
        '
        Me.cmdAddModule.CommandText = resources.GetString("cmdAddModule.CommandText")
        Me.cmdAddModule.Connection = Me.OleDbConnection1
        Me.cmdAddModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"),
        New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODMODELCODE"),
        New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"),
        New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "CALDATE"),
        New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"),
        New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"),
        New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "DUEDATE"),
        New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"),
        New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"),
        New System.Data.OleDb.OleDbParameter("AUTOMATICSPECS", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOMATICSPECS"),
        New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER"),
        New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "PURCHDATE"),
        New System.Data.OleDb.OleDbParameter("CALLABORATORY", System.Data.OleDb.OleDbType.VarWChar, 64, "CALLABORATORY")})
        '
        'cmdGetLastCalCode
        '
        Me.cmdGetLastCalCode.CommandText = "SELECT MAX(CODE) FROM CALIBRATOR"
        Me.cmdGetLastCalCode.Connection = Me.OleDbConnection1
        '
        'cmdGetCalModelCode
        '
        Me.cmdGetCalModelCode.CommandText = "SELECT CODE, REMOVED FROM CALMODEL WHERE (MODEL = ?)"
        Me.cmdGetCalModelCode.Connection = Me.OleDbConnection1
        Me.cmdGetCalModelCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdUpdateCalCode
        '
        Me.cmdUpdateCalCode.CommandText = "UPDATE CALIBRATOR SET CALIBRATORCODE = ? WHERE (CODE = ?)"
        Me.cmdUpdateCalCode.Connection = Me.OleDbConnection1
        Me.cmdUpdateCalCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"),
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetModModelCode
        '
        Me.cmdGetModModelCode.CommandText = resources.GetString("cmdGetModModelCode.CommandText")
        Me.cmdGetModModelCode.Connection = Me.OleDbConnection1
        Me.cmdGetModModelCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"),
        New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("TYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TYPECODE"),
        New System.Data.OleDb.OleDbParameter("CALMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("TYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, "TYPECODE"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdGetLastModCode
        '
        Me.cmdGetLastModCode.CommandText = "SELECT MAX(CODE) FROM CALMODULE"
        Me.cmdGetLastModCode.Connection = Me.OleDbConnection1
        '
        'cmdUpdateModCode
        '
        Me.cmdUpdateModCode.CommandText = "UPDATE CALMODULE SET CALMODULECODE = ? WHERE (CODE = ?)"
        Me.cmdUpdateModCode.Connection = Me.OleDbConnection1
        Me.cmdUpdateModCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"),
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetExternal
        '
        Me.cmdGetExternal.CommandText = "SELECT EXTERNALMODULE FROM MODULEMODEL WHERE (CODE = ?)"
        Me.cmdGetExternal.Connection = Me.OleDbConnection1
        Me.cmdGetExternal.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdUpdateNewestMod
        '
        Me.cmdUpdateNewestMod.CommandText = "UPDATE CALMODULE SET ISNEWEST = 0 WHERE (CODE = ?)"
        Me.cmdUpdateNewestMod.Connection = Me.OleDbConnection1
        Me.cmdUpdateNewestMod.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetCalModule
        '
        Me.cmdGetCalModule.CommandText = "SELECT CALMODULE.* FROM CALMODULE WHERE (CODE = ?)"
        Me.cmdGetCalModule.Connection = Me.OleDbConnection1
        Me.cmdGetCalModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdInsertCalModule
        '
        Me.cmdInsertCalModule.CommandText = resources.GetString("cmdInsertCalModule.CommandText")
        Me.cmdInsertCalModule.Connection = Me.OleDbConnection1
        Me.cmdInsertCalModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"),
        New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"),
        New System.Data.OleDb.OleDbParameter("REFSENSORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REFSENSORCODE"),
        New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODMODELCODE"),
        New System.Data.OleDb.OleDbParameter("ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISNEWEST"),
        New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"),
        New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "PURCHDATE"),
        New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "CALDATE"),
        New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"),
        New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"),
        New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "DUEDATE"),
        New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"),
        New System.Data.OleDb.OleDbParameter("CALLABORATORY", System.Data.OleDb.OleDbType.VarWChar, 64, "CALLABORATORY"),
        New System.Data.OleDb.OleDbParameter("PROTOCOLCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROTOCOLCODE"),
        New System.Data.OleDb.OleDbParameter("CONNECTIONSTRING", System.Data.OleDb.OleDbType.VarWChar, 255, "CONNECTIONSTRING"),
        New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"),
        New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"),
        New System.Data.OleDb.OleDbParameter("AUTOMATICSPECS", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOMATICSPECS")})
        '
        'cmdUpdateCalibrator
        '
        Me.cmdUpdateCalibrator.CommandText = "UPDATE CALIBRATOR SET CALDATE = ?, INTERVAL = ?, INTERVALUNITCODE = ?, DUEDATE = " &
    "?, TRACEDOC = ? WHERE (CODE = ?)"
        Me.cmdUpdateCalibrator.Connection = Me.OleDbConnection1
        Me.cmdUpdateCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "CALDATE"),
        New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"),
        New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"),
        New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "DUEDATE"),
        New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"),
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateNewestCal
        '
        Me.cmdUpdateNewestCal.CommandText = "UPDATE CALIBRATOR SET ISNEWEST = 0 WHERE (CODE = ?)"
        Me.cmdUpdateNewestCal.Connection = Me.OleDbConnection1
        Me.cmdUpdateNewestCal.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateCalModule
        '
        Me.cmdUpdateCalModule.CommandText = "UPDATE CALMODULE SET CALIBRATORCODE = ?, SERNO = ?, CALDATE = ?, INTERVAL = ?, IN" &
    "TERVALUNITCODE = ?, DUEDATE = ?, TRACEDOC = ? WHERE (CODE = ?) AND (ISNEWEST = 1" &
    ")"
        Me.cmdUpdateCalModule.Connection = Me.OleDbConnection1
        Me.cmdUpdateCalModule.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "CALDATE"),
        New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"),
        New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"),
        New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "DUEDATE"),
        New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"),
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetCalibCode
        '
        Me.cmdGetCalibCode.CommandText = "SELECT CALIBRATOR.CALIBRATORCODE FROM CALMODEL INNER JOIN CALIBRATOR ON CALMODEL." &
    "CODE = CALIBRATOR.CALMODELCODE WHERE (CALMODEL.MODEL = ?) AND (CALIBRATOR.SERNO " &
    "= ?) AND (CALIBRATOR.ISNEWEST <> 0)"
        Me.cmdGetCalibCode.Connection = Me.OleDbConnection1
        Me.cmdGetCalibCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO")})
        '
        'cmdGetModuleCode
        '
        Me.cmdGetModuleCode.CommandText = resources.GetString("cmdGetModuleCode.CommandText")
        Me.cmdGetModuleCode.Connection = Me.OleDbConnection1
        Me.cmdGetModuleCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"),
        New System.Data.OleDb.OleDbParameter("SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdGetCalByCode
        '
        Me.cmdGetCalByCode.CommandText = resources.GetString("cmdGetCalByCode.CommandText")
        Me.cmdGetCalByCode.Connection = Me.OleDbConnection1
        Me.cmdGetCalByCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("ANDALSO", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ANDALSO"),
        New System.Data.OleDb.OleDbParameter("CALRCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALRCODE")})
        '
        'cmdGetCalModuleCodeFromModId
        '
        Me.cmdGetCalModuleCodeFromModId.CommandText = "SELECT CALMODULE.CODE FROM MODULEMODEL INNER JOIN CALMODULE ON MODULEMODEL.CODE = " &
    "CALMODULE.MODMODELCODE WHERE (CALMODULE.SERNO = ?) AND (CALMODULE.ISNEWEST <> 0)" &
    " AND (MODULEMODEL.MODEL = ?)"
        Me.cmdGetCalModuleCodeFromModId.Connection = Me.OleDbConnection1
        Me.cmdGetCalModuleCodeFromModId.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdAddCalibratorModel
        '
        Me.cmdAddCalibratorModel.CommandText = "INSERT INTO CALMODEL (MODEL, DESCRIPTION, MANUFCODE, ISWEIGHTSET, CALRID, REMOVED)" &
    " VALUES (?, ?, ?, ?, -1, 0)"
        Me.cmdAddCalibratorModel.Connection = Me.OleDbConnection1
        Me.cmdAddCalibratorModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 100, "DESCRIPTION"),
        New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MANUFCODE"),
        New System.Data.OleDb.OleDbParameter("ISWEIGHTSET", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISWEIGHTSET")})
        '
        'cmdAddModuleModel
        '
        Me.cmdAddModuleModel.CommandText = "INSERT INTO MODULEMODEL (MODEL, DESCRIPTION, COMMNAME, EXTERNALMODULE, MANUFCODE," &
    " TYPECODE, REMOVED) VALUES (?, ?, ?, ?, ?, ?, 0)"
        Me.cmdAddModuleModel.Connection = Me.OleDbConnection1
        Me.cmdAddModuleModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 100, "DESCRIPTION"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"),
        New System.Data.OleDb.OleDbParameter("EXTERNALMODULE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "EXTERNALMODULE"),
        New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MANUFCODE"),
        New System.Data.OleDb.OleDbParameter("TYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TYPECODE")})
        '
        'cmdGetCalibratorModelCode
        '
        Me.cmdGetCalibratorModelCode.CommandText = "SELECT CALMODEL.CODE FROM CALMODEL LEFT OUTER JOIN MANUFACTUR ON CALMODEL.MANUFCOD" &
    "E = MANUFACTUR.CODE WHERE (CALMODEL.MODEL = ?) AND (MANUFACTUR.NAME = ?)"
        Me.cmdGetCalibratorModelCode.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorModelCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetModuleModelCode
        '
        Me.cmdGetModuleModelCode.CommandText = "SELECT MODULEMODEL.CODE FROM MODULEMODEL LEFT OUTER JOIN MANUFACTUR ON MODULEMODEL" &
    ".MANUFCODE = MANUFACTUR.CODE WHERE (MANUFACTUR.NAME = ?) AND (MODULEMODEL.MODEL " &
    "= ?)"
        Me.cmdGetModuleModelCode.Connection = Me.OleDbConnection1
        Me.cmdGetModuleModelCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdAddCalibratorAndModuleModelLink
        '
        Me.cmdAddCalibratorAndModuleModelLink.CommandText = "INSERT INTO CALMODMODEL (CALMODELCODE, MODMODELCODE) VALUES (?, ?)"
        Me.cmdAddCalibratorAndModuleModelLink.Connection = Me.OleDbConnection1
        Me.cmdAddCalibratorAndModuleModelLink.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODMODELCODE")})
        '
        'cmdModelLinkExist
        '
        Me.cmdModelLinkExist.CommandText = "SELECT COUNT(*) AS LINKCOUNT FROM CALMODMODEL WHERE (CALMODELCODE = ?) AND (MODMO" &
    "DELCODE = ?)"
        Me.cmdModelLinkExist.Connection = Me.OleDbConnection1
        Me.cmdModelLinkExist.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODMODELCODE")})
        '
        'cmdAddModuleSpec
        '
        Me.cmdAddModuleSpec.CommandText = resources.GetString("cmdAddModuleSpec.CommandText")
        Me.cmdAddModuleSpec.Connection = Me.OleDbConnection1
        Me.cmdAddModuleSpec.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"),
        New System.Data.OleDb.OleDbParameter("RANGENAME", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGENAME"),
        New System.Data.OleDb.OleDbParameter("ISMANUFSPEC", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISMANUFSPEC"),
        New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"),
        New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"),
        New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"),
        New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"),
        New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"),
        New System.Data.OleDb.OleDbParameter("PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PTYPECODE"),
        New System.Data.OleDb.OleDbParameter("TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPSCALECODE"),
        New System.Data.OleDb.OleDbParameter("STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "STYPECODE"),
        New System.Data.OleDb.OleDbParameter("RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJMODECODE"),
        New System.Data.OleDb.OleDbParameter("RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, "RJVALUE"),
        New System.Data.OleDb.OleDbParameter("RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJUNITCODE"),
        New System.Data.OleDb.OleDbParameter("WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WIRECOUNTCODE"),
        New System.Data.OleDb.OleDbParameter("MINOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MINOPTEMP"),
        New System.Data.OleDb.OleDbParameter("MAXOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MAXOPTEMP"),
        New System.Data.OleDb.OleDbParameter("MINREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MINREFTEMP"),
        New System.Data.OleDb.OleDbParameter("MAXREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MAXREFTEMP"),
        New System.Data.OleDb.OleDbParameter("TEMPCOEFF", System.Data.OleDb.OleDbType.[Double], 8, "TEMPCOEFF"),
        New System.Data.OleDb.OleDbParameter("TEMPCOEFFRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPCOEFFRESOLUTION"),
        New System.Data.OleDb.OleDbParameter("TEMPUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPUNITCODE"),
        New System.Data.OleDb.OleDbParameter("BASEERROR", System.Data.OleDb.OleDbType.[Double], 8, "BASEERROR"),
        New System.Data.OleDb.OleDbParameter("BASEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "BASEERRORRESOLUTION"),
        New System.Data.OleDb.OleDbParameter("RELATIVEERROR", System.Data.OleDb.OleDbType.[Double], 8, "RELATIVEERROR"),
        New System.Data.OleDb.OleDbParameter("RELATIVEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "RELATIVEERRORRESOLUTION"),
        New System.Data.OleDb.OleDbParameter("SUPERPOSMETHODCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SUPERPOSMETHODCODE")})
        '
        'cmdGetModuleSpecsCode
        '
        Me.cmdGetModuleSpecsCode.CommandText = "SELECT CODE FROM MODRANGE WHERE (CALMODULECODE = ?) AND (RANGENAME = ?) AND (QUANT" &
    "ITYCODE = ?) AND (DIOMCODE = ?) AND (RANGE0 = ?) AND (RANGE100 = ?) AND (RANGEUN" &
    "ITCODE = ?)"
        Me.cmdGetModuleSpecsCode.Connection = Me.OleDbConnection1
        Me.cmdGetModuleSpecsCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"),
        New System.Data.OleDb.OleDbParameter("RANGENAME", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGENAME"),
        New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"),
        New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"),
        New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"),
        New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"),
        New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE")})
        '
        'cmdGetModuleModelCodeWithoutManufacturer
        '
        Me.cmdGetModuleModelCodeWithoutManufacturer.CommandText = "SELECT CODE FROM MODULEMODEL WHERE (MODEL = ?) OR (COMMNAME = ?)"
        Me.cmdGetModuleModelCodeWithoutManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetModuleModelCodeWithoutManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME")})
        '
        'cmdGetCalActiveStatus
        '
        Me.cmdGetCalActiveStatus.CommandText = "SELECT ISACTIVE FROM CALIBRATOR WHERE (ISNEWEST = 1) AND (REMOVED = 0) AND (CODE =" &
    " ?)"
        Me.cmdGetCalActiveStatus.Connection = Me.OleDbConnection1
        Me.cmdGetCalActiveStatus.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModActiveStatus
        '
        Me.cmdGetModActiveStatus.CommandText = "SELECT ISACTIVE FROM CALMODULE WHERE (ISNEWEST = 1) AND (REMOVED = 0) AND (CODE = " &
    "?)"
        Me.cmdGetModActiveStatus.Connection = Me.OleDbConnection1
        Me.cmdGetModActiveStatus.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetCalibratorDatesAndInterval
        '
        Me.cmdGetCalibratorDatesAndInterval.CommandText = "SELECT CALDATE, INTERVAL, INTERVALUNITCODE, DUEDATE, TRACEDOC FROM CALIBRATOR WHER" &
    "E (CODE = ?)"
        Me.cmdGetCalibratorDatesAndInterval.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorDatesAndInterval.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModuleDatesIntervalAutomaticSpecs
        '
        Me.cmdGetModuleDatesIntervalAutomaticSpecs.CommandText = "SELECT CALDATE, INTERVAL, INTERVALUNITCODE, DUEDATE, TRACEDOC, AUTOMATICSPECS FROM" &
    " CALMODULE WHERE (CODE = ?)"
        Me.cmdGetModuleDatesIntervalAutomaticSpecs.Connection = Me.OleDbConnection1
        Me.cmdGetModuleDatesIntervalAutomaticSpecs.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetCalibratorCodeFromModComname
        '
        Me.cmdGetCalibratorCodeFromModComname.CommandText = resources.GetString("cmdGetCalibratorCodeFromModComname.CommandText")
        Me.cmdGetCalibratorCodeFromModComname.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorCodeFromModComname.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME")})
        '
        'cmdGetCalibratorCodeFromModId
        '
        Me.cmdGetCalibratorCodeFromModId.CommandText = resources.GetString("cmdGetCalibratorCodeFromModId.CommandText")
        Me.cmdGetCalibratorCodeFromModId.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorCodeFromModId.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdGetCalIDByCode
        '
        Me.cmdGetCalIDByCode.CommandText = resources.GetString("cmdGetCalIDByCode.CommandText")
        Me.cmdGetCalIDByCode.Connection = Me.OleDbConnection1
        Me.cmdGetCalIDByCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModIDByCode
        '
        Me.cmdGetModIDByCode.CommandText = resources.GetString("cmdGetModIDByCode.CommandText")
        Me.cmdGetModIDByCode.Connection = Me.OleDbConnection1
        Me.cmdGetModIDByCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetModelFromCommName
        '
        Me.cmdGetModelFromCommName.CommandText = resources.GetString("cmdGetModelFromCommName.CommandText")
        Me.cmdGetModelFromCommName.Connection = Me.OleDbConnection1
        Me.cmdGetModelFromCommName.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME")})
        '
        'cmdGetInactiveCalibrators
        '
        Me.cmdGetInactiveCalibrators.CommandText = resources.GetString("cmdGetInactiveCalibrators.CommandText")
        Me.cmdGetInactiveCalibrators.Connection = Me.OleDbConnection1
        '
        'cmdGetInactiveCalibratorModules
        '
        Me.cmdGetInactiveCalibratorModules.CommandText = resources.GetString("cmdGetInactiveCalibratorModules.CommandText")
        Me.cmdGetInactiveCalibratorModules.Connection = Me.OleDbConnection1
        '
        'cmdUpdateCalModCodeInModRange
        '
        Me.cmdUpdateCalModCodeInModRange.CommandText = "UPDATE MODRANGE SET CALMODULECODE = ? WHERE     (CALMODULECODE = ?)"
        Me.cmdUpdateCalModCodeInModRange.Connection = Me.OleDbConnection1
        Me.cmdUpdateCalModCodeInModRange.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("TO_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"),
        New System.Data.OleDb.OleDbParameter("FROM_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdDeleteFromModRange
        '
        Me.cmdDeleteFromModRange.CommandText = "DELETE FROM MODRANGE WHERE     (CALMODULECODE = ?)"
        Me.cmdDeleteFromModRange.Connection = Me.OleDbConnection1
        Me.cmdDeleteFromModRange.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetModuleSpecByRangeName
        '
        Me.cmdGetModuleSpecByRangeName.CommandText = resources.GetString("cmdGetModuleSpecByRangeName.CommandText")
        Me.cmdGetModuleSpecByRangeName.Connection = Me.OleDbConnection1
        Me.cmdGetModuleSpecByRangeName.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("RANGENAME", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGENAME"),
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE")})
        '
        'cmdGetModuleSpecs
        '
        Me.cmdGetModuleSpecs.CommandText = resources.GetString("cmdGetModuleSpecs.CommandText")
        Me.cmdGetModuleSpecs.Connection = Me.OleDbConnection1
        Me.cmdGetModuleSpecs.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE")})
        '
        'cmdUpdateRemovedModuleModel
        '
        Me.cmdUpdateRemovedModuleModel.CommandText = "UPDATE    MODULEMODEL SET REMOVED = 0 WHERE     (CODE = ?)"
        Me.cmdUpdateRemovedModuleModel.Connection = Me.OleDbConnection1
        Me.cmdUpdateRemovedModuleModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateRemovedCalibratorModel
        '
        Me.cmdUpdateRemovedCalibratorModel.CommandText = "UPDATE    CALMODEL SET REMOVED = 0 WHERE     (CODE = ?)"
        Me.cmdUpdateRemovedCalibratorModel.Connection = Me.OleDbConnection1
        Me.cmdUpdateRemovedCalibratorModel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdInsertCalibrator
        '
        Me.cmdInsertCalibrator.CommandText = resources.GetString("cmdInsertCalibrator.CommandText")
        Me.cmdInsertCalibrator.Connection = Me.OleDbConnection1
        Me.cmdInsertCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"),
        New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"),
        New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "PURCHDATE"),
        New System.Data.OleDb.OleDbParameter("COVERFACT", System.Data.OleDb.OleDbType.[Double], 8, "COVERFACT"),
        New System.Data.OleDb.OleDbParameter("CALIBHIERCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBHIERCODE"),
        New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "CALDATE"),
        New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"),
        New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"),
        New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "DUEDATE"),
        New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"),
        New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC")})
        '
        'cmdGetCalibrator
        '
        Me.cmdGetCalibrator.CommandText = "SELECT CALIBRATOR.* FROM CALIBRATOR WHERE (CODE = ?)"
        Me.cmdGetCalibrator.Connection = Me.OleDbConnection1
        Me.cmdGetCalibrator.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdUpdateCalibratorAccessibility
        '
        Me.cmdUpdateCalibratorAccessibility.CommandText = "UPDATE CALIBRATORACCESSIBILITY SET CALIBRATORCODE = ? WHERE (CALIBRATORCODE = ?)"
        Me.cmdUpdateCalibratorAccessibility.Connection = Me.OleDbConnection1
        Me.cmdUpdateCalibratorAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("NEWCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"),
        New System.Data.OleDb.OleDbParameter("OLDCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateCalibratorModuleAccessibility
        '
        Me.cmdUpdateCalibratorModuleAccessibility.CommandText = "UPDATE CALMODULEACCESSIBILITY SET CALMODULECODE = ? WHERE (CALMODULECODE = ?)"
        Me.cmdUpdateCalibratorModuleAccessibility.Connection = Me.OleDbConnection1
        Me.cmdUpdateCalibratorModuleAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("NEWCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"),
        New System.Data.OleDb.OleDbParameter("OLDCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetRecommendedCalibrators
        '
        Me.cmdGetRecommendedCalibrators.CommandText = resources.GetString("cmdGetRecommendedCalibrators.CommandText")
        Me.cmdGetRecommendedCalibrators.Connection = Me.OleDbConnection1
        Me.cmdGetRecommendedCalibrators.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE")})
        '
        'cmdGetCalibratorCodeFromModIdAndManufacturer
        '
        Me.cmdGetCalibratorCodeFromModIdAndManufacturer.CommandText = resources.GetString("cmdGetCalibratorCodeFromModIdAndManufacturer.CommandText")
        Me.cmdGetCalibratorCodeFromModIdAndManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorCodeFromModIdAndManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Current, True, Nothing)})
        '
        'cmdGetCalCodeFromCalIDAndManufacturer
        '
        Me.cmdGetCalCodeFromCalIDAndManufacturer.CommandText = resources.GetString("cmdGetCalCodeFromCalIDAndManufacturer.CommandText")
        Me.cmdGetCalCodeFromCalIDAndManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetCalCodeFromCalIDAndManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetCalibCodeUsingManufacturer
        '
        Me.cmdGetCalibCodeUsingManufacturer.CommandText = resources.GetString("cmdGetCalibCodeUsingManufacturer.CommandText")
        Me.cmdGetCalibCodeUsingManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetCalibCodeUsingManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetCalModuleCodeFromModIdAndManufacturer
        '
        Me.cmdGetCalModuleCodeFromModIdAndManufacturer.CommandText = resources.GetString("cmdGetCalModuleCodeFromModIdAndManufacturer.CommandText")
        Me.cmdGetCalModuleCodeFromModIdAndManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetCalModuleCodeFromModIdAndManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetModuleCodeUsingManufacturer
        '
        Me.cmdGetModuleCodeUsingManufacturer.CommandText = resources.GetString("cmdGetModuleCodeUsingManufacturer.CommandText")
        Me.cmdGetModuleCodeUsingManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetModuleCodeUsingManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"),
        New System.Data.OleDb.OleDbParameter("SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetCalModuleCodeFromModComnameUsingManufacturer
        '
        Me.cmdGetCalModuleCodeFromModComnameUsingManufacturer.CommandText = resources.GetString("cmdGetCalModuleCodeFromModComnameUsingManufacturer.CommandText")
        Me.cmdGetCalModuleCodeFromModComnameUsingManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetCalModuleCodeFromModComnameUsingManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetModelFromCommNameUsingManufacturer
        '
        Me.cmdGetModelFromCommNameUsingManufacturer.CommandText = resources.GetString("cmdGetModelFromCommNameUsingManufacturer.CommandText")
        Me.cmdGetModelFromCommNameUsingManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetModelFromCommNameUsingManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetModModelCodeUsingManufacturer
        '
        Me.cmdGetModModelCodeUsingManufacturer.CommandText = resources.GetString("cmdGetModModelCodeUsingManufacturer.CommandText")
        Me.cmdGetModModelCodeUsingManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetModModelCodeUsingManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 50, "COMMNAME"),
        New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"),
        New System.Data.OleDb.OleDbParameter("TYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TYPECODE"),
        New System.Data.OleDb.OleDbParameter("CALMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"),
        New System.Data.OleDb.OleDbParameter("TYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, "TYPECODE"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdGetCalModelCodeUsingManufacturer
        '
        Me.cmdGetCalModelCodeUsingManufacturer.CommandText = resources.GetString("cmdGetCalModelCodeUsingManufacturer.CommandText")
        Me.cmdGetCalModelCodeUsingManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetCalModelCodeUsingManufacturer.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdAddCalibratorAccessibility
        '
        Me.cmdAddCalibratorAccessibility.CommandText = "INSERT INTO CALIBRATORACCESSIBILITY (CALIBRATORCODE, PGRPCODE) VALUES (?,?)"
        Me.cmdAddCalibratorAccessibility.Connection = Me.OleDbConnection1
        Me.cmdAddCalibratorAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"),
        New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdGetCalibratorAccessibility
        '
        Me.cmdGetCalibratorAccessibility.CommandText = "SELECT CALIBRATORCODE, PGRPCODE FROM CALIBRATORACCESSIBILITY WHERE (CALIBRATORCODE" &
    " = ?)"
        Me.cmdGetCalibratorAccessibility.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE")})
        '
        'cmdGetModuleAccessability
        '
        Me.cmdGetModuleAccessability.CommandText = "SELECT CALMODULECODE, PGRPCODE FROM CALMODULEACCESSIBILITY WHERE (CALMODULECODE =" &
    " ?)"
        Me.cmdGetModuleAccessability.Connection = Me.OleDbConnection1
        Me.cmdGetModuleAccessability.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE")})
        '
        'cmdAddModuleAccessability
        '
        Me.cmdAddModuleAccessability.CommandText = "INSERT INTO CALMODULEACCESSIBILITY (CALMODULECODE, PGRPCODE) VALUES (?,?)"
        Me.cmdAddModuleAccessability.Connection = Me.OleDbConnection1
        Me.cmdAddModuleAccessability.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"),
        New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdGetCalibratorFromModelAndSn
        '
        Me.cmdGetCalibratorFromModelAndSn.CommandText = resources.GetString("cmdGetCalibratorFromModelAndSn.CommandText")
        Me.cmdGetCalibratorFromModelAndSn.Connection = Me.OleDbConnection1
        Me.cmdGetCalibratorFromModelAndSn.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"),
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME")})
        '
        'cmdGetRefSensorModelCode
        '
        Me.cmdGetRefSensorModelCode.CommandText = "SELECT MODULEMODEL.CODE FROM MODULEMODEL LEFT OUTER JOIN MANUFACTUR ON MODULEMODEL" &
    ".MANUFCODE = MANUFACTUR.CODE WHERE (MANUFACTUR.NAME = ?) AND (MODULEMODEL.MODEL " &
    "= ?) AND (MODULEMODEL.TYPECODE = 512)"
        Me.cmdGetRefSensorModelCode.Connection = Me.OleDbConnection1
        Me.cmdGetRefSensorModelCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"),
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL")})
        '
        'cmdGetExtModuleFromModelAndSn
        '
        Me.cmdGetExtModuleFromModelAndSn.CommandText = resources.GetString("cmdGetExtModuleFromModelAndSn.CommandText")
        Me.cmdGetExtModuleFromModelAndSn.Connection = Me.OleDbConnection1
        Me.cmdGetExtModuleFromModelAndSn.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
        New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 50, "MODEL"),
        New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO")})

    End Sub

#End Region

End Class
