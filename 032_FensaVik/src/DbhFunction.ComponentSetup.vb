Imports System.Data.OleDb

Partial Public Class DbhFunction
    Inherits DbhBase

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhFunction))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.cmdGetSubItemsForFunc = New System.Data.OleDb.OleDbCommand
        Me.cmdLinkEntityToFunction = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunctionCore = New System.Data.OleDb.OleDbCommand
        Me.cmdGetAutoCreatDevCodeFromPosCode = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdatePosDevCodes = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateEntityFuncCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetPosCodeByFunc = New System.Data.OleDb.OleDbCommand
        Me.cmdInsertJointRow = New System.Data.OleDb.OleDbCommand
        Me.cmdGetDevCodeByFunc = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLinkedFuncEntityCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetOwner = New System.Data.OleDb.OleDbCommand
        Me.cmdGetAbsoluteErrorUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunction = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunctionEntities = New System.Data.OleDb.OleDbCommand
        Me.cmdGetOutputCathegoryCode = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateProcedureFuncCode = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdatePointCalProcCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetDefaultCalProcCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetProcedure = New System.Data.OleDb.OleDbCommand
        Me.cmdLastAddedCalProcCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCalPoints = New System.Data.OleDb.OleDbCommand
        Me.cmdGetEntity = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunc = New System.Data.OleDb.OleDbCommand
        Me.cmdSelectLastAddedFuncCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLinkedFuncCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLinkedProcedureCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetTryOneLinkedProcedureCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetEntityRow = New System.Data.OleDb.OleDbCommand
        Me.cmdGetProcedureData = New System.Data.OleDb.OleDbCommand
        Me.cmdGetSyncFunc = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLinkedDevCodeForPosFuncCode = New System.Data.OleDb.OleDbCommand
        Me.elvilixUpdateFuncTemplate = New System.Data.OleDb.OleDbCommand
        Me.cmdInsertEmptyProcedure = New System.Data.OleDb.OleDbCommand
        Me.cmdInsertEmptyCalPoints = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLinkedPosCodeForDevFuncCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetInputQuantityCode = New System.Data.OleDb.OleDbCommand
        Me.cmdLinkFuncScaleToFunction = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLinkedFuncExistingEntityCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetEntityCodeLinkedFunction = New System.Data.OleDb.OleDbCommand
        Me.cmdInsertEntity = New System.Data.OleDb.OleDbCommand
        Me.cmdGetScaleIntervals = New System.Data.OleDb.OleDbCommand
        Me.cmdGetEValues = New System.Data.OleDb.OleDbCommand
        Me.cmdGetDValues = New System.Data.OleDb.OleDbCommand
        Me.cmdGetScaleRanges = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLastCalnDate = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateFuncStatus = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateFuncStatus2 = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunctionChannel = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunctionStatus = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFuncCheckedBy = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFuncScale = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunctionProcedureCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetFunctionRelationShip = New System.Data.OleDb.OleDbCommand
        Me.cmdGetUserDefinedTrFuncPoints = New System.Data.OleDb.OleDbCommand
        Me.cmdDeleteUserDefinedTrFuncPoints = New System.Data.OleDb.OleDbCommand
        Me.cmdInsertUserDefinedTrFuncPoint = New System.Data.OleDb.OleDbCommand
        Me.cmdGetDevFuncCodeByPosFuncCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetPosFuncCodeByDevFuncCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetSetList = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateProcedureDefaults = New System.Data.OleDb.OleDbCommand
        Me.cmdSaveSwitchProcedureDefaults = New System.Data.OleDb.OleDbCommand
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\CMXSQLEXPRESS12;Integrated Security=SSPI;" & _
            "Initial Catalog=ELVILIX_Demo_Database"
        '
        'cmdGetSubItemsForFunc
        '
        Me.cmdGetSubItemsForFunc.CommandText = "SELECT CODE, NAME, DUEDATE, ISACTIVE, WORKORDERSTATUSCODE FROM CALPROCEDURE WHER" & _
            "E (FUNCCODE = ?) ORDER BY NAME"
        Me.cmdGetSubItemsForFunc.Connection = Me.OleDbConnection1
        Me.cmdGetSubItemsForFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdLinkEntityToFunction
        '
        Me.cmdLinkEntityToFunction.CommandText = "UPDATE ENTITY SET FUNCCODE = ? WHERE (CODE = ?)"
        Me.cmdLinkEntityToFunction.Connection = Me.OleDbConnection1
        Me.cmdLinkEntityToFunction.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetFunctionCore
        '
        Me.cmdGetFunctionCore.CommandText = resources.GetString("cmdGetFunctionCore.CommandText")
        Me.cmdGetFunctionCore.Connection = Me.OleDbConnection1
        Me.cmdGetFunctionCore.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetAutoCreatDevCodeFromPosCode
        '
        Me.cmdGetAutoCreatDevCodeFromPosCode.CommandText = "SELECT JOINT.DEVCODE, DEVICE.AUTOCREATED FROM JOINT INNER JOIN DEVICE ON JOINT.DE" & _
            "VCODE = DEVICE.DEVCODE WHERE (DEVICE.AUTOCREATED <> 0) AND (JOINT.JOINTSTATUS =" & _
            " 1) AND (JOINT.POSCODE = ?)"
        Me.cmdGetAutoCreatDevCodeFromPosCode.Connection = Me.OleDbConnection1
        Me.cmdGetAutoCreatDevCodeFromPosCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdUpdatePosDevCodes
        '
        Me.cmdUpdatePosDevCodes.CommandText = "UPDATE FUNC SET POSCODE = ?, DEVCODE = ?, CHANNELNUMBER = ?, LASTMODIFYTIME = ?, " & _
            "CALCNT = 0 WHERE (FUNCCODE = ?)"
        Me.cmdUpdatePosDevCodes.Connection = Me.OleDbConnection1
        Me.cmdUpdatePosDevCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTMODIFYTIME"), New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdUpdateEntityFuncCode
        '
        Me.cmdUpdateEntityFuncCode.CommandText = "UPDATE ENTITY SET FUNCCODE = ? WHERE (FUNCCODE IS NULL)"
        Me.cmdUpdateEntityFuncCode.Connection = Me.OleDbConnection1
        Me.cmdUpdateEntityFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetPosCodeByFunc
        '
        Me.cmdGetPosCodeByFunc.CommandText = "SELECT POSCODE FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdGetPosCodeByFunc.Connection = Me.OleDbConnection1
        Me.cmdGetPosCodeByFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdInsertJointRow
        '
        Me.cmdInsertJointRow.CommandText = "INSERT INTO JOINT (JOINTTIME, JOINTSTATUS, DEVFUNCCODE, DEVCODE, POSFUNCCODE, POS" & _
            "CODE) VALUES (?, ?, ?, ?, ?, ?)"
        Me.cmdInsertJointRow.Connection = Me.OleDbConnection1
        Me.cmdInsertJointRow.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("JOINTTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "JOINTTIME"), New System.Data.OleDb.OleDbParameter("JOINTSTATUS", System.Data.OleDb.OleDbType.[Integer], 4, "JOINTSTATUS"), New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdGetDevCodeByFunc
        '
        Me.cmdGetDevCodeByFunc.CommandText = "SELECT DEVCODE FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdGetDevCodeByFunc.Connection = Me.OleDbConnection1
        Me.cmdGetDevCodeByFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetLinkedFuncEntityCode
        '
        Me.cmdGetLinkedFuncEntityCode.CommandText = resources.GetString("cmdGetLinkedFuncEntityCode.CommandText")
        Me.cmdGetLinkedFuncEntityCode.Connection = Me.OleDbConnection1
        Me.cmdGetLinkedFuncEntityCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ENTITYPOSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYPOSCODE"), New System.Data.OleDb.OleDbParameter("ENTITYDEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYDEVCODE")})
        '
        'cmdGetOwner
        '
        Me.cmdGetOwner.CommandText = resources.GetString("cmdGetOwner.CommandText")
        Me.cmdGetOwner.Connection = Me.OleDbConnection1
        Me.cmdGetOwner.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetAbsoluteErrorUnit
        '
        Me.cmdGetAbsoluteErrorUnit.CommandText = resources.GetString("cmdGetAbsoluteErrorUnit.CommandText")
        Me.cmdGetAbsoluteErrorUnit.Connection = Me.OleDbConnection1
        Me.cmdGetAbsoluteErrorUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFunction
        '
        Me.cmdGetFunction.CommandText = "SELECT FUNCCODE, NAME, ABBREVIATION FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdGetFunction.Connection = Me.OleDbConnection1
        Me.cmdGetFunction.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFunctionEntities
        '
        Me.cmdGetFunctionEntities.CommandText = resources.GetString("cmdGetFunctionEntities.CommandText")
        Me.cmdGetFunctionEntities.Connection = Me.OleDbConnection1
        Me.cmdGetFunctionEntities.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetOutputCathegoryCode
        '
        Me.cmdGetOutputCathegoryCode.CommandText = "SELECT CATEGORYCODE FROM ENTITY WHERE (FUNCCODE = ?) AND (ENTITYROLECODE = 2)"
        Me.cmdGetOutputCathegoryCode.Connection = Me.OleDbConnection1
        Me.cmdGetOutputCathegoryCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdUpdateProcedureFuncCode
        '
        Me.cmdUpdateProcedureFuncCode.CommandText = "UPDATE CALPROCEDURE SET FUNCCODE = ?, INITCALDATE = NULL WHERE (FUNCCODE IS NULL)"
        Me.cmdUpdateProcedureFuncCode.Connection = Me.OleDbConnection1
        Me.cmdUpdateProcedureFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdUpdatePointCalProcCode
        '
        Me.cmdUpdatePointCalProcCode.CommandText = "UPDATE CALPOINT SET CALPROCCODE = ? WHERE (CALPROCCODE IS NULL)"
        Me.cmdUpdatePointCalProcCode.Connection = Me.OleDbConnection1
        Me.cmdUpdatePointCalProcCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALPROCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALPROCCODE")})
        '
        'cmdGetDefaultCalProcCode
        '
        Me.cmdGetDefaultCalProcCode.CommandText = "SELECT CODE FROM CALPROCEDURE WHERE (FUNCCODE = ?) ORDER BY CODE"
        Me.cmdGetDefaultCalProcCode.Connection = Me.OleDbConnection1
        Me.cmdGetDefaultCalProcCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetProcedure
        '
        Me.cmdGetProcedure.CommandText = resources.GetString("cmdGetProcedure.CommandText")
        Me.cmdGetProcedure.Connection = Me.OleDbConnection1
        Me.cmdGetProcedure.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdLastAddedCalProcCode
        '
        Me.cmdLastAddedCalProcCode.CommandText = "SELECT MAX(CODE) FROM CALPROCEDURE"
        Me.cmdLastAddedCalProcCode.Connection = Me.OleDbConnection1
        '
        'cmdGetCalPoints
        '
        Me.cmdGetCalPoints.CommandText = "SELECT POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, STABILITY, REMARK, USERVA" & _
            "LUE1, USERVALUE2, USERVALUE3, CALPROCCODE, REPEATTYPECODE FROM CALPOINT WHERE (C" & _
            "ALPROCCODE = ?) ORDER BY CODE"
        Me.cmdGetCalPoints.Connection = Me.OleDbConnection1
        Me.cmdGetCalPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALPROCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALPROCCODE")})
        '
        'cmdGetEntity
        '
        Me.cmdGetEntity.CommandText = resources.GetString("cmdGetEntity.CommandText")
        Me.cmdGetEntity.Connection = Me.OleDbConnection1
        Me.cmdGetEntity.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFunc
        '
        Me.cmdGetFunc.CommandText = resources.GetString("cmdGetFunc.CommandText")
        Me.cmdGetFunc.Connection = Me.OleDbConnection1
        Me.cmdGetFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdSelectLastAddedFuncCode
        '
        Me.cmdSelectLastAddedFuncCode.CommandText = "SELECT MAX(FUNCCODE) FROM FUNC"
        Me.cmdSelectLastAddedFuncCode.Connection = Me.OleDbConnection1
        '
        'cmdGetLinkedFuncCode
        '
        Me.cmdGetLinkedFuncCode.CommandText = "SELECT POSFUNCCODE, DEVFUNCCODE FROM JOINT WHERE (POSFUNCCODE = ?) AND (JOINTSTATU" & _
            "S = 1) OR (JOINTSTATUS = 1) AND (DEVFUNCCODE = ?)"
        Me.cmdGetLinkedFuncCode.Connection = Me.OleDbConnection1
        Me.cmdGetLinkedFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE"), New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdGetLinkedProcedureCode
        '
        Me.cmdGetLinkedProcedureCode.CommandText = resources.GetString("cmdGetLinkedProcedureCode.CommandText")
        Me.cmdGetLinkedProcedureCode.Connection = Me.OleDbConnection1
        Me.cmdGetLinkedProcedureCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("DEVNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetTryOneLinkedProcedureCode
        '
        Me.cmdGetTryOneLinkedProcedureCode.CommandText = resources.GetString("cmdGetTryOneLinkedProcedureCode.CommandText")
        Me.cmdGetTryOneLinkedProcedureCode.Connection = Me.OleDbConnection1
        Me.cmdGetTryOneLinkedProcedureCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetEntityRow
        '
        Me.cmdGetEntityRow.CommandText = "SELECT * FROM ENTITY WHERE (ENTITYROLECODE = ?) AND (FUNCCODE = ?)"
        Me.cmdGetEntityRow.Connection = Me.OleDbConnection1
        Me.cmdGetEntityRow.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetProcedureData
        '
        Me.cmdGetProcedureData.CommandText = resources.GetString("cmdGetProcedureData.CommandText")
        Me.cmdGetProcedureData.Connection = Me.OleDbConnection1
        Me.cmdGetProcedureData.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetSyncFunc
        '
        Me.cmdGetSyncFunc.CommandText = resources.GetString("cmdGetSyncFunc.CommandText")
        Me.cmdGetSyncFunc.Connection = Me.OleDbConnection1
        Me.cmdGetSyncFunc.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetLinkedDevCodeForPosFuncCode
        '
        Me.cmdGetLinkedDevCodeForPosFuncCode.CommandText = "SELECT DEVCODE FROM JOINT WHERE (JOINTSTATUS = 1) AND (POSFUNCCODE = ?)"
        Me.cmdGetLinkedDevCodeForPosFuncCode.Connection = Me.OleDbConnection1
        Me.cmdGetLinkedDevCodeForPosFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})

        '
        'elvilixUpdateFuncTemplate
        '
        Me.elvilixUpdateFuncTemplate.CommandText = "UPDATE FUNC SET CHANNELNUMBER = ?, LASTMODIFYTIME = ?, CALCNT = 0, TEMPLATE = ? W" & _
            "HERE (FUNCCODE = ?)"
        Me.elvilixUpdateFuncTemplate.Connection = Me.OleDbConnection1
        Me.elvilixUpdateFuncTemplate.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"), New System.Data.OleDb.OleDbParameter("LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTMODIFYTIME"), New System.Data.OleDb.OleDbParameter("TEMPLATE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "TEMPLATE"), New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdInsertEmptyProcedure
        '
        Me.cmdInsertEmptyProcedure.CommandText = resources.GetString("cmdInsertEmptyProcedure.CommandText")
        Me.cmdInsertEmptyProcedure.Connection = Me.OleDbConnection1
        Me.cmdInsertEmptyProcedure.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("ERRORTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ERRORTYPECODE"), New System.Data.OleDb.OleDbParameter("SWSETERRDIRCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SWSETERRDIRCODE"), New System.Data.OleDb.OleDbParameter("SWRESETERRDIRCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SWRESETERRDIRCODE"), New System.Data.OleDb.OleDbParameter("SCAMINIMUMWEIGHTKVALUE", System.Data.OleDb.OleDbType.[Integer], 4, "SCAMINIMUMWEIGHTKVALUE"), New System.Data.OleDb.OleDbParameter("SCAMINIMUMWEIGHTUNCERTLIMIT", System.Data.OleDb.OleDbType.[Double], 8, "SCAMINIMUMWEIGHTUNCERTLIMIT"), New System.Data.OleDb.OleDbParameter("SCAMINWEIGHTUNCERTLIMITRESOL", System.Data.OleDb.OleDbType.[Integer], 4, "SCAMINWEIGHTUNCERTLIMITRESOL"), New System.Data.OleDb.OleDbParameter("ERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "ERRORRESOLUTION"), New System.Data.OleDb.OleDbParameter("REFERENCESIDECODE", System.Data.OleDb.OleDbType.[Integer], 4, "REFERENCESIDECODE"), New System.Data.OleDb.OleDbParameter("SCASTDREPLACEMENTFACTOR", System.Data.OleDb.OleDbType.[Double], 8, "SCASTDREPLACEMENTFACTOR"), New System.Data.OleDb.OleDbParameter("SCASTDREPLACEMENTFACTORRESOL", System.Data.OleDb.OleDbType.[Integer], 4, "SCASTDREPLACEMENTFACTORRESOL"), New System.Data.OleDb.OleDbParameter("USP41REPEATABILITY", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "USP41REPEATABILITY"), New System.Data.OleDb.OleDbParameter("SCAREPACCURACYLIMIT", System.Data.OleDb.OleDbType.[Double], 8, "SCAREPACCURACYLIMIT"), New System.Data.OleDb.OleDbParameter("SCAREPACCURACYLIMITRESOL", System.Data.OleDb.OleDbType.[Integer], 4, "SCAREPACCURACYLIMITRESOL"), New System.Data.OleDb.OleDbParameter("CHECKLISTDESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 4000, "CHECKLISTDESCRIPTION"), New System.Data.OleDb.OleDbParameter("REQUIRERESULTNOTE", System.Data.OleDb.OleDbType.[Integer], 4, "REQUIRERESULTNOTE"), New System.Data.OleDb.OleDbParameter("WORKORDERNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDERNUMBER"), New System.Data.OleDb.OleDbParameter("WORKORDERSTARTDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERSTARTDATE"), New System.Data.OleDb.OleDbParameter("WORKORDERENDDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERENDDATE")})
        '
        'cmdInsertEmptyCalPoints
        '
        Me.cmdInsertEmptyCalPoints.CommandText = "INSERT INTO CALPOINT (CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDE" & _
            "V, STABILITY, REPEATTYPECODE) VALUES (?, 0, 0, 1, 0, 0, 1)"
        Me.cmdInsertEmptyCalPoints.Connection = Me.OleDbConnection1
        Me.cmdInsertEmptyCalPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CALPROCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALPROCCODE")})
        '
        'cmdGetLinkedPosCodeForDevFuncCode
        '
        Me.cmdGetLinkedPosCodeForDevFuncCode.CommandText = "SELECT POSCODE FROM JOINT WHERE (JOINTSTATUS = 1) AND (DEVFUNCCODE = ?)"
        Me.cmdGetLinkedPosCodeForDevFuncCode.Connection = Me.OleDbConnection1
        Me.cmdGetLinkedPosCodeForDevFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdGetInputQuantityCode
        '
        Me.cmdGetInputQuantityCode.CommandText = "SELECT QUANTITYCODE FROM ENTITY WHERE (FUNCCODE = ?) AND (ENTITYROLECODE = 1)"
        Me.cmdGetInputQuantityCode.Connection = Me.OleDbConnection1
        Me.cmdGetInputQuantityCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdLinkFuncScaleToFunction
        '
        Me.cmdLinkFuncScaleToFunction.CommandText = "UPDATE FUNCSCALE SET FUNCCODE = ? WHERE (CODE = ?)"
        Me.cmdLinkFuncScaleToFunction.Connection = Me.OleDbConnection1
        Me.cmdLinkFuncScaleToFunction.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetLinkedFuncExistingEntityCode
        '
        Me.cmdGetLinkedFuncExistingEntityCode.CommandText = "SELECT POSFUNCCODE, DEVFUNCCODE FROM JOINT WHERE (POSFUNCCODE = ?) AND (JOINTSTATU" & _
            "S = 1) OR (JOINTSTATUS = 1) AND (DEVFUNCCODE = ?)"
        Me.cmdGetLinkedFuncExistingEntityCode.Connection = Me.OleDbConnection1
        Me.cmdGetLinkedFuncExistingEntityCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE"), New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdGetEntityCodeLinkedFunction
        '
        Me.cmdGetEntityCodeLinkedFunction.CommandText = "SELECT CODE AS ENTITYCODE FROM ENTITY WHERE (ENTITYROLECODE = ?) AND (FUNCCODE = ?" & _
            ")"
        Me.cmdGetEntityCodeLinkedFunction.Connection = Me.OleDbConnection1
        Me.cmdGetEntityCodeLinkedFunction.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdInsertEntity
        '
        Me.cmdInsertEntity.CommandText = "INSERT INTO ENTITY (FUNCCODE, ENTITYROLECODE) VALUES (?,?)"
        Me.cmdInsertEntity.Connection = Me.OleDbConnection1
        Me.cmdInsertEntity.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
        '
        'cmdGetScaleIntervals
        '
        Me.cmdGetScaleIntervals.CommandText = "SELECT SCALEDIVISION FROM FUNCSCALE WHERE (FUNCCODE = ?)"
        Me.cmdGetScaleIntervals.Connection = Me.OleDbConnection1
        Me.cmdGetScaleIntervals.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetEValues
        '
        Me.cmdGetEValues.CommandText = "SELECT VERIFICATIONSCALEDIVISION1, VERIFICATIONSCALEDIVISION2, VERIFICATIONSCALED" & _
            "IVISION3, VERIFICATIONSCALEDIVISION4 FROM FUNCSCALE WHERE (FUNCCODE = ?)"
        Me.cmdGetEValues.Connection = Me.OleDbConnection1
        Me.cmdGetEValues.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetDValues
        '
        Me.cmdGetDValues.CommandText = "SELECT ACTUALSCALEDIVISION1, ACTUALSCALEDIVISION2, ACTUALSCALEDIVISION3, ACTUALSC" & _
            "ALEDIVISION4 FROM FUNCSCALE WHERE (FUNCCODE = ?)"
        Me.cmdGetDValues.Connection = Me.OleDbConnection1
        Me.cmdGetDValues.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetScaleRanges
        '
        Me.cmdGetScaleRanges.CommandText = "SELECT     SCALEDIVISION1RANGE0, SCALEDIVISION2RANGE0, SCALEDIVISION3RANGE0, SCAL" & _
            "EDIVISION4RANGE0 FROM FUNCSCALE WHERE (FUNCCODE = ?)"
        Me.cmdGetScaleRanges.Connection = Me.OleDbConnection1
        Me.cmdGetScaleRanges.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetLastCalnDate
        '
        Me.cmdGetLastCalnDate.CommandText = resources.GetString("cmdGetLastCalnDate.CommandText")
        Me.cmdGetLastCalnDate.Connection = Me.OleDbConnection1
        Me.cmdGetLastCalnDate.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdUpdateFuncStatus
        '
        Me.cmdUpdateFuncStatus.CommandText = "UPDATE FUNC SET STATUS = ? WHERE (FUNCCODE = ?)"
        Me.cmdUpdateFuncStatus.Connection = Me.OleDbConnection1
        Me.cmdUpdateFuncStatus.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdUpdateFuncStatus2
        '
        Me.cmdUpdateFuncStatus2.CommandText = "UPDATE FUNC SET STATUS = ? WHERE (FUNCCODE = ? AND STATUS = ?)"
        Me.cmdUpdateFuncStatus2.Connection = Me.OleDbConnection1
        Me.cmdUpdateFuncStatus2.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("STATUS1", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS")})
        '
        'cmdGetFunctionChannel
        '
        Me.cmdGetFunctionChannel.CommandText = "SELECT CHANNELNUMBER FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdGetFunctionChannel.Connection = Me.OleDbConnection1
        Me.cmdGetFunctionChannel.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFunctionStatus
        '
        Me.cmdGetFunctionStatus.CommandText = "SELECT STATUS FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdGetFunctionStatus.Connection = Me.OleDbConnection1
        Me.cmdGetFunctionStatus.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFuncCheckedBy
        '
        Me.cmdGetFuncCheckedBy.CommandText = resources.GetString("cmdGetFuncCheckedBy.CommandText")
        Me.cmdGetFuncCheckedBy.Connection = Me.OleDbConnection1
        Me.cmdGetFuncCheckedBy.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFuncScale
        '
        Me.cmdGetFuncScale.CommandText = resources.GetString("cmdGetFuncScale.CommandText")
        Me.cmdGetFuncScale.Connection = Me.OleDbConnection1
        Me.cmdGetFuncScale.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFunctionProcedureCode
        '
        Me.cmdGetFunctionProcedureCode.CommandText = "SELECT CODE FROM CALPROCEDURE WHERE (FUNCCODE = ?) ORDER BY CODE"
        Me.cmdGetFunctionProcedureCode.Connection = Me.OleDbConnection1
        Me.cmdGetFunctionProcedureCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetFunctionRelationShip
        '
        Me.cmdGetFunctionRelationShip.CommandText = "SELECT TRANSFCODE FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdGetFunctionRelationShip.Connection = Me.OleDbConnection1
        Me.cmdGetFunctionRelationShip.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetUserDefinedTrFuncPoints
        '
        Me.cmdGetUserDefinedTrFuncPoints.CommandText = "SELECT INPUTVALUE, OUTPUTVALUE, INPUTRESOLUTION, OUTPUTRESOLUTION FROM TRANSFERTABL" & _
            "E WHERE (FUNCCODE = ?) ORDER BY CODE"
        Me.cmdGetUserDefinedTrFuncPoints.Connection = Me.OleDbConnection1
        Me.cmdGetUserDefinedTrFuncPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdDeleteUserDefinedTrFuncPoints
        '
        Me.cmdDeleteUserDefinedTrFuncPoints.CommandText = "DELETE FROM TRANSFERTABLE WHERE (FUNCCODE = ?)"
        Me.cmdDeleteUserDefinedTrFuncPoints.Connection = Me.OleDbConnection1
        Me.cmdDeleteUserDefinedTrFuncPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdInsertUserDefinedTrFuncPoint
        '
        Me.cmdInsertUserDefinedTrFuncPoint.CommandText = "INSERT INTO TRANSFERTABLE (FUNCCODE, INPUTVALUE, OUTPUTVALUE, INPUTRESOLUTION, OUTP" & _
            "UTRESOLUTION) VALUES (?,?,?,?,?)"
        Me.cmdInsertUserDefinedTrFuncPoint.Connection = Me.OleDbConnection1
        Me.cmdInsertUserDefinedTrFuncPoint.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("INPUTVALUE", System.Data.OleDb.OleDbType.[Double], 8, "INPUTVALUE"), New System.Data.OleDb.OleDbParameter("OUTPUTVALUE", System.Data.OleDb.OleDbType.[Double], 8, "OUTPUTVALUE"), New System.Data.OleDb.OleDbParameter("INPUTRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "INPUTRESOLUTION"), New System.Data.OleDb.OleDbParameter("OUTPUTRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "OUTPUTRESOLUTION")})
        '
        'cmdGetDevFuncCodeByPosFuncCode
        '
        Me.cmdGetDevFuncCodeByPosFuncCode.CommandText = "SELECT DEVFUNCCODE FROM JOINT WHERE (POSFUNCCODE = ?) AND (JOINTSTATUS = 1)"
        Me.cmdGetDevFuncCodeByPosFuncCode.Connection = Me.OleDbConnection1
        Me.cmdGetDevFuncCodeByPosFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdGetPosFuncCodeByDevFuncCode
        '
        Me.cmdGetPosFuncCodeByDevFuncCode.CommandText = "SELECT POSFUNCCODE FROM JOINT WHERE (DEVFUNCCODE = ?) AND (JOINTSTATUS = 1)"
        Me.cmdGetPosFuncCodeByDevFuncCode.Connection = Me.OleDbConnection1
        Me.cmdGetPosFuncCodeByDevFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdGetSetList
        '
        Me.cmdGetSetList.CommandText = "SELECT SETDESCRIPTION.NAME FROM SETDESCRIPTION INNER JOIN SETCONTENT ON SETDESCRIP" & _
            "TION.CODE = SETCONTENT.SETCODE WHERE (SETCONTENT.FUNCCODE = ?)"
        Me.cmdGetSetList.Connection = Me.OleDbConnection1
        Me.cmdGetSetList.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdUpdateProcedureDefaults
        '
        Me.cmdUpdateProcedureDefaults.CommandText = "UPDATE CALPROCEDURE SET ERRORTYPECODE = ?, ERRORRESOLUTION = ?, SUPERPOSMETHODCODE" & _
            " = ?, REFERENCESIDECODE = ? WHERE (FUNCCODE = ?)"
        Me.cmdUpdateProcedureDefaults.Connection = Me.OleDbConnection1
        Me.cmdUpdateProcedureDefaults.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ERRORTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ERRORTYPECODE"), New System.Data.OleDb.OleDbParameter("ERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "ERRORRESOLUTION"), New System.Data.OleDb.OleDbParameter("SUPERPOSMETHODCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SUPERPOSMETHODCODE"), New System.Data.OleDb.OleDbParameter("REFERENCESIDECODE", System.Data.OleDb.OleDbType.[Integer], 4, "REFERENCESIDECODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdSaveSwitchProcedureDefaults
        '
        Me.cmdSaveSwitchProcedureDefaults.CommandText = "UPDATE CALPROCEDURE SET SUPERPOSMETHODCODE = 1, REFERENCESIDECODE = 1 WHERE (FUNCC" & _
            "ODE = ?)"
        Me.cmdSaveSwitchProcedureDefaults.Connection = Me.OleDbConnection1
        Me.cmdSaveSwitchProcedureDefaults.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing)})
    End Sub

End Class
