Imports System.Data.OleDb
Imports BwDbCache
Imports AldeNex

Partial Public Class DbIOInstrument
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbIOInstrument))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdSelectPosDevJoin = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsDevFunc = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevFuncForPosFunc = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosDevCodeByDevice = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetFuncCodesByPosCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertFunction = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetFuncByDevCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetFuncByPosCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertEntity = New System.Data.OleDb.OleDbCommand()
        Me.cmdSaveDownloadedInstr = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeleteDownloadedInstr = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosDevData = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetSFamilybySType = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertJoint = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosCodeByPosID = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosDevCodeByPosDevID = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosIdbyDevIDAndChannelNumber = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertSensorType = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetSensorTypeCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateEntity = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetFreeDevData = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevCodeByDevID = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevCodeByDevIDandChannel = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsFreeFieldVisible = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateDigitalEntity = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateDigitalInstrumentData = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateEntityFromPDAandCI = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertFunctionTemplate = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLastAddedFuncCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertFuncScale = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateFuncScale = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPlantPathForPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPlantTag = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetUserDefinedTrFuncPoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdSaveDownloadedInstrumentCI = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeleteDownloadedInstrCI = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosDevDataCI = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertUserDefinedTrFuncPoint = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeleteUserDefinedCalPoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCustomSensorByValue = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetFuncTemplateByAbbreviation = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetBCPIKList = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosDevIDbyBCPIK = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosMaxChannelNumber = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevMaxChannelNumber = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosCodeByProcCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevProcCodeByPosProcCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosProcCodeByDevProcCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosDevCodeByPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetUserDefinedTrFuncPointsHistory = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\CMXSQLEXPRESS12;Integrated Security=SSPI;In" & _
    "itial Catalog=ELVILIX_Database"
        '
        'cmdSelectPosDevJoin
        '
        Me.cmdSelectPosDevJoin.CommandText = "SELECT POSCODE, POSFUNCCODE, DEVCODE, DEVFUNCCODE, JOINTTIME, JOINTSTATUS FROM J" & _
    "OINT WHERE (POSFUNCCODE = ?)"
        Me.cmdSelectPosDevJoin.Connection = Me.OleDbConnection1
        Me.cmdSelectPosDevJoin.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdIsDevFunc
        '
        Me.cmdIsDevFunc.CommandText = "SELECT DEVCODE FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdIsDevFunc.Connection = Me.OleDbConnection1
        Me.cmdIsDevFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetDevFuncForPosFunc
        '
        Me.cmdGetDevFuncForPosFunc.CommandText = "SELECT DEVFUNCCODE FROM JOINT WHERE (POSFUNCCODE = ?)"
        Me.cmdGetDevFuncForPosFunc.Connection = Me.OleDbConnection1
        Me.cmdGetDevFuncForPosFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdGetPosDevCodeByDevice
        '
        Me.cmdGetPosDevCodeByDevice.CommandText = resources.GetString("cmdGetPosDevCodeByDevice.CommandText")
        Me.cmdGetPosDevCodeByDevice.Connection = Me.OleDbConnection1
        Me.cmdGetPosDevCodeByDevice.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdGetFuncCodesByPosCode
        '
        Me.cmdGetFuncCodesByPosCode.CommandText = "SELECT JOINT.POSFUNCCODE, JOINT.DEVFUNCCODE, POSITION.POSCODE FROM JOINT INNER JO" & _
    "IN POSITION ON JOINT.POSCODE = POSITION.POSCODE WHERE (POSITION.POSCODE = ?) AND" & _
    " (JOINT.JOINTSTATUS = 1)"
        Me.cmdGetFuncCodesByPosCode.Connection = Me.OleDbConnection1
        Me.cmdGetFuncCodesByPosCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdInsertFunction
        '
        Me.cmdInsertFunction.CommandText = resources.GetString("cmdInsertFunction.CommandText")
        Me.cmdInsertFunction.Connection = Me.OleDbConnection1
        Me.cmdInsertFunction.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"), New System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION"), New System.Data.OleDb.OleDbParameter("LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTMODIFYTIME"), New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCLASSCODE"), New System.Data.OleDb.OleDbParameter("TRANSFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRANSFCODE"), New System.Data.OleDb.OleDbParameter("POLYDEGREECODE", System.Data.OleDb.OleDbType.[Integer], 4, "POLYDEGREECODE"), New System.Data.OleDb.OleDbParameter("SWSETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWSETPOINT"), New System.Data.OleDb.OleDbParameter("SWSETACTION", System.Data.OleDb.OleDbType.[Integer], 4, "SWSETACTION"), New System.Data.OleDb.OleDbParameter("SWRESETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWRESETPOINT"), New System.Data.OleDb.OleDbParameter("SWDEADBAND", System.Data.OleDb.OleDbType.[Double], 8, "SWDEADBAND"), New System.Data.OleDb.OleDbParameter("INITCCNT", System.Data.OleDb.OleDbType.[Integer], 4, "INITCCNT"), New System.Data.OleDb.OleDbParameter("CALCNT", System.Data.OleDb.OleDbType.[Integer], 4, "CALCNT"), New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"), New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"), New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"), New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"), New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"), New System.Data.OleDb.OleDbParameter("REPEATABILITYFORMULACODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATABILITYFORMULACODE"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE")})
        '
        'cmdGetFuncByDevCode
        '
        Me.cmdGetFuncByDevCode.CommandText = "SELECT FUNCCODE, CHANNELNUMBER FROM FUNC WHERE (DEVCODE = ?) AND (CHANNELNUMBER " & _
    "= ?)"
        Me.cmdGetFuncByDevCode.Connection = Me.OleDbConnection1
        Me.cmdGetFuncByDevCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER")})
        '
        'cmdGetFuncByPosCode
        '
        Me.cmdGetFuncByPosCode.CommandText = "SELECT FUNCCODE, CHANNELNUMBER FROM FUNC WHERE (CHANNELNUMBER = ?) AND (POSCODE " & _
    "= ?)"
        Me.cmdGetFuncByPosCode.Connection = Me.OleDbConnection1
        Me.cmdGetFuncByPosCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdInsertEntity
        '
        Me.cmdInsertEntity.CommandText = resources.GetString("cmdInsertEntity.CommandText")
        Me.cmdInsertEntity.Connection = Me.OleDbConnection1
        Me.cmdInsertEntity.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"), New System.Data.OleDb.OleDbParameter("CATEGORYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CATEGORYCODE"), New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"), New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"), New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"), New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"), New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"), New System.Data.OleDb.OleDbParameter("PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PTYPECODE"), New System.Data.OleDb.OleDbParameter("TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPSCALECODE"), New System.Data.OleDb.OleDbParameter("STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "STYPECODE"), New System.Data.OleDb.OleDbParameter("RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJMODECODE"), New System.Data.OleDb.OleDbParameter("RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, "RJVALUE"), New System.Data.OleDb.OleDbParameter("RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJUNITCODE"), New System.Data.OleDb.OleDbParameter("WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WIRECOUNTCODE"), New System.Data.OleDb.OleDbParameter("EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTSTYPECODE"), New System.Data.OleDb.OleDbParameter("EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTWIRECOUNTCODE"), New System.Data.OleDb.OleDbParameter("FREQTRIG", System.Data.OleDb.OleDbType.[Double], 8, "FREQTRIG"), New System.Data.OleDb.OleDbParameter("FREQAMPLITUDE", System.Data.OleDb.OleDbType.[Double], 8, "FREQAMPLITUDE"), New System.Data.OleDb.OleDbParameter("TRIGAMPLUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRIGAMPLUNITCODE"), New System.Data.OleDb.OleDbParameter("WAVEFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WAVEFORMCODE"), New System.Data.OleDb.OleDbParameter("REQUIREDRESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, "REQUIREDRESOLUTION"), New System.Data.OleDb.OleDbParameter("FREQUENCYDUTYCYCLE", System.Data.OleDb.OleDbType.[Integer], 4, "FREQUENCYDUTYCYCLE"), New System.Data.OleDb.OleDbParameter("SWITCHINVERTOPENCLOSE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "SWITCHINVERTOPENCLOSE"), New System.Data.OleDb.OleDbParameter("MEASUREMENTCHANNEL", System.Data.OleDb.OleDbType.[Integer], 4, "MEASUREMENTCHANNEL"), New System.Data.OleDb.OleDbParameter("DIGITALINSTRUMENTDATA", System.Data.OleDb.OleDbType.BigInt, 8, "DIGITALINSTRUMENTDATA"), New System.Data.OleDb.OleDbParameter("CONTACTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CONTACTTYPECODE"), New System.Data.OleDb.OleDbParameter("DIGITALVARIABLEINDEX", System.Data.OleDb.OleDbType.[Integer], 4, "DIGITALVARIABLEINDEX")})
        '
        'cmdSaveDownloadedInstr
        '
        Me.cmdSaveDownloadedInstr.CommandText = "INSERT INTO DOWNLOAD (CALMODELCODE, SERNO, POSID, DEVID, AREANO, BCPIK, CUTTYPE) " & _
    "VALUES (?, ?, ?, ?, ?, ?, ?)"
        Me.cmdSaveDownloadedInstr.Connection = Me.OleDbConnection1
        Me.cmdSaveDownloadedInstr.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"), New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("AREANO", System.Data.OleDb.OleDbType.VarWChar, 100, "AREANO"), New System.Data.OleDb.OleDbParameter("BCPIK", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "BCPIK"), New System.Data.OleDb.OleDbParameter("CUTTYPE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "CUTTYPE")})
        '
        'cmdDeleteDownloadedInstr
        '
        Me.cmdDeleteDownloadedInstr.CommandText = "DELETE FROM DOWNLOAD WHERE (CALMODELCODE = ?) AND (SERNO = ?) AND (AREANO = ?) A" & _
    "ND (DEVID = ?) AND (LOCATIONINCAL IS NULL)"
        Me.cmdDeleteDownloadedInstr.Connection = Me.OleDbConnection1
        Me.cmdDeleteDownloadedInstr.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODELCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("AREANO", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AREANO", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVID", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetPosDevData
        '
        Me.cmdGetPosDevData.CommandText = "SELECT DEVID FROM DOWNLOAD WHERE (AREANO = ?) AND (CALMODELCODE = ?) AND (SERNO " & _
    "= ?) AND (POSID = ?) AND (LOCATIONINCAL IS NULL)"
        Me.cmdGetPosDevData.Connection = Me.OleDbConnection1
        Me.cmdGetPosDevData.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("AREANO", System.Data.OleDb.OleDbType.VarWChar, 100, "AREANO"), New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdGetSFamilybySType
        '
        Me.cmdGetSFamilybySType.CommandText = "SELECT SENSORFAMILYCODE FROM SENSORTYPE WHERE (CODE = ?)"
        Me.cmdGetSFamilybySType.Connection = Me.OleDbConnection1
        Me.cmdGetSFamilybySType.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdInsertJoint
        '
        Me.cmdInsertJoint.CommandText = "INSERT INTO JOINT (POSCODE, POSFUNCCODE, DEVCODE, DEVFUNCCODE, JOINTTIME, JOINTST" & _
    "ATUS) VALUES (?, ?, ?, ?, ?, ?)"
        Me.cmdInsertJoint.Connection = Me.OleDbConnection1
        Me.cmdInsertJoint.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE"), New System.Data.OleDb.OleDbParameter("JOINTTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "JOINTTIME"), New System.Data.OleDb.OleDbParameter("JOINTSTATUS", System.Data.OleDb.OleDbType.[Integer], 4, "JOINTSTATUS")})
        '
        'cmdGetPosCodeByPosID
        '
        Me.cmdGetPosCodeByPosID.CommandText = "SELECT FUNC.FUNCCODE AS POSFUNCCODE, POSITION.POSCODE FROM FUNC INNER JOIN POSITI" & _
    "ON ON FUNC.POSCODE = POSITION.POSCODE WHERE (FUNC.CHANNELNUMBER = ?) AND (POSITI" & _
    "ON.POSID = ?)"
        Me.cmdGetPosCodeByPosID.Connection = Me.OleDbConnection1
        Me.cmdGetPosCodeByPosID.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdGetPosDevCodeByPosDevID
        '
        Me.cmdGetPosDevCodeByPosDevID.CommandText = resources.GetString("cmdGetPosDevCodeByPosDevID.CommandText")
        Me.cmdGetPosDevCodeByPosDevID.Connection = Me.OleDbConnection1
        Me.cmdGetPosDevCodeByPosDevID.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdGetPosIdbyDevIDAndChannelNumber
        '
        Me.cmdGetPosIdbyDevIDAndChannelNumber.CommandText = resources.GetString("cmdGetPosIdbyDevIDAndChannelNumber.CommandText")
        Me.cmdGetPosIdbyDevIDAndChannelNumber.Connection = Me.OleDbConnection1
        Me.cmdGetPosIdbyDevIDAndChannelNumber.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER")})
        '
        'cmdInsertSensorType
        '
        Me.cmdInsertSensorType.CommandText = "INSERT INTO SENSORTYPE (SENSORFAMILYCODE, VALUE, REMOVED) VALUES (?, ?, 0)"
        Me.cmdInsertSensorType.Connection = Me.OleDbConnection1
        Me.cmdInsertSensorType.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SENSORFAMILYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SENSORFAMILYCODE"), New System.Data.OleDb.OleDbParameter("VALUE", System.Data.OleDb.OleDbType.VarWChar, 64, "VALUE")})
        '
        'cmdGetSensorTypeCode
        '
        Me.cmdGetSensorTypeCode.CommandText = "SELECT CODE FROM SENSORTYPE WHERE (VALUE = ?)"
        Me.cmdGetSensorTypeCode.Connection = Me.OleDbConnection1
        Me.cmdGetSensorTypeCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("VALUE", System.Data.OleDb.OleDbType.VarWChar, 64, "VALUE")})
        '
        'cmdUpdateEntity
        '
        Me.cmdUpdateEntity.CommandText = resources.GetString("cmdUpdateEntity.CommandText")
        Me.cmdUpdateEntity.Connection = Me.OleDbConnection1
        Me.cmdUpdateEntity.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"), New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"), New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"), New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"), New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"), New System.Data.OleDb.OleDbParameter("PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PTYPECODE"), New System.Data.OleDb.OleDbParameter("TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPSCALECODE"), New System.Data.OleDb.OleDbParameter("STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "STYPECODE"), New System.Data.OleDb.OleDbParameter("RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJMODECODE"), New System.Data.OleDb.OleDbParameter("RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, "RJVALUE"), New System.Data.OleDb.OleDbParameter("RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJUNITCODE"), New System.Data.OleDb.OleDbParameter("FREQTRIG", System.Data.OleDb.OleDbType.[Double], 8, "FREQTRIG"), New System.Data.OleDb.OleDbParameter("FREQAMPLITUDE", System.Data.OleDb.OleDbType.[Double], 8, "FREQAMPLITUDE"), New System.Data.OleDb.OleDbParameter("TRIGAMPLUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRIGAMPLUNITCODE"), New System.Data.OleDb.OleDbParameter("WAVEFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WAVEFORMCODE"), New System.Data.OleDb.OleDbParameter("EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTSTYPECODE"), New System.Data.OleDb.OleDbParameter("MEASUREMENTCHANNEL", System.Data.OleDb.OleDbType.[Integer], 4, "MEASUREMENTCHANNEL"), New System.Data.OleDb.OleDbParameter("CONTACTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CONTACTTYPECODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetFreeDevData
        '
        Me.cmdGetFreeDevData.CommandText = "SELECT DEVID FROM DOWNLOAD WHERE (AREANO = ?) AND (CALMODELCODE = ?) AND (SERNO " & _
    "= ?) AND (POSID IS NULL) AND (DEVID = ?)"
        Me.cmdGetFreeDevData.Connection = Me.OleDbConnection1
        Me.cmdGetFreeDevData.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("AREANO", System.Data.OleDb.OleDbType.VarWChar, 100, "AREANO"), New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")})
        '
        'cmdGetDevCodeByDevID
        '
        Me.cmdGetDevCodeByDevID.CommandText = "SELECT DEVICE.DEVCODE, FUNC.FUNCCODE FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCO" & _
    "DE = FUNC.DEVCODE WHERE (DEVICE.DEVID = ?)"
        Me.cmdGetDevCodeByDevID.Connection = Me.OleDbConnection1
        Me.cmdGetDevCodeByDevID.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")})
        '
        'cmdGetDevCodeByDevIDandChannel
        '
        Me.cmdGetDevCodeByDevIDandChannel.CommandText = "SELECT DEVICE.DEVCODE, FUNC.FUNCCODE FROM FUNC INNER JOIN DEVICE ON FUNC.DEVCODE " & _
    "= DEVICE.DEVCODE WHERE (DEVICE.DEVID = ?) AND (FUNC.CHANNELNUMBER = ?)"
        Me.cmdGetDevCodeByDevIDandChannel.Connection = Me.OleDbConnection1
        Me.cmdGetDevCodeByDevIDandChannel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER")})
        '
        'cmdIsFreeFieldVisible
        '
        Me.cmdIsFreeFieldVisible.CommandText = "SELECT TABLENAME, FIELDNAME FROM HIDDENFIELD WHERE (TABLENAME = ?) AND (FIELDNAME" & _
    " = ?)"
        Me.cmdIsFreeFieldVisible.Connection = Me.OleDbConnection1
        Me.cmdIsFreeFieldVisible.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, "TABLENAME"), New System.Data.OleDb.OleDbParameter("FIELDNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "FIELDNAME")})
        '
        'cmdUpdateDigitalEntity
        '
        Me.cmdUpdateDigitalEntity.CommandText = "UPDATE ENTITY SET QUANTITYCODE = ?, RANGE0 = ?, RANGE100 = ?, RANGEUNITCODE = ?," & _
    " DIOMCODE = ? WHERE (FUNCCODE = ?) AND (ENTITYROLECODE = ?)"
        Me.cmdUpdateDigitalEntity.Connection = Me.OleDbConnection1
        Me.cmdUpdateDigitalEntity.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"), New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"), New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"), New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"), New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateDigitalInstrumentData
        '
        Me.cmdUpdateDigitalInstrumentData.CommandText = "UPDATE ENTITY SET DIGITALINSTRUMENTDATA = ?, DIGITALVARIABLEINDEX = ? WHERE (FUNC" & _
    "CODE = ?) AND (ENTITYROLECODE = ?)"
        Me.cmdUpdateDigitalInstrumentData.Connection = Me.OleDbConnection1
        Me.cmdUpdateDigitalInstrumentData.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DIGITALINSTRUMENTDATA", System.Data.OleDb.OleDbType.BigInt, 8, "DIGITALINSTRUMENTDATA"), New System.Data.OleDb.OleDbParameter("DIGITALVARIABLEINDEX", System.Data.OleDb.OleDbType.[Integer], 4, "DIGITALVARIABLEINDEX"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateEntityFromPDAandCI
        '
        Me.cmdUpdateEntityFromPDAandCI.CommandText = resources.GetString("cmdUpdateEntityFromPDAandCI.CommandText")
        Me.cmdUpdateEntityFromPDAandCI.Connection = Me.OleDbConnection1
        Me.cmdUpdateEntityFromPDAandCI.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WIRECOUNTCODE"), New System.Data.OleDb.OleDbParameter("CATEGORYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CATEGORYCODE"), New System.Data.OleDb.OleDbParameter("EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTWIRECOUNTCODE"), New System.Data.OleDb.OleDbParameter("REQUIREDRESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, "REQUIREDRESOLUTION"), New System.Data.OleDb.OleDbParameter("FREQUENCYDUTYCYCLE", System.Data.OleDb.OleDbType.[Integer], 4, "FREQUENCYDUTYCYCLE"), New System.Data.OleDb.OleDbParameter("SWITCHINVERTOPENCLOSE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "SWITCHINVERTOPENCLOSE"), New System.Data.OleDb.OleDbParameter("MEASUREMENTCHANNEL", System.Data.OleDb.OleDbType.[Integer], 4, "MEASUREMENTCHANNEL"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdInsertFunctionTemplate
        '
        Me.cmdInsertFunctionTemplate.CommandText = resources.GetString("cmdInsertFunctionTemplate.CommandText")
        Me.cmdInsertFunctionTemplate.Connection = Me.OleDbConnection1
        Me.cmdInsertFunctionTemplate.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"), New System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION"), New System.Data.OleDb.OleDbParameter("LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTMODIFYTIME"), New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCLASSCODE"), New System.Data.OleDb.OleDbParameter("TRANSFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRANSFCODE"), New System.Data.OleDb.OleDbParameter("POLYDEGREECODE", System.Data.OleDb.OleDbType.[Integer], 4, "POLYDEGREECODE"), New System.Data.OleDb.OleDbParameter("SWSETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWSETPOINT"), New System.Data.OleDb.OleDbParameter("SWSETACTION", System.Data.OleDb.OleDbType.[Integer], 4, "SWSETACTION"), New System.Data.OleDb.OleDbParameter("SWRESETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWRESETPOINT"), New System.Data.OleDb.OleDbParameter("SWDEADBAND", System.Data.OleDb.OleDbType.[Double], 8, "SWDEADBAND"), New System.Data.OleDb.OleDbParameter("CALCNT", System.Data.OleDb.OleDbType.[Integer], 4, "CALCNT"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"), New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"), New System.Data.OleDb.OleDbParameter("REPEATABILITYFORMULACODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATABILITYFORMULACODE")})
        '
        'cmdGetLastAddedFuncCode
        '
        Me.cmdGetLastAddedFuncCode.CommandText = "SELECT MAX(FUNCCODE) AS FUNCCODE FROM FUNC"
        Me.cmdGetLastAddedFuncCode.Connection = Me.OleDbConnection1
        '
        'cmdInsertFuncScale
        '
        Me.cmdInsertFuncScale.CommandText = resources.GetString("cmdInsertFuncScale.CommandText")
        Me.cmdInsertFuncScale.Connection = Me.OleDbConnection1
        Me.cmdInsertFuncScale.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION1"), New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION2"), New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION3"), New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION4"), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION1"), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION2"), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION3"), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION4"), New System.Data.OleDb.OleDbParameter("SCALEDIVISION1RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION1RANGE0"), New System.Data.OleDb.OleDbParameter("SCALEDIVISION2RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION2RANGE0"), New System.Data.OleDb.OleDbParameter("SCALEDIVISION3RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION3RANGE0"), New System.Data.OleDb.OleDbParameter("SCALEDIVISION4RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION4RANGE0"), New System.Data.OleDb.OleDbParameter("SCALEDIVISION", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEDIVISION")})
        '
        'cmdUpdateFuncScale
        '
        Me.cmdUpdateFuncScale.CommandText = resources.GetString("cmdUpdateFuncScale.CommandText")
        Me.cmdUpdateFuncScale.Connection = Me.OleDbConnection1
        Me.cmdUpdateFuncScale.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION1", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION2", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION3", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION4", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "ACTUALSCALEDIVISION1", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "ACTUALSCALEDIVISION2", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "ACTUALSCALEDIVISION3", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "ACTUALSCALEDIVISION4", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("SCALEDIVISION1RANGE0", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "SCALEDIVISION1RANGE0", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("SCALEDIVISION2RANGE0", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "SCALEDIVISION2RANGE0", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("SCALEDIVISION3RANGE0", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "SCALEDIVISION3RANGE0", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("SCALEDIVISION4RANGE0", System.Data.OleDb.OleDbType.[Double], 0, System.Data.ParameterDirection.Input, False, CType(15, Byte), CType(0, Byte), "SCALEDIVISION4RANGE0", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("SCALEDIVISION", System.Data.OleDb.OleDbType.Numeric, 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "SCALEDIVISION", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Numeric, 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetPlantPathForPosition
        '
        Me.cmdGetPlantPathForPosition.CommandText = "SELECT PLANTSTRUCTURE.PATH FROM PLANTSTRUCTURE INNER JOIN POSITION ON PLANTSTRUCT" & _
    "URE.CODE = POSITION.PLANTCODE WHERE (POSITION.POSID = ?)"
        Me.cmdGetPlantPathForPosition.Connection = Me.OleDbConnection1
        Me.cmdGetPlantPathForPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdGetPlantTag
        '
        Me.cmdGetPlantTag.CommandText = "SELECT TAG FROM PLANTSTRUCTURE WHERE (CODE = ?)"
        Me.cmdGetPlantTag.Connection = Me.OleDbConnection1
        Me.cmdGetPlantTag.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetUserDefinedTrFuncPoints
        '
        Me.cmdGetUserDefinedTrFuncPoints.CommandText = "SELECT INPUTVALUE, OUTPUTVALUE, INPUTRESOLUTION, OUTPUTRESOLUTION FROM TRANSFERTAB" & _
    "LE WHERE (FUNCCODE = ?) ORDER BY CODE"
        Me.cmdGetUserDefinedTrFuncPoints.Connection = Me.OleDbConnection1
        Me.cmdGetUserDefinedTrFuncPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdSaveDownloadedInstrumentCI
        '
        Me.cmdSaveDownloadedInstrumentCI.CommandText = "INSERT INTO DOWNLOAD (CALMODELCODE, SERNO, POSID, DEVID, AREANO, LOCATIONINCAL) V" & _
    "ALUES (?,?,?,?,?,?)"
        Me.cmdSaveDownloadedInstrumentCI.Connection = Me.OleDbConnection1
        Me.cmdSaveDownloadedInstrumentCI.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"), New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("AREANO", System.Data.OleDb.OleDbType.VarWChar, 100, "AREANO"), New System.Data.OleDb.OleDbParameter("LOCATIONINCAL", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "LOCATIONINCAL")})
        '
        'cmdDeleteDownloadedInstrCI
        '
        Me.cmdDeleteDownloadedInstrCI.CommandText = "DELETE FROM DOWNLOAD WHERE (CALMODELCODE = ?) AND (SERNO = ?) AND (AREANO = ?) A" & _
    "ND (DEVID = ?) AND (NOT (LOCATIONINCAL IS NULL))"
        Me.cmdDeleteDownloadedInstrCI.Connection = Me.OleDbConnection1
        Me.cmdDeleteDownloadedInstrCI.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODELCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("AREANO", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AREANO", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVID", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetPosDevDataCI
        '
        Me.cmdGetPosDevDataCI.CommandText = "SELECT DEVID, POSID, AREANO, LOCATIONINCAL FROM DOWNLOAD WHERE (CALMODELCODE = " & _
    "?) AND (SERNO = ?) AND (NOT (LOCATIONINCAL IS NULL))"
        Me.cmdGetPosDevDataCI.Connection = Me.OleDbConnection1
        Me.cmdGetPosDevDataCI.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO")})
        '
        'cmdInsertUserDefinedTrFuncPoint
        '
        Me.cmdInsertUserDefinedTrFuncPoint.CommandText = "INSERT INTO TRANSFERTABLE (FUNCCODE, INPUTVALUE, OUTPUTVALUE, INPUTRESOLUTION, OUT" & _
    "PUTRESOLUTION) VALUES (?,?,?,?,?)"
        Me.cmdInsertUserDefinedTrFuncPoint.Connection = Me.OleDbConnection1
        Me.cmdInsertUserDefinedTrFuncPoint.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("INPUTVALUE", System.Data.OleDb.OleDbType.[Double], 8, "INPUTVALUE"), New System.Data.OleDb.OleDbParameter("OUTPUTVALUE", System.Data.OleDb.OleDbType.[Double], 8, "OUTPUTVALUE"), New System.Data.OleDb.OleDbParameter("INPUTRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "INPUTRESOLUTION"), New System.Data.OleDb.OleDbParameter("OUTPUTRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "OUTPUTRESOLUTION")})
        '
        'cmdDeleteUserDefinedCalPoints
        '
        Me.cmdDeleteUserDefinedCalPoints.CommandText = "DELETE FROM TRANSFERTABLE WHERE (FUNCCODE = ?)"
        Me.cmdDeleteUserDefinedCalPoints.Connection = Me.OleDbConnection1
        Me.cmdDeleteUserDefinedCalPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetCustomSensorByValue
        '
        Me.cmdGetCustomSensorByValue.CommandText = "SELECT R0, A, B, C, LOWLIMIT, HIGHLIMIT, SYSTEMCODE, CODE FROM  SENSORTYPE WHERE " & _
    "(VALUE = ?) AND (REMOVED = 0) AND (SENSORFAMILYCODE = ?) AND (ISNEWEST = 1)"
        Me.cmdGetCustomSensorByValue.Connection = Me.OleDbConnection1
        Me.cmdGetCustomSensorByValue.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("VALUE", System.Data.OleDb.OleDbType.VarWChar, 64, "VALUE"), New System.Data.OleDb.OleDbParameter("SENSORFAMILYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SENSORFAMILYCODE")})
        '
        'cmdGetFuncTemplateByAbbreviation
        '
        Me.cmdGetFuncTemplateByAbbreviation.CommandText = "SELECT FUNCCODE FROM FUNC WHERE (TEMPLATE = 1) AND (ABBREVIATION = ?)"
        Me.cmdGetFuncTemplateByAbbreviation.Connection = Me.OleDbConnection1
        Me.cmdGetFuncTemplateByAbbreviation.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION")})
        '
        'cmdGetBCPIKList
        '
        Me.cmdGetBCPIKList.CommandText = "SELECT     BCPIK, CUTTYPE, CALMODELCODE, SERNO FROM  DOWNLOAD WHERE  (BCPIK IS NO" & _
    "T NULL) AND (CUTTYPE = ?) AND (CALMODELCODE = ?) AND (SERNO = ?)"
        Me.cmdGetBCPIKList.Connection = Me.OleDbConnection1
        Me.cmdGetBCPIKList.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CUTTYPE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "CUTTYPE"), New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO")})
        '
        'cmdGetPosDevIDbyBCPIK
        '
        Me.cmdGetPosDevIDbyBCPIK.CommandText = "SELECT     POSID, DEVID, CALMODELCODE, SERNO FROM DOWNLOAD WHERE (BCPIK LIKE ?) A" & _
    "ND (CALMODELCODE = ?) AND (SERNO = ?)"
        Me.cmdGetPosDevIDbyBCPIK.Connection = Me.OleDbConnection1
        Me.cmdGetPosDevIDbyBCPIK.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("BCPIK", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "BCPIK"), New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"), New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO")})
        '
        'cmdGetPosMaxChannelNumber
        '
        Me.cmdGetPosMaxChannelNumber.CommandText = "SELECT CHANNELNUMBER FROM FUNC WHERE (POSCODE = ?) ORDER BY CHANNELNUMBER DESC"
        Me.cmdGetPosMaxChannelNumber.Connection = Me.OleDbConnection1
        Me.cmdGetPosMaxChannelNumber.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetDevMaxChannelNumber
        '
        Me.cmdGetDevMaxChannelNumber.CommandText = "SELECT CHANNELNUMBER FROM FUNC WHERE (DEVCODE = ?) ORDER BY CHANNELNUMBER DESC"
        Me.cmdGetDevMaxChannelNumber.Connection = Me.OleDbConnection1
        Me.cmdGetDevMaxChannelNumber.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetPosCodeByProcCode
        '
        Me.cmdGetPosCodeByProcCode.CommandText = "SELECT        FUNC.POSCODE FROM            FUNC INNER JOIN                          CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE        (CALPROCEDURE.CODE = ?)"
        Me.cmdGetPosCodeByProcCode.Connection = Me.OleDbConnection1
        Me.cmdGetPosCodeByProcCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetDevProcCodeByPosProcCode
        '
        Me.cmdGetDevProcCodeByPosProcCode.CommandText = resources.GetString("cmdGetDevProcCodeByPosProcCode.CommandText")
        Me.cmdGetDevProcCodeByPosProcCode.Connection = Me.OleDbConnection1
        Me.cmdGetDevProcCodeByPosProcCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetPosProcCodeByDevProcCode
        '
        Me.cmdGetPosProcCodeByDevProcCode.CommandText = resources.GetString("cmdGetPosProcCodeByDevProcCode.CommandText")
        Me.cmdGetPosProcCodeByDevProcCode.Connection = Me.OleDbConnection1
        Me.cmdGetPosProcCodeByDevProcCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetPosDevCodeByPosition
        '
        Me.cmdGetPosDevCodeByPosition.CommandText = resources.GetString("cmdGetPosDevCodeByPosition.CommandText")
        Me.cmdGetPosDevCodeByPosition.Connection = Me.OleDbConnection1
        Me.cmdGetPosDevCodeByPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")})
        '
        'cmdGetUserDefinedTrFuncPointsHistory
        '
        Me.cmdGetUserDefinedTrFuncPointsHistory.CommandText = "SELECT INPUTVALUE, OUTPUTVALUE, INPUTRESOLUTION, OUTPUTRESOLUTION, EVENTHISTORY.ROUNDAWAYFROMZERO, EVENTHISTORY.INTERPOLATIONMODE FROM TRANSFERTABLEHISTORY INNER JOIN EVENTHISTORY ON TRANSFERTABLEHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE  WHERE (TRANSFERTABLEHISTORY.EVENTCODE = ?)" & vbCrLf & _
    "ORDER BY CODE"
        Me.cmdGetUserDefinedTrFuncPointsHistory.Connection = Me.OleDbConnection1
        Me.cmdGetUserDefinedTrFuncPointsHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})

    End Sub

#End Region


End Class
