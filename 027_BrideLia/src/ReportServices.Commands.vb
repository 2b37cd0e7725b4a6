' The cached report commands (TalbedexDbCommand, results kept by CytaTor's cache) that the
' constructor sets up after InitializeComponent. Each text is worked out from the code that runs
' it: the parameters it sets and the columns it reads.
Partial Public Class ReportServices

    ''' <summary>
    ''' Creates every report command with its SQL text and a typed parameter list, and stores each
    ''' one in a field; nothing runs against the database here. Each "?" in a text is an unnamed
    ''' positional marker, so the parameters are added in the same left-to-right order as the
    ''' markers, and a caller must fill them in that order whatever names they carry. Integer
    ''' parameters use size 4, the byte width of a 32-bit integer, and text parameters use VarWChar
    ''' with size 128. The fourth constructor argument is the source column name, which only a data
    ''' adapter mapping a DataRow reads.
    ''' </summary>
    Private Sub InitializeCachedComponent()
        ' Returns the full SCALERESULTPOINT row whose CODE equals the one parameter, every
        ' matching row if CODE repeats, and an empty result when no point has that code.
        Me.cmdGetScalePointsByCode = New CytaTor.TalbedexDbCommand("SELECT * FROM SCALERESULTPOINT WHERE (CODE = ?)")
        Me.cmdGetScalePointsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Lists the weights of all scale points that belong to one repeat. The inner join keeps
        ' only weights whose point has the given REPEATCODE, and ORDER BY SCALEWEIGHT.CODE sorts
        ' them by weight code across points rather than grouping them by point.
        Me.cmdSelResScaWeights = New CytaTor.TalbedexDbCommand("SELECT SCALEWEIGHT.* FROM SCALEWEIGHT INNER JOIN SCALERESULTPOINT ON SCALEWEIGHT.SCALERESULTPOINTCOD" & _
            "E = SCALERESULTPOINT.CODE WHERE (SCALERESULTPOINT.REPEATCODE = ?) ORDER BY SCALEWEIGHT.CODE")
        ' The parameter is named CODE but is compared to SCALERESULTPOINT.REPEATCODE, so callers
        ' put a repeat code in it.
        Me.cmdSelResScaWeights.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads the weights of one scale point in CODE order. WEIGHTCODE and WEIGHTSETCODE are
        ' renamed CALMODULECODE and CALIBRATORCODE, which gives this result the same CODE,
        ' CALIBRATORCODE and CALMODULECODE column names as cmdGetRegularReferencesByCode and
        ' cmdGetSwitchReferencesByCode, so code that reads those columns by name can take any of
        ' the three results.
        Me.cmdGetScaleWeightsByCode = New CytaTor.TalbedexDbCommand("SELECT CODE, WEIGHTCODE AS CALMODULECODE, WEIGHTSETCODE AS CALIBRATORCODE FROM SCALEWEIGHT WHERE (SC" & _
            "ALERESULTPOINTCODE = ?) ORDER BY CODE")
        Me.cmdGetScaleWeightsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns each scale point of a repeat with three extra columns: the repeat's EVENTCODE
        ' and ASFOUND from CALREPEATHISTORY and the event's ROUNDAWAYFROMZERO. Both joins are
        ' inner, so a repeat with no CALREPEATHISTORY row, or whose event has no EVENTHISTORY row,
        ' yields no points even when SCALERESULTPOINT holds some. EVENTCODE and ASFOUND are the
        ' two values that the CALREPEATAVERAGE commands further down filter on.
        Me.cmdGetScalePointsByRepeatCode = New CytaTor.TalbedexDbCommand("SELECT SCALERESULTPOINT.*, CALREPEATHISTORY.EVENTCODE, CALREPEATHISTORY.ASFOUND, EVENTHISTORY.ROUNDA" & _
            "WAYFROMZERO FROM SCALERESULTPOINT INNER JOIN CALREPEATHISTORY ON SCALERESULTPOINT.REPEATCODE = CALRE" & _
            "PEATHISTORY.CODE INNER JOIN EVENTHISTORY ON CALREPEATHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE WHER" & _
            "E (SCALERESULTPOINT.REPEATCODE = ?) ORDER BY SCALERESULTPOINT.CODE")
        ' Unlike most repeat-keyed commands here, this parameter is named REPEATCODE. The name
        ' plays no part in binding, because the text uses a positional marker.
        Me.cmdGetScalePointsByRepeatCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
        ' Gives the same point rows as cmdGetScalePointsByRepeatCode but without the joined event
        ' columns and without the inner-join requirement, so it still returns points whose repeat
        ' has no history row.
        Me.cmdSelectScaleResult = New CytaTor.TalbedexDbCommand("SELECT * FROM SCALERESULTPOINT WHERE (REPEATCODE = ?) ORDER BY CODE")
        ' Named CODE but compared to REPEATCODE, so the value is a repeat code.
        Me.cmdSelectScaleResult.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Looks up the event class set on one function. A FUNCCODE with no FUNC row gives an empty
        ' result, not a row holding null.
        Me.cmdGetEventClassFromFuncCode = New CytaTor.TalbedexDbCommand("SELECT EVENTCLASSCODE FROM FUNC WHERE (FUNCCODE = ?)")
        Me.cmdGetEventClassFromFuncCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' Reads one TRANSFERTABLEHISTORY row by its CODE: input and output values, their
        ' resolutions, and the ROUNDAWAYFROMZERO flag of its event. The inner join drops the row
        ' when its EVENTCODE has no EVENTHISTORY entry.
        Me.cmdGetUserDefinedTrFuncPointByCode = New CytaTor.TalbedexDbCommand("SELECT TRANSFERTABLEHISTORY.INPUTVALUE, TRANSFERTABLEHISTORY.INPUTRESOLUTION, TRANSFERTABLEHISTORY.O" & _
            "UTPUTVALUE, TRANSFERTABLEHISTORY.OUTPUTRESOLUTION, EVENTHISTORY.ROUNDAWAYFROMZERO FROM TRANSFERTABLE" & _
            "HISTORY INNER JOIN EVENTHISTORY ON TRANSFERTABLEHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE WHERE (TR" & _
            "ANSFERTABLEHISTORY.CODE = ?)")
        Me.cmdGetUserDefinedTrFuncPointByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Lists the calibrators recommended for a procedure. The left outer joins keep every
        ' RECOMCALIBRATOR row of that CALPROCCODE. A recommendation that names only a model comes
        ' back with null CALIBRATOR and SERNO, and one whose model code matches nothing comes back
        ' with a null CALMODEL.
        Me.cmdGetRecommendedCalibrators = New CytaTor.TalbedexDbCommand("SELECT CALMODEL.MODEL AS CALMODEL, CALIBRATOR.CALIBRATORCODE AS CALIBRATOR, CALIBRATOR.SERNO FROM RE" & _
            "COMCALIBRATOR LEFT OUTER JOIN CALMODEL ON RECOMCALIBRATOR.CALMODELCODE = CALMODEL.CODE LEFT OUTER JO" & _
            "IN CALIBRATOR ON RECOMCALIBRATOR.CALSNCODE = CALIBRATOR.CODE WHERE (RECOMCALIBRATOR.CALPROCCODE = ?)")
        ' Named PROCEDURECODE but compared to RECOMCALIBRATOR.CALPROCCODE.
        Me.cmdGetRecommendedCalibrators.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE")})
        ' Uses the same columns and joins as cmdGetRecommendedCalibrators and adds a filter on the
        ' person. A row stays when no calibrator is joined, which keeps model-only
        ' recommendations. It also stays when the calibrator's code is listed in
        ' CALIBRATORACCESSIBILITY for a person group that PERSONLINK ties to the given person.
        ' Example: calibrator 7 survives for person 3 only if some PGRPCODE appears both with
        ' CALIBRATORCODE 7 and with PERSONCODE 3.
        Me.cmdGetRecommendedCalibratorsByUser = New CytaTor.TalbedexDbCommand("SELECT CALMODEL.MODEL AS CALMODEL, CALIBRATOR.CALIBRATORCODE AS CALIBRATOR, CALIBRATOR.SERNO FROM RE" & _
            "COMCALIBRATOR LEFT OUTER JOIN CALMODEL ON RECOMCALIBRATOR.CALMODELCODE = CALMODEL.CODE LEFT OUTER JO" & _
            "IN CALIBRATOR ON RECOMCALIBRATOR.CALSNCODE = CALIBRATOR.CODE WHERE (RECOMCALIBRATOR.CALPROCCODE = ?)" & _
            " AND (CALIBRATOR.CODE IS NULL OR CALIBRATOR.CODE IN (SELECT CALIBRATORACCESSIBILITY.CALIBRATORCODE F" & _
            "ROM CALIBRATORACCESSIBILITY INNER JOIN PERSONLINK ON CALIBRATORACCESSIBILITY.PGRPCODE = PERSONLINK.P" & _
            "GRPCODE WHERE PERSONLINK.PERSONCODE = ?))")
        ' Two markers take two parameters: the procedure code first, then the person code, in the
        ' order they appear in the text.
        Me.cmdGetRecommendedCalibratorsByUser.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("PROCEDURECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROCEDURECODE"), New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE")})
        ' Returns the CODE of each active calibration procedure of a function. Procedures with
        ' ISACTIVE other than 1 are ignored, and if a function has more than one active procedure,
        ' each comes back as its own row.
        Me.cmdGetProcCodeByFuncCode = New CytaTor.TalbedexDbCommand("SELECT CODE FROM CALPROCEDURE WHERE (FUNCCODE = ?) AND (ISACTIVE = 1)")
        Me.cmdGetProcCodeByFuncCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' Resolves a repeat to its event and to the position, device and two function codes that
        ' the event recorded. These are the keys that the Pos and Dev command families below take.
        Me.cmdSelectInstrumentCodeByRepeatCode = New CytaTor.TalbedexDbCommand("SELECT EVENTHISTORY.EVENTCODE, EVENTHISTORY.POSCODE, EVENTHISTORY.DEVCODE, EVENTHISTORY.POSFUNCCODE," & _
            " EVENTHISTORY.DEVFUNCCODE FROM EVENTHISTORY INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = " & _
            "CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?)")
        Me.cmdSelectInstrumentCodeByRepeatCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Maps a login ID to a person CODE. ISNEWEST = 1 limits the lookup to rows flagged newest,
        ' so other rows with the same ID are skipped.
        Me.cmdGetUserCodeByID = New CytaTor.TalbedexDbCommand("SELECT CODE FROM PERSON WHERE (ID = ?) AND (ISNEWEST = 1)")
        ' Passed as Unicode text of up to 128 characters.
        Me.cmdGetUserCodeByID.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 128, "ID")})
        ' Reads the references of one regular result point in CODE order, filtered by
        ' ISINPUTPOINT. The second parameter picks the side: passing 1 returns rows stored with
        ' ISINPUTPOINT 1, and passing 0 returns those stored with 0.
        Me.cmdGetRegularReferencesByCode = New CytaTor.TalbedexDbCommand("SELECT CODE, CALIBRATORCODE, CALMODULECODE, ISINPUTPOINT FROM REGULARRESULTPOINTREFERENCES WHERE (RE" & _
            "GULARRESULTPOINTCODE = ?) AND (ISINPUTPOINT = ?) ORDER BY CODE")
        ' The point code comes first and the ISINPUTPOINT value second.
        Me.cmdGetRegularReferencesByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ISINPUTPOINT", System.Data.OleDb.OleDbType.[Integer], 4, "ISINPUTPOINT")})
        ' This is the switch-point counterpart. Its second parameter is compared to ISSETPOINT in
        ' the same way, and the result has the same CODE, CALIBRATORCODE and CALMODULECODE columns
        ' as the regular references.
        Me.cmdGetSwitchReferencesByCode = New CytaTor.TalbedexDbCommand("SELECT CODE, CALIBRATORCODE, CALMODULECODE, ISSETPOINT FROM SWITCHRESULTPOINTREFERENCES WHERE (SWITC" & _
            "HRESULTPOINTCODE = ?) AND (ISSETPOINT = ?) ORDER BY CODE")
        Me.cmdGetSwitchReferencesByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ISSETPOINT", System.Data.OleDb.OleDbType.[Integer], 4, "ISSETPOINT")})
        ' Builds the checklist of a function's active procedure from the configuration tables.
        ' Groups come in GROUPORDERINDEX order, and the items inside each group come in ITEMINDEX
        ' order. A group with no items drops out through the inner join.
        Me.cmdGetNominalCheckListItemsByFuncCode = New CytaTor.TalbedexDbCommand("SELECT CHECKLISTGROUP.GROUPNAME, CHECKLISTITEM.ID, CHECKLISTITEM.DESCRIPTION FROM CHECKLISTGROUP INN" & _
            "ER JOIN CHECKLISTITEM ON CHECKLISTGROUP.CODE = CHECKLISTITEM.CHECKLISTGROUPCODE INNER JOIN CALPROCED" & _
            "URE ON CHECKLISTGROUP.PROCCODE = CALPROCEDURE.CODE WHERE (CALPROCEDURE.FUNCCODE = ?) AND (CALPROCEDU" & _
            "RE.ISACTIVE = 1) ORDER BY CHECKLISTGROUP.GROUPORDERINDEX, CHECKLISTITEM.ITEMINDEX")
        Me.cmdGetNominalCheckListItemsByFuncCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' Reads the checklist groups and items recorded for the repeat's event. It has the same
        ' three columns and the same ordering as cmdGetNominalCheckListItemsByFuncCode, so both
        ' results read alike.
        Me.cmdGetNominalHistoryCheckListItemsByRepeatCode = New CytaTor.TalbedexDbCommand("SELECT CHECKLISTGROUPHISTORY.GROUPNAME, CHECKLISTITEMHISTORY.ID, CHECKLISTITEMHISTORY.DESCRIPTION FR" & _
            "OM CHECKLISTGROUPHISTORY INNER JOIN CHECKLISTITEMHISTORY ON CHECKLISTGROUPHISTORY.CODE = CHECKLISTIT" & _
            "EMHISTORY.CHECKLISTGROUPHISTORYCODE INNER JOIN CALREPEATHISTORY ON CHECKLISTGROUPHISTORY.EVENTCODE =" & _
            " CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?) ORDER BY CHECKLISTGROUPHISTORY.GROUPOR" & _
            "DERINDEX, CHECKLISTITEMHISTORY.ITEMINDEX")
        Me.cmdGetNominalHistoryCheckListItemsByRepeatCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' The Pos family starts from a position code. This command reads the POSITION row itself.
        Me.cmdSelectPosPosition = New CytaTor.TalbedexDbCommand("SELECT * FROM POSITION WHERE (POSCODE = ?)")
        Me.cmdSelectPosPosition.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        ' Returns the device only when a JOINT row links it to the position with JOINTSTATUS 1. A
        ' device linked elsewhere, or linked only with another status, gives an empty result.
        Me.cmdSelectPosDevice = New CytaTor.TalbedexDbCommand("SELECT DEVICE.* FROM DEVICE INNER JOIN JOINT ON DEVICE.DEVCODE = JOINT.DEVCODE WHERE (JOINT.POSCODE " & _
            "= ?) AND (DEVICE.DEVCODE = ?) AND (JOINT.JOINTSTATUS = 1)")
        ' The position code comes first and the device code second, matching the markers.
        Me.cmdSelectPosDevice.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        ' Reads the FUNC row only when that FUNCCODE belongs to the given position. A function
        ' code owned by another position returns nothing.
        Me.cmdSelectPosFunction = New CytaTor.TalbedexDbCommand("SELECT * FROM FUNC WHERE (POSCODE = ?) AND (FUNCCODE = ?)")
        Me.cmdSelectPosFunction.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' Returns the entities of the position's function in ENTITYROLECODE order. The FUNC join
        ' enforces the same position check.
        Me.cmdSelectPosFuncEntity = New CytaTor.TalbedexDbCommand("SELECT ENTITY.* FROM ENTITY INNER JOIN FUNC ON ENTITY.FUNCCODE = FUNC.FUNCCODE WHERE (FUNC.POSCODE =" & _
            " ?) AND (FUNC.FUNCCODE = ?) ORDER BY ENTITY.ENTITYROLECODE")
        Me.cmdSelectPosFuncEntity.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' Returns the active procedures (ISACTIVE = 1) of the position's function. It takes the
        ' same two parameters in the same order.
        Me.cmdSelectPosCalProcedure = New CytaTor.TalbedexDbCommand("SELECT CALPROCEDURE.* FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE WHE" & _
            "RE (FUNC.POSCODE = ?) AND (FUNC.FUNCCODE = ?) AND (CALPROCEDURE.ISACTIVE = 1)")
        Me.cmdSelectPosCalProcedure.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' The Dev family mirrors the Pos family but is keyed by device code. This command reads
        ' the DEVICE row by its code alone, with no joint check.
        Me.cmdSelectDevDevice = New CytaTor.TalbedexDbCommand("SELECT * FROM DEVICE WHERE (DEVCODE = ?)")
        Me.cmdSelectDevDevice.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        ' Returns the position only through a JOINT with status 1 to the device.
        Me.cmdSelectDevPosition = New CytaTor.TalbedexDbCommand("SELECT POSITION.* FROM POSITION INNER JOIN JOINT ON POSITION.POSCODE = JOINT.POSCODE WHERE (JOINT.DE" & _
            "VCODE = ?) AND (POSITION.POSCODE = ?) AND (JOINT.JOINTSTATUS = 1)")
        ' The device code comes first and the position code second, the reverse of
        ' cmdSelectPosDevice.
        Me.cmdSelectDevPosition.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        ' Reads the FUNC row only when that FUNCCODE belongs to the given device.
        Me.cmdSelectDevFunction = New CytaTor.TalbedexDbCommand("SELECT * FROM FUNC WHERE (DEVCODE = ?) AND (FUNCCODE = ?)")
        Me.cmdSelectDevFunction.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' Returns the entities of the device's function in role order.
        Me.cmdSelectDevFuncEntity = New CytaTor.TalbedexDbCommand("SELECT ENTITY.* FROM ENTITY INNER JOIN FUNC ON ENTITY.FUNCCODE = FUNC.FUNCCODE WHERE (FUNC.DEVCODE =" & _
            " ?) AND (FUNC.FUNCCODE = ?) ORDER BY ENTITY.ENTITYROLECODE")
        Me.cmdSelectDevFuncEntity.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' Returns the active procedures of the device's function.
        Me.cmdSelectDevCalProcedure = New CytaTor.TalbedexDbCommand("SELECT CALPROCEDURE.* FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE WHE" & _
            "RE (FUNC.DEVCODE = ?) AND (FUNC.FUNCCODE = ?) AND (CALPROCEDURE.ISACTIVE = 1)")
        Me.cmdSelectDevCalProcedure.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})
        ' The SelResHis commands go from a repeat code to its CALREPEATHISTORY row and then to a
        ' HISTORY table by that row's EVENTCODE, so they read the snapshot stored with the event
        ' rather than the present configuration. This one returns the event's POSITIONHISTORY
        ' rows.
        Me.cmdSelResHisPosition = New CytaTor.TalbedexDbCommand("SELECT POSITIONHISTORY.* FROM POSITIONHISTORY INNER JOIN CALREPEATHISTORY ON POSITIONHISTORY.EVENTCO" & _
            "DE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?)")
        Me.cmdSelResHisPosition.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the EVENTHISTORY row of the repeat's event.
        Me.cmdSelResHisEvent = New CytaTor.TalbedexDbCommand("SELECT EVENTHISTORY.* FROM EVENTHISTORY INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALR" & _
            "EPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?)")
        Me.cmdSelResHisEvent.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads the repeat's own CALREPEATHISTORY row by code.
        Me.cmdSelResHisCalrepeat = New CytaTor.TalbedexDbCommand("SELECT * FROM CALREPEATHISTORY WHERE (CODE = ?)")
        Me.cmdSelResHisCalrepeat.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns only event-level entity rows, those whose REPEATCODE is null, in role order.
        ' Entity rows saved for a particular repeat are read by cmdSelResHisRepeatEntity instead.
        Me.cmdSelResHisEntity = New CytaTor.TalbedexDbCommand("SELECT ENTITYHISTORY.* FROM ENTITYHISTORY INNER JOIN CALREPEATHISTORY ON ENTITYHISTORY.EVENTCODE = C" & _
            "ALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?) AND (ENTITYHISTORY.REPEATCODE IS NULL) O" & _
            "RDER BY ENTITYHISTORY.ENTITYROLECODE")
        Me.cmdSelResHisEntity.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the event's FUNCHISTORY rows.
        Me.cmdSelResHisFunction = New CytaTor.TalbedexDbCommand("SELECT FUNCHISTORY.* FROM FUNCHISTORY INNER JOIN CALREPEATHISTORY ON FUNCHISTORY.EVENTCODE = CALREPE" & _
            "ATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?)")
        Me.cmdSelResHisFunction.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the event's DEVICEHISTORY rows.
        Me.cmdSelResHisDevice = New CytaTor.TalbedexDbCommand("SELECT DEVICEHISTORY.* FROM DEVICEHISTORY INNER JOIN CALREPEATHISTORY ON DEVICEHISTORY.EVENTCODE = C" & _
            "ALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?)")
        Me.cmdSelResHisDevice.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the event's CALPROCEDUREHISTORY rows.
        Me.cmdSelResHisProcedure = New CytaTor.TalbedexDbCommand("SELECT CALPROCEDUREHISTORY.* FROM CALPROCEDUREHISTORY INNER JOIN CALREPEATHISTORY ON CALPROCEDUREHIS" & _
            "TORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?)")
        Me.cmdSelResHisProcedure.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Complements cmdSelResHisEntity by returning the entity history rows tied directly to the
        ' given repeat, in role order.
        Me.cmdSelResHisRepeatEntity = New CytaTor.TalbedexDbCommand("SELECT * FROM ENTITYHISTORY WHERE (REPEATCODE = ?) ORDER BY ENTITYROLECODE")
        Me.cmdSelResHisRepeatEntity.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' The SelResCur commands start from the repeat's event like the history ones. They then
        ' join the tables without the HISTORY suffix through the codes the event recorded, so they
        ' return present rows for what the event concerned, and nothing if those rows are gone.
        ' This one returns the DEVICE row by EVENTHISTORY.DEVCODE.
        Me.cmdSelResCurDevice = New CytaTor.TalbedexDbCommand("SELECT DEVICE.* FROM DEVICE INNER JOIN EVENTHISTORY ON DEVICE.DEVCODE = EVENTHISTORY.DEVCODE INNER J" & _
            "OIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY." & _
            "CODE = ?)")
        Me.cmdSelResCurDevice.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Follows EVENTHISTORY.POSFUNCCODE. cmdSelResCurDevFunction has the same text except that
        ' it uses DEVFUNCCODE.
        Me.cmdSelResCurPosFunction = New CytaTor.TalbedexDbCommand("SELECT FUNC.* FROM FUNC INNER JOIN EVENTHISTORY ON FUNC.FUNCCODE = EVENTHISTORY.POSFUNCCODE INNER JO" & _
            "IN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.C" & _
            "ODE = ?)")
        Me.cmdSelResCurPosFunction.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the present entities of the function in POSFUNCCODE, in role order.
        Me.cmdSelResCurPosFuncEntity = New CytaTor.TalbedexDbCommand("SELECT ENTITY.* FROM ENTITY INNER JOIN EVENTHISTORY ON ENTITY.FUNCCODE = EVENTHISTORY.POSFUNCCODE IN" & _
            "NER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHIS" & _
            "TORY.CODE = ?) ORDER BY ENTITY.ENTITYROLECODE")
        Me.cmdSelResCurPosFuncEntity.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the present FUNC row of the device function the event recorded.
        Me.cmdSelResCurDevFunction = New CytaTor.TalbedexDbCommand("SELECT FUNC.* FROM FUNC INNER JOIN EVENTHISTORY ON FUNC.FUNCCODE = EVENTHISTORY.DEVFUNCCODE INNER JO" & _
            "IN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.C" & _
            "ODE = ?)")
        Me.cmdSelResCurDevFunction.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the present entities of the device function, in role order.
        Me.cmdSelResCurDevFuncEntity = New CytaTor.TalbedexDbCommand("SELECT ENTITY.* FROM ENTITY INNER JOIN EVENTHISTORY ON ENTITY.FUNCCODE = EVENTHISTORY.DEVFUNCCODE IN" & _
            "NER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHIS" & _
            "TORY.CODE = ?) ORDER BY ENTITY.ENTITYROLECODE")
        Me.cmdSelResCurDevFuncEntity.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns only active procedures of the position function. If that function now has no
        ' active procedure, the result is empty.
        Me.cmdSelResCurPosFuncProcedure = New CytaTor.TalbedexDbCommand("SELECT CALPROCEDURE.* FROM CALPROCEDURE INNER JOIN EVENTHISTORY ON CALPROCEDURE.FUNCCODE = EVENTHIST" & _
            "ORY.POSFUNCCODE INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE W" & _
            "HERE (CALREPEATHISTORY.CODE = ?) AND (CALPROCEDURE.ISACTIVE = 1)")
        Me.cmdSelResCurPosFuncProcedure.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Does the same as the previous command for the device function.
        Me.cmdSelResCurDevFuncProcedure = New CytaTor.TalbedexDbCommand("SELECT CALPROCEDURE.* FROM CALPROCEDURE INNER JOIN EVENTHISTORY ON CALPROCEDURE.FUNCCODE = EVENTHIST" & _
            "ORY.DEVFUNCCODE INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE W" & _
            "HERE (CALREPEATHISTORY.CODE = ?) AND (CALPROCEDURE.ISACTIVE = 1)")
        Me.cmdSelResCurDevFuncProcedure.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the regular result points of a repeat in CODE order, without joined event
        ' columns. The CODE-named parameter holds a repeat code. cmdSelResRegInputCalib and
        ' cmdSelResRegOutputCalib use the same filter and ordering.
        Me.cmdSelectRegularResult = New CytaTor.TalbedexDbCommand("SELECT * FROM REGULARRESULTPOINT WHERE (REPEATCODE = ?) ORDER BY CODE")
        Me.cmdSelectRegularResult.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the switch result points of a repeat in CODE order. The parameter again carries
        ' a repeat code.
        Me.cmdSelectSwitchResult = New CytaTor.TalbedexDbCommand("SELECT * FROM SWITCHRESULTPOINT WHERE (REPEATCODE = ?) ORDER BY CODE")
        Me.cmdSelectSwitchResult.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the checklist item results of every group result of the repeat, sorted by item
        ' CODE across groups.
        Me.cmdSelectCheckListResult = New CytaTor.TalbedexDbCommand("SELECT CHECKLISTITEMRESULT.* FROM CHECKLISTITEMRESULT INNER JOIN CHECKLISTGROUPRESULT ON CHECKLISTIT" & _
            "EMRESULT.CHECKLISTGROUPRESULTCODE = CHECKLISTGROUPRESULT.CODE WHERE (CHECKLISTGROUPRESULT.REPEATCODE" & _
            " = ?) ORDER BY CHECKLISTITEMRESULT.CODE")
        Me.cmdSelectCheckListResult.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Collects the field names to leave out of a report for up to twelve table names. The text
        ' has twelve markers and there are exactly twelve VarWChar parameters, so adding a table
        ' means adding a marker and a parameter in matching positions. DISTINCT makes a field
        ' listed under several of the tables appear once. Under SQL IN rules, a slot holding NULL
        ' matches no row.
        Me.cmdSelectExcludeVars = New CytaTor.TalbedexDbCommand("SELECT DISTINCT FIELDNAME FROM REPORTEXCLUDE WHERE TABLENAME IN (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)")
        Me.cmdSelectExcludeVars.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME"), New System.Data.OleDb.OleDbParameter("TABLENAME1", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME1"), New System.Data.OleDb.OleDbParameter("TABLENAME2", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME2"), New System.Data.OleDb.OleDbParameter("TABLENAME3", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME3"), New System.Data.OleDb.OleDbParameter("TABLENAME4", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME4"), New System.Data.OleDb.OleDbParameter("TABLENAME5", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME5"), New System.Data.OleDb.OleDbParameter("TABLENAME6", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME6"), New System.Data.OleDb.OleDbParameter("TABLENAME7", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME7"), New System.Data.OleDb.OleDbParameter("TABLENAME8", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME8"), New System.Data.OleDb.OleDbParameter("TABLENAME9", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME9"), New System.Data.OleDb.OleDbParameter("TABLENAME10", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME10"), New System.Data.OleDb.OleDbParameter("TABLENAME11", System.Data.OleDb.OleDbType.VarWChar, 128, "TABLENAME11")})
        ' Reads the PATH column of one PLANTSTRUCTURE row. A code that matches nothing gives an
        ' empty result.
        Me.cmdGetPathForPlant = New CytaTor.TalbedexDbCommand("SELECT PATH FROM PLANTSTRUCTURE WHERE (CODE = ?)")
        Me.cmdGetPathForPlant.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads the TAG column of the same row.
        Me.cmdGetPlantTag = New CytaTor.TalbedexDbCommand("SELECT TAG FROM PLANTSTRUCTURE WHERE (CODE = ?)")
        Me.cmdGetPlantTag.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the plant code of the position that the repeat's event recorded, read from the
        ' present POSITION table.
        Me.cmdGetPlantCode = New CytaTor.TalbedexDbCommand("SELECT POSITION.PLANTCODE FROM POSITION INNER JOIN EVENTHISTORY ON POSITION.POSCODE = EVENTHISTORY.P" & _
            "OSCODE INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CAL" & _
            "REPEATHISTORY.CODE = ?)")
        Me.cmdGetPlantCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the plant code of a position linked to a device through any JOINT row. Unlike
        ' cmdSelectDevPosition, it has no JOINTSTATUS filter, so a joint in any status counts, and
        ' several joints between the same pair give repeated rows.
        Me.cmdGetDevPosPlantcode = New CytaTor.TalbedexDbCommand("SELECT POSITION.PLANTCODE FROM POSITION INNER JOIN JOINT ON POSITION.POSCODE = JOINT.POSCODE WHERE (" & _
            "JOINT.DEVCODE = ?) AND (POSITION.POSCODE = ?)")
        Me.cmdGetDevPosPlantcode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        ' Reads the plant code straight from POSITION, with no device involved.
        Me.cmdGetPosPlantCode = New CytaTor.TalbedexDbCommand("SELECT PLANTCODE FROM POSITION WHERE (POSCODE = ?)")
        Me.cmdGetPosPlantCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        ' Returns the signatures of the repeat's event with the highest SIGNVERSION first, so the
        ' first row is the latest version.
        Me.cmdSelResHisSignature = New CytaTor.TalbedexDbCommand("SELECT SIGNATURE.SIGNTIME, SIGNATURE.SIGNUTCTIME, SIGNATURE.SIGNVERSION, SIGNATURE.SIGNSTATUSCODE, S" & _
            "IGNATURE.ISAPPROVED, SIGNATURE.SIGNEDBYID, SIGNATURE.SIGNEDBYNAME, SIGNATURE.SIGNEDBYTITLE, SIGNATUR" & _
            "E.CERTIFICATENO FROM SIGNATURE INNER JOIN CALREPEATHISTORY ON SIGNATURE.EVENTCODE = CALREPEATHISTORY" & _
            ".EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?) ORDER BY SIGNATURE.SIGNVERSION DESC")
        Me.cmdSelResHisSignature.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' The four SIGNATURE commands below split signatures by which of DEVCODE, POSCODE and
        ' EVENTCODE are set. This one reads signatures bound to a device and a position but to no
        ' event, newest version first.
        Me.cmdSelectPosDevSign = New CytaTor.TalbedexDbCommand("SELECT SIGNTIME, SIGNUTCTIME, SIGNVERSION, SIGNSTATUSCODE, ISAPPROVED, SIGNEDBYID, SIGNEDBYNAME, SIG" & _
            "NEDBYTITLE, CERTIFICATENO FROM SIGNATURE WHERE (DEVCODE = ? AND POSCODE = ? AND EVENTCODE IS NULL) O" & _
            "RDER BY SIGNVERSION DESC")
        ' The device code comes first and the position code second.
        Me.cmdSelectPosDevSign.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        ' Reads signatures bound to the device alone, with null position and event.
        Me.cmdSelectDevDeviceSign = New CytaTor.TalbedexDbCommand("SELECT SIGNTIME, SIGNUTCTIME, SIGNVERSION, SIGNSTATUSCODE, ISAPPROVED, SIGNEDBYID, SIGNEDBYNAME, SIG" & _
            "NEDBYTITLE, CERTIFICATENO FROM SIGNATURE WHERE (DEVCODE = ? AND POSCODE IS NULL AND EVENTCODE IS NUL" & _
            "L) ORDER BY SIGNVERSION DESC")
        Me.cmdSelectDevDeviceSign.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        ' Reads signatures bound to the position alone, with null device and event.
        Me.cmdSelectPosPosSign = New CytaTor.TalbedexDbCommand("SELECT SIGNTIME, SIGNUTCTIME, SIGNVERSION, SIGNSTATUSCODE, ISAPPROVED, SIGNEDBYID, SIGNEDBYNAME, SIG" & _
            "NEDBYTITLE, CERTIFICATENO FROM SIGNATURE WHERE (POSCODE = ? AND DEVCODE IS NULL AND EVENTCODE IS NUL" & _
            "L) ORDER BY SIGNVERSION DESC")
        Me.cmdSelectPosPosSign.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        ' Matches the same rows as cmdSelectPosDevSign, but its markers take the position code
        ' first and the device code second. Using one command with the other's value order would
        ' compare each code against the other column.
        Me.cmdSelectDevPosSign = New CytaTor.TalbedexDbCommand("SELECT SIGNTIME, SIGNUTCTIME, SIGNVERSION, SIGNSTATUSCODE, ISAPPROVED, SIGNEDBYID, SIGNEDBYNAME, SIG" & _
            "NEDBYTITLE, CERTIFICATENO FROM SIGNATURE WHERE (POSCODE = ? AND DEVCODE = ? AND EVENTCODE IS NULL) O" & _
            "RDER BY SIGNVERSION DESC")
        Me.cmdSelectDevPosSign.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        ' Returns the nominal points of the present configuration for a position's function and
        ' one entity role. Each CALPOINT value is combined with the role's RANGE0 and RANGE100 and
        ' with the procedure and function settings. All joins are inner, so the function needs an
        ' active procedure with points and an entity of that role, or nothing comes back. With two
        ' active procedures, the points of both return, ordered by CALPOINT.CODE.
        Me.cmdGetPosCurNominalPoints = New CytaTor.TalbedexDbCommand("SELECT CALPOINT.POINTVALUE, CALPOINT.POINTRESOLUTION, CALPOINT.REMARK, CALPOINT.CALPROCCODE AS PROCC" & _
            "ODE, ENTITY.RANGE0, ENTITY.RANGE100, CALPROCEDURE.OUTPUTPOINTS, CALPROCEDURE.SCALABILITYCODE, FUNC.T" & _
            "RANSFCODE FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE INNER JOIN CALP" & _
            "OINT ON CALPROCEDURE.CODE = CALPOINT.CALPROCCODE INNER JOIN ENTITY ON FUNC.FUNCCODE = ENTITY.FUNCCOD" & _
            "E WHERE (FUNC.POSCODE = ?) AND (FUNC.FUNCCODE = ?) AND (ENTITY.ENTITYROLECODE = ?) AND (CALPROCEDURE" & _
            ".ISACTIVE = 1) ORDER BY CALPOINT.CODE")
        ' Takes three parameters in order: position code, function code, entity role code.
        Me.cmdGetPosCurNominalPoints.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
        ' Works like cmdGetPosCurNominalPoints for a device. The only textual difference is
        ' FUNC.DEVCODE in place of FUNC.POSCODE, and the first parameter is a device code.
        Me.cmdGetDevCurNominalPoints = New CytaTor.TalbedexDbCommand("SELECT CALPOINT.POINTVALUE, CALPOINT.POINTRESOLUTION, CALPOINT.REMARK, CALPOINT.CALPROCCODE AS PROCC" & _
            "ODE, ENTITY.RANGE0, ENTITY.RANGE100, CALPROCEDURE.OUTPUTPOINTS, CALPROCEDURE.SCALABILITYCODE, FUNC.T" & _
            "RANSFCODE FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE INNER JOIN CALP" & _
            "OINT ON CALPROCEDURE.CODE = CALPOINT.CALPROCCODE INNER JOIN ENTITY ON FUNC.FUNCCODE = ENTITY.FUNCCOD" & _
            "E WHERE (FUNC.DEVCODE = ?) AND (FUNC.FUNCCODE = ?) AND (ENTITY.ENTITYROLECODE = ?) AND (CALPROCEDURE" & _
            ".ISACTIVE = 1) ORDER BY CALPOINT.CODE")
        Me.cmdGetDevCurNominalPoints.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
        ' Returns the historical nominal points for a repeat and an entity role.
        ' CALPOINTHISTORY.EVENTCODE is aliased PROCCODE, so the columns share the current-point
        ' commands' names, plus CODE and ROUNDAWAYFROMZERO. The REPEATCODE IS NULL condition sits
        ' in the ENTITYHISTORY join, so only event-level entity rows supply the ranges, as in
        ' cmdSelResHisEntity.
        Me.cmdSelResHisNominalPoints = New CytaTor.TalbedexDbCommand("SELECT CALPOINTHISTORY.CODE, CALPOINTHISTORY.POINTVALUE, CALPOINTHISTORY.POINTRESOLUTION, CALPOINTHI" & _
            "STORY.REMARK, CALPOINTHISTORY.EVENTCODE AS PROCCODE, ENTITYHISTORY.RANGE0, ENTITYHISTORY.RANGE100, C" & _
            "ALPROCEDUREHISTORY.OUTPUTPOINTS, CALPROCEDUREHISTORY.SCALABILITYCODE, FUNCHISTORY.TRANSFCODE, EVENTH" & _
            "ISTORY.ROUNDAWAYFROMZERO FROM CALPOINTHISTORY INNER JOIN EVENTHISTORY ON CALPOINTHISTORY.EVENTCODE =" & _
            " EVENTHISTORY.EVENTCODE INNER JOIN CALPROCEDUREHISTORY ON EVENTHISTORY.EVENTCODE = CALPROCEDUREHISTO" & _
            "RY.EVENTCODE INNER JOIN FUNCHISTORY ON EVENTHISTORY.EVENTCODE = FUNCHISTORY.EVENTCODE INNER JOIN ENT" & _
            "ITYHISTORY ON EVENTHISTORY.EVENTCODE = ENTITYHISTORY.EVENTCODE AND ENTITYHISTORY.REPEATCODE IS NULL " & _
            "INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATH" & _
            "ISTORY.CODE = ?) AND (ENTITYHISTORY.ENTITYROLECODE = ?) ORDER BY CALPOINTHISTORY.CODE")
        ' Takes the repeat code first and the entity role code second.
        Me.cmdSelResHisNominalPoints.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
        Me.cmdSelResRegInputCalib = New CytaTor.TalbedexDbCommand("SELECT CALIBRATOR.SERNO AS ICALIBRATORSERNO, CALMODEL.MODEL AS ICALIBRATORMODEL, CALIBRATOR.DUEDATE " & _
            "AS ICALIBRATORDUEDATE, CALMODULE.SERNO AS ICALMODULESERNO, CALMODULE.DUEDATE AS ICALMODULEDUEDATE FR" & _
            "OM REGULARRESULTPOINT LEFT OUTER JOIN CALIBRATOR ON REGULARRESULTPOINT.ICALIBRATORCODE = CALIBRATOR." & _
            "CODE LEFT OUTER JOIN CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE LEFT OUTER JOIN CALMODULE O" & _
            "N REGULARRESULTPOINT.ICALMODULECODE = CALMODULE.CODE WHERE (REGULARRESULTPOINT.REPEATCODE = ?) ORDER" & _
            " BY REGULARRESULTPOINT.CODE")
        Me.cmdSelResRegInputCalib.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Runs the same query for the output side through OCALIBRATORCODE and OCALMODULECODE,
        ' aliased with an O prefix so its column names differ from the input result's.
        Me.cmdSelResRegOutputCalib = New CytaTor.TalbedexDbCommand("SELECT CALIBRATOR.SERNO AS OCALIBRATORSERNO, CALMODEL.MODEL AS OCALIBRATORMODEL, CALIBRATOR.DUEDATE " & _
            "AS OCALIBRATORDUEDATE, CALMODULE.SERNO AS OCALMODULESERNO, CALMODULE.DUEDATE AS OCALMODULEDUEDATE FR" & _
            "OM REGULARRESULTPOINT LEFT OUTER JOIN CALIBRATOR ON REGULARRESULTPOINT.OCALIBRATORCODE = CALIBRATOR." & _
            "CODE LEFT OUTER JOIN CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE LEFT OUTER JOIN CALMODULE O" & _
            "N REGULARRESULTPOINT.OCALMODULECODE = CALMODULE.CODE WHERE (REGULARRESULTPOINT.REPEATCODE = ?) ORDER" & _
            " BY REGULARRESULTPOINT.CODE")
        Me.cmdSelResRegOutputCalib.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the set-side equipment of switch points. It starts from
        ' SWITCHRESULTPOINTREFERENCES with an inner join, so there is one row per reference with
        ' ISSETPOINT 1. A switch point without such a reference gives no row, and one with two
        ' gives two. ORDER BY fixes only the point order, not the order of references within a
        ' point.
        Me.cmdSelResSwiSetCalib = New CytaTor.TalbedexDbCommand("SELECT CALIBRATOR.SERNO AS SETCALIBRATORSERNO, CALMODEL.MODEL AS SETCALIBRATORMODEL, CALIBRATOR.DUED" & _
            "ATE AS SETCALIBRATORDUEDATE, CALMODULE.SERNO AS SETCALMODULESERNO, CALMODULE.DUEDATE AS SETCALMODULE" & _
            "DUEDATE FROM SWITCHRESULTPOINTREFERENCES INNER JOIN SWITCHRESULTPOINT ON SWITCHRESULTPOINTREFERENCES" & _
            ".SWITCHRESULTPOINTCODE = SWITCHRESULTPOINT.CODE LEFT OUTER JOIN CALIBRATOR ON SWITCHRESULTPOINTREFER" & _
            "ENCES.CALIBRATORCODE = CALIBRATOR.CODE LEFT OUTER JOIN CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODE" & _
            "L.CODE LEFT OUTER JOIN CALMODULE ON SWITCHRESULTPOINTREFERENCES.CALMODULECODE = CALMODULE.CODE WHERE" & _
            " (SWITCHRESULTPOINT.REPEATCODE = ?) AND (SWITCHRESULTPOINTREFERENCES.ISSETPOINT = 1) ORDER BY SWITCH" & _
            "RESULTPOINT.CODE")
        Me.cmdSelResSwiSetCalib.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Is the reset-side twin, with ISSETPOINT = 0 and a RESET alias prefix. The
        ' row-per-reference behaviour of the set query applies here too.
        Me.cmdSelResSwiResetCalib = New CytaTor.TalbedexDbCommand("SELECT CALIBRATOR.SERNO AS RESETCALIBRATORSERNO, CALMODEL.MODEL AS RESETCALIBRATORMODEL, CALIBRATOR." & _
            "DUEDATE AS RESETCALIBRATORDUEDATE, CALMODULE.SERNO AS RESETCALMODULESERNO, CALMODULE.DUEDATE AS RESE" & _
            "TCALMODULEDUEDATE FROM SWITCHRESULTPOINTREFERENCES INNER JOIN SWITCHRESULTPOINT ON SWITCHRESULTPOINT" & _
            "REFERENCES.SWITCHRESULTPOINTCODE = SWITCHRESULTPOINT.CODE LEFT OUTER JOIN CALIBRATOR ON SWITCHRESULT" & _
            "POINTREFERENCES.CALIBRATORCODE = CALIBRATOR.CODE LEFT OUTER JOIN CALMODEL ON CALIBRATOR.CALMODELCODE" & _
            " = CALMODEL.CODE LEFT OUTER JOIN CALMODULE ON SWITCHRESULTPOINTREFERENCES.CALMODULECODE = CALMODULE." & _
            "CODE WHERE (SWITCHRESULTPOINT.REPEATCODE = ?) AND (SWITCHRESULTPOINTREFERENCES.ISSETPOINT = 0) ORDER" & _
            " BY SWITCHRESULTPOINT.CODE")
        Me.cmdSelResSwiResetCalib.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the EVENTCLASSCODE stored on the repeat's event history row, not the one on FUNC
        ' that cmdGetEventClassFromFuncCode reads.
        Me.cmdGetEventClass = New CytaTor.TalbedexDbCommand("SELECT EVENTHISTORY.EVENTCLASSCODE FROM EVENTHISTORY INNER JOIN CALREPEATHISTORY ON EVENTHISTORY.EVE" & _
            "NTCODE = CALREPEATHISTORY.EVENTCODE WHERE (CALREPEATHISTORY.CODE = ?)")
        Me.cmdGetEventClass.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the whole newest PERSON row for an ID, where cmdGetUserCodeByID returns only its
        ' CODE.
        Me.cmdGetUserData = New CytaTor.TalbedexDbCommand("SELECT * FROM PERSON WHERE (ID = ?) AND (ISNEWEST = 1)")
        Me.cmdGetUserData.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 128, "ID")})
        ' Reads the DESCRIPTION column of one PLANTSTRUCTURE row.
        Me.cmdGetPlantDescription = New CytaTor.TalbedexDbCommand("SELECT DESCRIPTION FROM PLANTSTRUCTURE WHERE (CODE = ?)")
        Me.cmdGetPlantDescription.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads one regular result point by its own CODE.
        Me.cmdGetTestPointsByCode = New CytaTor.TalbedexDbCommand("SELECT * FROM REGULARRESULTPOINT WHERE (CODE = ?)")
        Me.cmdGetTestPointsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads one switch result point by its own CODE.
        Me.cmdGetSwitchPointsByCode = New CytaTor.TalbedexDbCommand("SELECT * FROM SWITCHRESULTPOINT WHERE (CODE = ?)")
        Me.cmdGetSwitchPointsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads one checklist item result by its own CODE.
        Me.cmdGetCheckListItemsByCode = New CytaTor.TalbedexDbCommand("SELECT * FROM CHECKLISTITEMRESULT WHERE (CODE = ?)")
        Me.cmdGetCheckListItemsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Returns the regular result points of a repeat with the joined EVENTCODE, ASFOUND and
        ' ROUNDAWAYFROMZERO. Its inner joins have the same effect as in
        ' cmdGetScalePointsByRepeatCode.
        Me.cmdGetTestPointsByRepeatCode = New CytaTor.TalbedexDbCommand("SELECT REGULARRESULTPOINT.*, CALREPEATHISTORY.EVENTCODE, CALREPEATHISTORY.ASFOUND, EVENTHISTORY.ROUN" & _
            "DAWAYFROMZERO FROM REGULARRESULTPOINT INNER JOIN CALREPEATHISTORY ON REGULARRESULTPOINT.REPEATCODE =" & _
            " CALREPEATHISTORY.CODE INNER JOIN EVENTHISTORY ON CALREPEATHISTORY.EVENTCODE = EVENTHISTORY.EVENTCOD" & _
            "E WHERE (REGULARRESULTPOINT.REPEATCODE = ?) ORDER BY REGULARRESULTPOINT.CODE")
        Me.cmdGetTestPointsByRepeatCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
        ' Does the same for switch result points.
        Me.cmdGetSwitchPointsByRepeatCode = New CytaTor.TalbedexDbCommand("SELECT SWITCHRESULTPOINT.*, CALREPEATHISTORY.EVENTCODE, CALREPEATHISTORY.ASFOUND, EVENTHISTORY.ROUND" & _
            "AWAYFROMZERO FROM SWITCHRESULTPOINT INNER JOIN CALREPEATHISTORY ON SWITCHRESULTPOINT.REPEATCODE = CA" & _
            "LREPEATHISTORY.CODE INNER JOIN EVENTHISTORY ON CALREPEATHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE W" & _
            "HERE (SWITCHRESULTPOINT.REPEATCODE = ?) ORDER BY SWITCHRESULTPOINT.CODE")
        Me.cmdGetSwitchPointsByRepeatCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATCODE")})
        ' Reads the averaged repeat rows of an event for one ASFOUND value, passed as an integer.
        ' The EVENTCODE and ASFOUND columns of the ByRepeatCode commands supply both values.
        Me.cmdSelResAverage = New CytaTor.TalbedexDbCommand("SELECT * FROM CALREPEATAVERAGE WHERE (EVENTCODE = ?) AND (ASFOUND = ?)")
        Me.cmdSelResAverage.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        ' Has the same text and parameters as cmdSelResAverage.
        Me.cmdSelResAverageOracle = New CytaTor.TalbedexDbCommand("SELECT * FROM CALREPEATAVERAGE WHERE (EVENTCODE = ?) AND (ASFOUND = ?)")
        Me.cmdSelResAverageOracle.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        ' Returns the switch average results that hang on the event's CALREPEATAVERAGE rows for
        ' one ASFOUND value, in CODE order. The event code comes first, then ASFOUND.
        Me.cmdSelectAverageSwitchResult = New CytaTor.TalbedexDbCommand("SELECT SWITCHAVERAGERESULT.* FROM SWITCHAVERAGERESULT INNER JOIN CALREPEATAVERAGE ON SWITCHAVERAGERE" & _
            "SULT.AVERAGEREPEATCODE = CALREPEATAVERAGE.CODE WHERE (CALREPEATAVERAGE.EVENTCODE = ?) AND (CALREPEAT" & _
            "AVERAGE.ASFOUND = ?) ORDER BY SWITCHAVERAGERESULT.CODE")
        Me.cmdSelectAverageSwitchResult.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        ' Has the same text and parameters as cmdSelectAverageSwitchResult.
        Me.cmdSelectAverageSwitchResultOracle = New CytaTor.TalbedexDbCommand("SELECT SWITCHAVERAGERESULT.* FROM SWITCHAVERAGERESULT INNER JOIN CALREPEATAVERAGE ON SWITCHAVERAGERE" & _
            "SULT.AVERAGEREPEATCODE = CALREPEATAVERAGE.CODE WHERE (CALREPEATAVERAGE.EVENTCODE = ?) AND (CALREPEAT" & _
            "AVERAGE.ASFOUND = ?) ORDER BY SWITCHAVERAGERESULT.CODE")
        Me.cmdSelectAverageSwitchResultOracle.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        ' Returns the regular average results of the event for one ASFOUND value, in CODE order,
        ' through AVERAGEREPEATCODE.
        Me.cmdSelectAverageRegularResult = New CytaTor.TalbedexDbCommand("SELECT REGULARAVERAGERESULT.* FROM REGULARAVERAGERESULT INNER JOIN CALREPEATAVERAGE ON REGULARAVERAG" & _
            "ERESULT.AVERAGEREPEATCODE = CALREPEATAVERAGE.CODE WHERE (CALREPEATAVERAGE.EVENTCODE = ?) AND (CALREP" & _
            "EATAVERAGE.ASFOUND = ?) ORDER BY REGULARAVERAGERESULT.CODE")
        Me.cmdSelectAverageRegularResult.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        ' Has the same text and parameters as cmdSelectAverageRegularResult.
        Me.cmdSelectAverageRegularResultOracle = New CytaTor.TalbedexDbCommand("SELECT REGULARAVERAGERESULT.* FROM REGULARAVERAGERESULT INNER JOIN CALREPEATAVERAGE ON REGULARAVERAG" & _
            "ERESULT.AVERAGEREPEATCODE = CALREPEATAVERAGE.CODE WHERE (CALREPEATAVERAGE.EVENTCODE = ?) AND (CALREP" & _
            "EATAVERAGE.ASFOUND = ?) ORDER BY REGULARAVERAGERESULT.CODE")
        Me.cmdSelectAverageRegularResultOracle.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("ASFOUND", System.Data.OleDb.OleDbType.[Integer], 4, "ASFOUND")})
        ' Reads one regular average result by its CODE.
        Me.cmdGetAverageTestPointsByCode = New CytaTor.TalbedexDbCommand("SELECT * FROM REGULARAVERAGERESULT WHERE (CODE = ?)")
        Me.cmdGetAverageTestPointsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads one switch average result by its CODE.
        Me.cmdGetAverageSwitchPointsByCode = New CytaTor.TalbedexDbCommand("SELECT * FROM SWITCHAVERAGERESULT WHERE (CODE = ?)")
        Me.cmdGetAverageSwitchPointsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        ' Reads a single historical nominal point by its CALPOINTHISTORY code, with the same
        ' columns as cmdSelResHisNominalPoints. It has no CALREPEATHISTORY join, so no repeat is
        ' needed. The entity role must still match an event-level entity row of that event, or
        ' nothing comes back.
        Me.cmdGetNominalTestPointsByCode = New CytaTor.TalbedexDbCommand("SELECT CALPOINTHISTORY.CODE, CALPOINTHISTORY.POINTVALUE, CALPOINTHISTORY.POINTRESOLUTION, CALPOINTHI" & _
            "STORY.REMARK, CALPOINTHISTORY.EVENTCODE AS PROCCODE, ENTITYHISTORY.RANGE0, ENTITYHISTORY.RANGE100, C" & _
            "ALPROCEDUREHISTORY.OUTPUTPOINTS, CALPROCEDUREHISTORY.SCALABILITYCODE, FUNCHISTORY.TRANSFCODE, EVENTH" & _
            "ISTORY.ROUNDAWAYFROMZERO FROM CALPOINTHISTORY INNER JOIN EVENTHISTORY ON CALPOINTHISTORY.EVENTCODE =" & _
            " EVENTHISTORY.EVENTCODE INNER JOIN CALPROCEDUREHISTORY ON EVENTHISTORY.EVENTCODE = CALPROCEDUREHISTO" & _
            "RY.EVENTCODE INNER JOIN FUNCHISTORY ON EVENTHISTORY.EVENTCODE = FUNCHISTORY.EVENTCODE INNER JOIN ENT" & _
            "ITYHISTORY ON EVENTHISTORY.EVENTCODE = ENTITYHISTORY.EVENTCODE AND ENTITYHISTORY.REPEATCODE IS NULL " & _
            "WHERE (CALPOINTHISTORY.CODE = ?) AND (ENTITYHISTORY.ENTITYROLECODE = ?)")
        Me.cmdGetNominalTestPointsByCode.Parameters.AddRange(New System.Data.IDataParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"), New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE")})
    End Sub

End Class
