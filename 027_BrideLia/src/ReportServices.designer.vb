Option Explicit On 
Option Strict On

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component

    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportServices))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdSelectPosDevJoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectDevPosJoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectPosFuncJoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectDevFuncJoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelResCurPosition = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetTestPoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosEvents = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevEvents = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelSignature = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLastPosEvents = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLastDevEvents = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetTestPointCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetSwitchPointCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCheckListItemResultCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectJointByPosFuncCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectJointByDevFuncCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectDevByFuncCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectPosByFuncCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetRepeatsByEventCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetAverageTestPointCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetAverageSwitchPointsCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetNominalTestPointCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetScalePointCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectScaleGraphData = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelectRegularGraphData = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelResHisCalPoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelResCurPosFuncProcedurePoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelFuncCodeByEventCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelResCurDevFuncProcedurePoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosEventsForHistory = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevEventsForHistory = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetAllRepeatCodesByRepeatCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetExportLayoutSettings = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetAverageTestpointsByEventCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetAverageSwitchpointsByEventCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelResHisUserDefinedTrFuncPoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetUserDefinedTrFuncPointCodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCurUserDefinedTrFuncPoints = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetProcCodeForPosByRepeatCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetProcCodeForDevByRepeatCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelHisFunctionSpanByRepeatCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdSelCurFunctionSpanByFuncCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetReportTextLink = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbhost.example\CMXSQLEXPRESS12;User ID=sa;Initial Catalo" & _
    "g=ELVILIX_Demo_Database"
        '
        'cmdSelectPosDevJoints
        '
        Me.cmdSelectPosDevJoints.CommandText = "SELECT DISTINCT JOINT.DEVCODE, JOINT.POSFUNCCODE FROM POSITION INNER JOIN JOINT " & _
    "ON POSITION.POSCODE = JOINT.POSCODE WHERE (POSITION.POSCODE = ?) AND (JOINT.JOIN" & _
    "TSTATUS = 1)"
        Me.cmdSelectPosDevJoints.Connection = Me.OleDbConnection1
        Me.cmdSelectPosDevJoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdSelectDevPosJoints
        '
        Me.cmdSelectDevPosJoints.CommandText = "SELECT JOINT.POSCODE, JOINT.DEVFUNCCODE FROM JOINT INNER JOIN DEVICE ON JOINT.DE" & _
    "VCODE = DEVICE.DEVCODE WHERE (JOINT.JOINTSTATUS = 1) AND (DEVICE.DEVCODE = ?)"
        Me.cmdSelectDevPosJoints.Connection = Me.OleDbConnection1
        Me.cmdSelectDevPosJoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdSelectPosFuncJoints
        '
        Me.cmdSelectPosFuncJoints.CommandText = "SELECT DISTINCT FUNC.FUNCCODE AS POSFUNCCODE FROM POSITION INNER JOIN FUNC ON PO" & _
    "SITION.POSCODE = FUNC.POSCODE WHERE (POSITION.POSCODE = ?)"
        Me.cmdSelectPosFuncJoints.Connection = Me.OleDbConnection1
        Me.cmdSelectPosFuncJoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdSelectDevFuncJoints
        '
        Me.cmdSelectDevFuncJoints.CommandText = "SELECT FUNC.FUNCCODE AS DEVFUNCCODE FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE" & _
    " = FUNC.DEVCODE WHERE (DEVICE.DEVCODE = ?)"
        Me.cmdSelectDevFuncJoints.Connection = Me.OleDbConnection1
        Me.cmdSelectDevFuncJoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdSelResCurPosition
        '
        Me.cmdSelResCurPosition.CommandText = resources.GetString("cmdSelResCurPosition.CommandText")
        Me.cmdSelResCurPosition.Connection = Me.OleDbConnection1
        Me.cmdSelResCurPosition.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetTestPoints
        '
        Me.cmdGetTestPoints.CommandText = resources.GetString("cmdGetTestPoints.CommandText")
        Me.cmdGetTestPoints.Connection = Me.OleDbConnection1
        Me.cmdGetTestPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetPosEvents
        '
        Me.cmdGetPosEvents.CommandText = resources.GetString("cmdGetPosEvents.CommandText")
        Me.cmdGetPosEvents.Connection = Me.OleDbConnection1
        Me.cmdGetPosEvents.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdGetDevEvents
        '
        Me.cmdGetDevEvents.CommandText = resources.GetString("cmdGetDevEvents.CommandText")
        Me.cmdGetDevEvents.Connection = Me.OleDbConnection1
        Me.cmdGetDevEvents.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdSelSignature
        '
        Me.cmdSelSignature.CommandText = resources.GetString("cmdSelSignature.CommandText")
        Me.cmdSelSignature.Connection = Me.OleDbConnection1
        Me.cmdSelSignature.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetLastPosEvents
        '
        Me.cmdGetLastPosEvents.CommandText = resources.GetString("cmdGetLastPosEvents.CommandText")
        Me.cmdGetLastPosEvents.Connection = Me.OleDbConnection1
        Me.cmdGetLastPosEvents.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdGetLastDevEvents
        '
        Me.cmdGetLastDevEvents.CommandText = resources.GetString("cmdGetLastDevEvents.CommandText")
        Me.cmdGetLastDevEvents.Connection = Me.OleDbConnection1
        Me.cmdGetLastDevEvents.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdGetTestPointCodes
        '
        Me.cmdGetTestPointCodes.CommandText = "SELECT CODE FROM REGULARRESULTPOINT WHERE (REPEATCODE = ?) ORDER BY CODE"
        Me.cmdGetTestPointCodes.Connection = Me.OleDbConnection1
        Me.cmdGetTestPointCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
        '
        'cmdGetSwitchPointCodes
        '
        Me.cmdGetSwitchPointCodes.CommandText = "SELECT CODE FROM SWITCHRESULTPOINT WHERE (REPEATCODE = ?) ORDER BY CODE"
        Me.cmdGetSwitchPointCodes.Connection = Me.OleDbConnection1
        Me.cmdGetSwitchPointCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
        '
        'cmdGetCheckListItemResultCodes
        '
        Me.cmdGetCheckListItemResultCodes.CommandText = "SELECT CHECKLISTITEMRESULT.CODE FROM CHECKLISTITEMRESULT INNER JOIN CHECKLISTGROU" & _
    "PRESULT ON CHECKLISTITEMRESULT.CHECKLISTGROUPRESULTCODE = CHECKLISTGROUPRESULT.C" & _
    "ODE WHERE (CHECKLISTGROUPRESULT.REPEATCODE = ?)"
        Me.cmdGetCheckListItemResultCodes.Connection = Me.OleDbConnection1
        Me.cmdGetCheckListItemResultCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
        '
        'cmdSelectJointByPosFuncCode
        '
        Me.cmdSelectJointByPosFuncCode.CommandText = "SELECT DISTINCT DEVCODE, POSFUNCCODE, POSCODE, DEVFUNCCODE FROM JOINT WHERE (JOIN" & _
    "TSTATUS = 1) AND (POSFUNCCODE = ?)"
        Me.cmdSelectJointByPosFuncCode.Connection = Me.OleDbConnection1
        Me.cmdSelectJointByPosFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdSelectJointByDevFuncCode
        '
        Me.cmdSelectJointByDevFuncCode.CommandText = "SELECT DISTINCT DEVCODE, POSFUNCCODE, POSCODE, DEVFUNCCODE FROM JOINT WHERE (JOIN" & _
    "TSTATUS = 1) AND (DEVFUNCCODE = ?)"
        Me.cmdSelectJointByDevFuncCode.Connection = Me.OleDbConnection1
        Me.cmdSelectJointByDevFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdSelectDevByFuncCode
        '
        Me.cmdSelectDevByFuncCode.CommandText = "SELECT FUNCCODE AS DEVFUNCCODE, DEVCODE FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdSelectDevByFuncCode.Connection = Me.OleDbConnection1
        Me.cmdSelectDevByFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdSelectPosByFuncCode
        '
        Me.cmdSelectPosByFuncCode.CommandText = "SELECT DISTINCT FUNCCODE AS POSFUNCCODE, POSCODE FROM FUNC WHERE (FUNCCODE = ?)"
        Me.cmdSelectPosByFuncCode.Connection = Me.OleDbConnection1
        Me.cmdSelectPosByFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdGetRepeatsByEventCode
        '
        Me.cmdGetRepeatsByEventCode.CommandText = resources.GetString("cmdGetRepeatsByEventCode.CommandText")
        Me.cmdGetRepeatsByEventCode.Connection = Me.OleDbConnection1
        Me.cmdGetRepeatsByEventCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetAverageTestPointCodes
        '
        Me.cmdGetAverageTestPointCodes.CommandText = resources.GetString("cmdGetAverageTestPointCodes.CommandText")
        Me.cmdGetAverageTestPointCodes.Connection = Me.OleDbConnection1
        Me.cmdGetAverageTestPointCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetAverageSwitchPointsCodes
        '
        Me.cmdGetAverageSwitchPointsCodes.CommandText = resources.GetString("cmdGetAverageSwitchPointsCodes.CommandText")
        Me.cmdGetAverageSwitchPointsCodes.Connection = Me.OleDbConnection1
        Me.cmdGetAverageSwitchPointsCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetNominalTestPointCodes
        '
        Me.cmdGetNominalTestPointCodes.CommandText = "SELECT CODE FROM CALPOINTHISTORY WHERE (EVENTCODE = ?) ORDER BY CODE"
        Me.cmdGetNominalTestPointCodes.Connection = Me.OleDbConnection1
        Me.cmdGetNominalTestPointCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetScalePointCodes
        '
        Me.cmdGetScalePointCodes.CommandText = "SELECT CODE FROM SCALERESULTPOINT WHERE (REPEATCODE = ?) ORDER BY CODE"
        Me.cmdGetScalePointCodes.Connection = Me.OleDbConnection1
        Me.cmdGetScalePointCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
        '
        'cmdSelectScaleGraphData
        '
        Me.cmdSelectScaleGraphData.CommandText = resources.GetString("cmdSelectScaleGraphData.CommandText")
        Me.cmdSelectScaleGraphData.Connection = Me.OleDbConnection1
        Me.cmdSelectScaleGraphData.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Current, Nothing), New System.Data.OleDb.OleDbParameter("REPEATTYPECODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "REPEATTYPECODE", System.Data.DataRowVersion.Current, Nothing)})
        '
        'cmdSelectRegularGraphData
        '
        Me.cmdSelectRegularGraphData.CommandText = resources.GetString("cmdSelectRegularGraphData.CommandText")
        Me.cmdSelectRegularGraphData.Connection = Me.OleDbConnection1
        Me.cmdSelectRegularGraphData.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Current, Nothing)})
        '
        'cmdSelResHisCalPoints
        '
        Me.cmdSelResHisCalPoints.CommandText = resources.GetString("cmdSelResHisCalPoints.CommandText")
        Me.cmdSelResHisCalPoints.Connection = Me.OleDbConnection1
        Me.cmdSelResHisCalPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Current, Nothing)})
        '
        'cmdSelResCurPosFuncProcedurePoints
        '
        Me.cmdSelResCurPosFuncProcedurePoints.CommandText = resources.GetString("cmdSelResCurPosFuncProcedurePoints.CommandText")
        Me.cmdSelResCurPosFuncProcedurePoints.Connection = Me.OleDbConnection1
        Me.cmdSelResCurPosFuncProcedurePoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Current, Nothing)})
        '
        'cmdSelFuncCodeByEventCode
        '
        Me.cmdSelFuncCodeByEventCode.CommandText = "SELECT POSFUNCCODE, DEVFUNCCODE FROM EVENTHISTORY WHERE (EVENTCODE = ?)"
        Me.cmdSelFuncCodeByEventCode.Connection = Me.OleDbConnection1
        Me.cmdSelFuncCodeByEventCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdSelResCurDevFuncProcedurePoints
        '
        Me.cmdSelResCurDevFuncProcedurePoints.CommandText = resources.GetString("cmdSelResCurDevFuncProcedurePoints.CommandText")
        Me.cmdSelResCurDevFuncProcedurePoints.Connection = Me.OleDbConnection1
        Me.cmdSelResCurDevFuncProcedurePoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Current, Nothing)})
        '
        'cmdGetPosEventsForHistory
        '
        Me.cmdGetPosEventsForHistory.CommandText = resources.GetString("cmdGetPosEventsForHistory.CommandText")
        Me.cmdGetPosEventsForHistory.Connection = Me.OleDbConnection1
        Me.cmdGetPosEventsForHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE")})
        '
        'cmdGetDevEventsForHistory
        '
        Me.cmdGetDevEventsForHistory.CommandText = resources.GetString("cmdGetDevEventsForHistory.CommandText")
        Me.cmdGetDevEventsForHistory.Connection = Me.OleDbConnection1
        Me.cmdGetDevEventsForHistory.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE")})
        '
        'cmdGetAllRepeatCodesByRepeatCode
        '
        Me.cmdGetAllRepeatCodesByRepeatCode.CommandText = resources.GetString("cmdGetAllRepeatCodesByRepeatCode.CommandText")
        Me.cmdGetAllRepeatCodesByRepeatCode.Connection = Me.OleDbConnection1
        Me.cmdGetAllRepeatCodesByRepeatCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Numeric], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Current, Nothing)})
        '
        'cmdGetExportLayoutSettings
        '
        Me.cmdGetExportLayoutSettings.CommandText = "SELECT DISTINCT VARIABLE1, VARIABLE2, CONSTANT1, CONSTANT2, EXPORTTYPE, EXPORTPAT" & _
    "H, DATEFORMAT, QUIETEXPORT, SHOWDIALOG, REMOVED FROM LAYOUTEXPORT WHERE (REPORTT" & _
    "YPECODE = ?)"
        Me.cmdGetExportLayoutSettings.Connection = Me.OleDbConnection1
        Me.cmdGetExportLayoutSettings.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("REPORTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPORTTYPECODE")})
        '
        'cmdGetAverageTestpointsByEventCode
        '
        Me.cmdGetAverageTestpointsByEventCode.CommandText = resources.GetString("cmdGetAverageTestpointsByEventCode.CommandText")
        Me.cmdGetAverageTestpointsByEventCode.Connection = Me.OleDbConnection1
        Me.cmdGetAverageTestpointsByEventCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        '
        'cmdGetAverageSwitchpointsByEventCode
        '
        Me.cmdGetAverageSwitchpointsByEventCode.CommandText = resources.GetString("cmdGetAverageSwitchpointsByEventCode.CommandText")
        Me.cmdGetAverageSwitchpointsByEventCode.Connection = Me.OleDbConnection1
        Me.cmdGetAverageSwitchpointsByEventCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        '
        'cmdSelResHisUserDefinedTrFuncPoints
        '
        Me.cmdSelResHisUserDefinedTrFuncPoints.CommandText = resources.GetString("cmdSelResHisUserDefinedTrFuncPoints.CommandText")
        Me.cmdSelResHisUserDefinedTrFuncPoints.Connection = Me.OleDbConnection1
        Me.cmdSelResHisUserDefinedTrFuncPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetUserDefinedTrFuncPointCodes
        '
        Me.cmdGetUserDefinedTrFuncPointCodes.CommandText = "SELECT CODE FROM TRANSFERTABLEHISTORY WHERE (EVENTCODE = ?) ORDER BY CODE"
        Me.cmdGetUserDefinedTrFuncPointCodes.Connection = Me.OleDbConnection1
        Me.cmdGetUserDefinedTrFuncPointCodes.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdGetCurUserDefinedTrFuncPoints
        '
        Me.cmdGetCurUserDefinedTrFuncPoints.CommandText = "SELECT INPUTVALUE, INPUTRESOLUTION, OUTPUTVALUE, OUTPUTRESOLUTION FROM TRANSFERTAB" & _
    "LE WHERE (FUNCCODE = ?) ORDER BY CODE"
        Me.cmdGetCurUserDefinedTrFuncPoints.Connection = Me.OleDbConnection1
        Me.cmdGetCurUserDefinedTrFuncPoints.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetProcCodeForPosByRepeatCode
        '
        Me.cmdGetProcCodeForPosByRepeatCode.CommandText = resources.GetString("cmdGetProcCodeForPosByRepeatCode.CommandText")
        Me.cmdGetProcCodeForPosByRepeatCode.Connection = Me.OleDbConnection1
        Me.cmdGetProcCodeForPosByRepeatCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetProcCodeForDevByRepeatCode
        '
        Me.cmdGetProcCodeForDevByRepeatCode.CommandText = resources.GetString("cmdGetProcCodeForDevByRepeatCode.CommandText")
        Me.cmdGetProcCodeForDevByRepeatCode.Connection = Me.OleDbConnection1
        Me.cmdGetProcCodeForDevByRepeatCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdSelHisFunctionSpanByRepeatCode
        '
        Me.cmdSelHisFunctionSpanByRepeatCode.CommandText = resources.GetString("cmdSelHisFunctionSpanByRepeatCode.CommandText")
        Me.cmdSelHisFunctionSpanByRepeatCode.Connection = Me.OleDbConnection1
        Me.cmdSelHisFunctionSpanByRepeatCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdSelCurFunctionSpanByFuncCode
        '
        Me.cmdSelCurFunctionSpanByFuncCode.CommandText = resources.GetString("cmdSelCurFunctionSpanByFuncCode.CommandText")
        Me.cmdSelCurFunctionSpanByFuncCode.Connection = Me.OleDbConnection1
        Me.cmdSelCurFunctionSpanByFuncCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        '
        'cmdGetReportTextLink
        '
        Me.cmdGetReportTextLink.CommandText = "SELECT REPORTVARIABLEPATH, LANGUAGEFILEPATH FROM REPORTTEXTLINK"
        Me.cmdGetReportTextLink.Connection = Me.OleDbConnection1

    End Sub

End Class
