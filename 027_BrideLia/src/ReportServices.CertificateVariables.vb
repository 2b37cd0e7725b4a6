' Assembles the full set of certificate report variables for one calibration result. It runs a
' long chain of prepared database commands and collects their rows as RecordObj entries grouped
' under section names such as Calibration.Position or Current.Procedure. GetCertificateVariables
' first reads history-side data keyed by the result's repeat and event codes, with an exclude list
' loaded for the history tables. It then reloads that list for the live tables and reads current
' position, device, function and procedure data. Which sections are read depends on the dummy
' argument, the result's IsAverage flag and the instance fields _bSwitch, _bScale and
' _bUserDefinedTrFuncPoints. The gathered list is returned as a typed RecordObj array.
Imports ValleRo.RenleRo
Imports ValleRo.Helpers
Imports ValtaRa.Constants
Imports ValleRo.BxData
Imports ValleRo
Imports ValtaRa

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements IReportServices

#Region "various reportvariable-getting functions"


#Region "certificate variables"


    ''' <summary>
    ''' Returns the variables a certificate layout can use for the result in resObj. When dummy is
    ''' True, most optional sections are read whatever the switch, scale and average settings are,
    ''' and the same flag is passed to each field reader. userId is used at the very end only, by
    ''' getSystemData. Records are appended in the order they are read, so the history
    ''' (Calibration.*) sections come before the Current.* sections in the returned array.
    ''' </summary>
    Public Function GetCertificateVariables(ByVal userId As String, ByVal dataConnection As IDataConnection, ByVal resObj As RenleRo.Result, ByVal dummy As Boolean) As BxData.RecordObj() Implements IReportServices.GetCertificateVariables
        ' Collects RecordObj entries from every reader and helper; it is turned into a typed array
        ' only on return.
        Dim reportVariables As New ArrayList
        ' Field names handed to every ReadFieldsFromDataset and ReadEntityFieldsFromDataset call.
        ' It is loaded twice: first for the history tables, then for the current tables.
        Dim excludeVariables As New ArrayList

        'get position variables from Calibration.Position. If the result is calibrated with both devices/functions the instrument code of the as found device/function should be used if dataset as found.
        'If the result is calibrated with just one position/function(=switch point calibration) the instrument code displayed in the certificate is that of the existing position/function and should be displayed both if dataset is as found or as left.
        'The instrument code of the as left is always displayed.
        cmdSelectExcludeVars.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' The exclude query takes twelve table-name parameters, TABLENAME through TABLENAME11. In
        ' this first load the first five get DBNull and the seven history table names fill the
        ' rest. The reload further down uses the opposite split.
        cmdSelectExcludeVars.Parameters("TABLENAME").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME1").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME2").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME3").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME4").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME5").Value = "POSITIONHISTORY"
        cmdSelectExcludeVars.Parameters("TABLENAME6").Value = "DEVICEHISTORY"
        cmdSelectExcludeVars.Parameters("TABLENAME7").Value = "EVENTHISTORY"
        cmdSelectExcludeVars.Parameters("TABLENAME8").Value = "CALREPEATHISTORY"
        cmdSelectExcludeVars.Parameters("TABLENAME9").Value = "ENTITYHISTORY"
        cmdSelectExcludeVars.Parameters("TABLENAME10").Value = "CALPROCEDUREHISTORY"
        cmdSelectExcludeVars.Parameters("TABLENAME11").Value = "FUNCHISTORY"
        ' ReadExcludeVars turns the reader into the list used by every Calibration.* read that
        ' follows, until the list is reloaded after the nominal points.
        excludeVariables = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))
        cmdSelResHisPosition.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' Every history query here is keyed by the result's RepeatCode through its CODE parameter.
        cmdSelResHisPosition.Parameters("CODE").Value = resObj.RepeatCode
        reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Position", cmdSelResHisPosition.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        ' History document links are looked up by the event code, with a ParentTypes value naming
        ' the history table. The Current.* links further down use the codes returned by
        ' GetInstrumentCodesByRepeatCode instead.
        reportVariables.AddRange(GetDocumentLinks(resObj.EventCode, ParentTypes.POSITIONHISTORY, "Calibration.Position", dataConnection))
        cmdSelResHisDevice.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisDevice.Parameters("CODE").Value = resObj.RepeatCode
        reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Device", cmdSelResHisDevice.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        reportVariables.AddRange(GetDocumentLinks(resObj.EventCode, ParentTypes.DEVICEHISTORY, "Calibration.Device", dataConnection))

        ' Event history and signature history both land in the Calibration.Results section, so
        ' their fields share one prefix in the output.
        cmdSelResHisEvent.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisEvent.Parameters("CODE").Value = resObj.RepeatCode
        reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        cmdSelResHisSignature.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisSignature.Parameters("CODE").Value = resObj.RepeatCode
        reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisSignature.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        reportVariables.AddRange(GetDocumentLinks(resObj.EventCode, ParentTypes.EVENTHISTORY, "Calibration.Results", dataConnection))
        ' Regular test points are read when neither _bSwitch nor _bScale is set, or whenever dummy
        ' is True. Averaged results query by event code and AsFound; single results query by
        ' repeat code. Both feed GetMaxUncertaintyForRegularPoints. Example: with _bSwitch False,
        ' _bScale False and dummy False, Not (False Or False) is True, so regular points are read.
        If dummy Or Not (_bSwitch Or _bScale) Then
            If resObj.IsAverage Then
                cmdGetAverageTestpointsByEventCode.Connection = dataConnection.DbConnection
                cmdGetAverageTestpointsByEventCode.Parameters("EVENTCODE").Value = resObj.EventCode
                cmdGetAverageTestpointsByEventCode.Parameters("ASFOUND").Value = resObj.AsFound
                reportVariables.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetAverageTestpointsByEventCode.ExecuteReader(CommandBehavior.SingleResult)))
            Else
                cmdGetTestPointsByRepeatCode.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetTestPointsByRepeatCode.Parameters("REPEATCODE").Value = resObj.RepeatCode
                reportVariables.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetTestPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
            End If
        End If
        ' Switch points follow the same pattern as the regular-point branch: by event code and
        ' AsFound for averages, otherwise by repeat code, summarised by
        ' GetMaxUncertaintyForSwitchPoints. A result with _bSwitch set reads these and skips the
        ' regular block above unless dummy is set.
        If dummy Or _bSwitch Then
            If resObj.IsAverage Then
                cmdGetAverageSwitchpointsByEventCode.Connection = dataConnection.DbConnection
                cmdGetAverageSwitchpointsByEventCode.Parameters("EVENTCODE").Value = resObj.EventCode
                cmdGetAverageSwitchpointsByEventCode.Parameters("ASFOUND").Value = resObj.AsFound
                reportVariables.AddRange(GetMaxUncertaintyForSwitchPoints(cmdGetAverageSwitchpointsByEventCode.ExecuteReader(CommandBehavior.SingleResult)))
            Else
                cmdGetSwitchPointsByRepeatCode.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetSwitchPointsByRepeatCode.Parameters("REPEATCODE").Value = resObj.RepeatCode
                reportVariables.AddRange(GetMaxUncertaintyForSwitchPoints(cmdGetSwitchPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
            End If
        End If
        ' Scale points are read only when _bScale is set; dummy does not force this block. The
        ' rows go through the same GetMaxUncertaintyForRegularPoints helper as regular points.
        If _bScale Then
            cmdGetScalePointsByRepeatCode.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetScalePointsByRepeatCode.Parameters("REPEATCODE").Value = resObj.RepeatCode
            reportVariables.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetScalePointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
        End If
        ' Repeat-level history is read for non-average results, and for switch results even when
        ' they are averaged. Example: IsAverage True, _bSwitch False and dummy False make all
        ' three terms False, so an averaged regular result gets no calrepeat fields here; its
        ' averaged fields come from the IsAverage block further down.
        If dummy Or Not resObj.IsAverage Or _bSwitch Then
            cmdSelResHisCalrepeat.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisCalrepeat.Parameters("CODE").Value = resObj.RepeatCode
            reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisCalrepeat.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End If
        ' These reads are all keyed on one repeat code, and averaged results skip the whole block
        ' unless dummy is set.
        If dummy Or Not resObj.IsAverage Then
            ' Regular calibrations read the input and output calibration fields, each followed by
            ' its reference instruments. The Boolean passed to
            ' GetRegularReferencesForCertificateVariables (True for input, False for output)
            ' matches the second argument of ReferenceVariables, and the first argument is False
            ' for regular references.
            If dummy Or Not _bSwitch Then
                cmdSelResRegInputCalib.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResRegInputCalib.Parameters("CODE").Value = resObj.RepeatCode
                reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegInputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                Dim referencesinput As ArrayList = GetRegularReferencesForCertificateVariables(resObj.RepeatCode, True, dataConnection)
                reportVariables.AddRange(ReferenceVariables(False, True, referencesinput))
                cmdSelResRegOutputCalib.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResRegOutputCalib.Parameters("CODE").Value = resObj.RepeatCode
                reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegOutputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                Dim referencesoutput As ArrayList = GetRegularReferencesForCertificateVariables(resObj.RepeatCode, False, dataConnection)
                reportVariables.AddRange(ReferenceVariables(False, False, referencesoutput))
            End If
            ' Switch calibrations read set and reset fields in the same pattern, with True as the
            ' first ReferenceVariables argument. The locals reuse the names from the block above,
            ' which compiles because each If block has its own scope.
            If dummy Or _bSwitch Then
                cmdSelResSwiSetCalib.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResSwiSetCalib.Parameters("CODE").Value = resObj.RepeatCode
                reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiSetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                Dim referencesinput As ArrayList = GetSwitchReferencesForCertificateVariables(resObj.RepeatCode, True, dataConnection)
                reportVariables.AddRange(ReferenceVariables(True, True, referencesinput))
                cmdSelResSwiResetCalib.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResSwiResetCalib.Parameters("CODE").Value = resObj.RepeatCode
                reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiResetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                Dim referencesoutput As ArrayList = GetSwitchReferencesForCertificateVariables(resObj.RepeatCode, False, dataConnection)
                reportVariables.AddRange(ReferenceVariables(True, False, referencesoutput))
            End If
            ' Scale results add the weight fields followed by the weight sets returned by
            ' GetAllUsedWeightSets for this result.
            If dummy Or _bScale Then
                cmdSelResScaWeights.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResScaWeights.Parameters("CODE").Value = resObj.RepeatCode
                reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResScaWeights.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                reportVariables.AddRange(GetAllUsedWeightSets(resObj, dataConnection))
            End If
        End If
        cmdSelResHisRepeatEntity.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisRepeatEntity.Parameters("CODE").Value = resObj.RepeatCode
        ' TestIfDataExist uses up one execution of the repeat-level entity query, so the command
        ' is executed a second time to read the fields. When no repeat-level row exists, the code
        ' falls back to cmdSelResHisEntity with the same repeat code. Calibration.Results
        ' therefore gets entity fields from one of the two queries, not both.
        If TestIfDataExist(cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult)) Then
            reportVariables.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        Else
            cmdSelResHisEntity.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisEntity.Parameters("CODE").Value = resObj.RepeatCode
            reportVariables.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End If
        ' Average result fields are read for averaged results, or whenever dummy is True, keyed by
        ' event code and AsFound rather than repeat code. Helpers.IsOracle chooses between two
        ' variants of the same query.
        If dummy Or resObj.IsAverage Then
            If Helpers.IsOracle Then
                cmdSelResAverageOracle.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResAverageOracle.Parameters("EVENTCODE").Value = resObj.EventCode
                cmdSelResAverageOracle.Parameters("ASFOUND").Value = resObj.AsFound
                reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResAverageOracle.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            Else
                cmdSelResAverage.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResAverage.Parameters("EVENTCODE").Value = resObj.EventCode
                cmdSelResAverage.Parameters("ASFOUND").Value = resObj.AsFound
                reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResAverage.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            End If
        End If

        ' The entity query from the fallback above runs again, this time under the
        ' Calibration.Function prefix, so the same entity fields can appear in two sections.
        cmdSelResHisEntity.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisEntity.Parameters("CODE").Value = resObj.RepeatCode
        reportVariables.AddRange(ReadEntityFieldsFromDataset("Calibration.Function", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        cmdSelResHisFunction.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisFunction.Parameters("CODE").Value = resObj.RepeatCode
        reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Function", cmdSelResHisFunction.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        reportVariables.AddRange(GetDocumentLinks(resObj.EventCode, ParentTypes.FUNCHISTORY, "Calibration.Function", dataConnection))
        cmdSelResHisProcedure.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisProcedure.Parameters("CODE").Value = resObj.RepeatCode
        ' Procedure history fields. The REJECTIFERROR entry added next is a fixed empty-string
        ' record, not a database read.
        reportVariables.AddRange(ReadFieldsFromDataset("Calibration.Procedure", cmdSelResHisProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        'add rejectiferror value:
        reportVariables.Add(New BxData.RecordObj("Calibration.Procedure", "REJECTIFERROR", GetType(System.String), "", 1))
        ' GetNumberOfPoints builds the Calibration.Procedure point variables from the calibration
        ' point rows of this repeat.
        cmdSelResHisCalPoints.Connection = dataConnection.DbConnection
        cmdSelResHisCalPoints.Parameters("CODE").Value = resObj.RepeatCode
        reportVariables.AddRange(GetNumberOfPoints("Calibration.Procedure", cmdSelResHisCalPoints.ExecuteReader(CommandBehavior.SingleResult)))
        reportVariables.AddRange(GetDocumentLinks(resObj.EventCode, ParentTypes.CALPROCEDUREHISTORY, "Calibration.Procedure", dataConnection))
        ' GetEventClass is called with the event code, and any return value is discarded here.
        GetEventClass(dataConnection, resObj.EventCode)

        ' With user-defined transfer function points, the nominal points come from the
        ' user-defined point query, combined with one nominal value and the input and output
        ' spans. Otherwise, plain input and output nominal points are read using the history
        ' slope.
        If _bUserDefinedTrFuncPoints Then
            'it might be that nominalvalue=CHAR instead of FLOAT, i.e. "Completed"
            Dim bSignalpoints As Boolean
            ' This first output-role read only fetches OUTPUTPOINTS from the first row.
            ' bSignalpoints stays False when there is no row or the column is null.
            cmdSelResHisNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisNominalPoints.Parameters("CODE").Value = resObj.RepeatCode
            cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
            Dim reader1 As IDataReader = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
            If reader1.Read Then 'in a forward only reader we only take the first line
                If Not IsDBNull(reader1("OUTPUTPOINTS")) Then
                    bSignalpoints = CType(reader1("OUTPUTPOINTS"), Boolean)
                End If
                ' The reader is drained and then closed so the same command and connection can be
                ' executed again just below.
                While reader1.Read
                    'read empty rest of reader
                End While
            End If
            If Not reader1.IsClosed Then reader1.Close()

            Dim nominalvalue As String
            ' Without signal points the input-role nominal points are used, otherwise the output
            ' role. Only the first record GetNominalPoints returns is kept, converted to a string,
            ' and 0 is passed as the slope argument.
            If (Not bSignalpoints) Then
                cmdSelResHisNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResHisNominalPoints.Parameters("CODE").Value = resObj.RepeatCode
                cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                nominalvalue = CType(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), BxData.RecordObj).Value.ToString()
            Else
                cmdSelResHisNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResHisNominalPoints.Parameters("CODE").Value = resObj.RepeatCode
                cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
                nominalvalue = CType(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), BxData.RecordObj).Value.ToString()
            End If

            ' Both Range objects start empty and are passed to GetRangesByRepeatCode before being
            ' handed to GetUserDefinedNominalPoints.
            Dim inputspan, outputspan As Range
            inputspan = New Range()
            outputspan = New Range()
            GetRangesByRepeatCode(resObj.RepeatCode, dataConnection.DbConnection, inputspan, outputspan)
            cmdSelResHisUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
            cmdSelResHisUserDefinedTrFuncPoints.Parameters("CODE").Value = resObj.RepeatCode
            ' GetUserDefinedNominalPoints receives the user-defined point rows together with
            ' nominalvalue, the signal-point flag and both spans.
            reportVariables.AddRange(GetUserDefinedNominalPoints("Calibration.Procedure", cmdSelResHisUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), nominalvalue, bSignalpoints, inputspan, outputspan))
        Else
            ' The slope from GetResHisSlope is used for both the input and output nominal point
            ' reads. The command is bound and parameterised again for each role.
            Dim dAsFoundSlope As Double = GetResHisSlope(dataConnection, resObj.RepeatCode)
            cmdSelResHisNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisNominalPoints.Parameters("CODE").Value = resObj.RepeatCode
            cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
            ' GetNominalPoints gets True with the Input role and False with the Output role, so
            ' its Boolean follows the entity role requested.
            reportVariables.AddRange(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dAsFoundSlope))
            cmdSelResHisNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisNominalPoints.Parameters("CODE").Value = resObj.RepeatCode
            cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
            reportVariables.AddRange(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dAsFoundSlope))
        End If

        ' The exclude list is cleared and reloaded with the five current table names, with the
        ' history slots nulled. From here on, the Current.* reads and getSystemData use the list
        ' loaded for the live table names.
        excludeVariables.Clear()
        cmdSelectExcludeVars.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectExcludeVars.Parameters("TABLENAME").Value = "POSITION"
        cmdSelectExcludeVars.Parameters("TABLENAME1").Value = "DEVICE"
        cmdSelectExcludeVars.Parameters("TABLENAME2").Value = "FUNC"
        cmdSelectExcludeVars.Parameters("TABLENAME3").Value = "ENTITY"
        cmdSelectExcludeVars.Parameters("TABLENAME4").Value = "CALPROCEDURE"
        cmdSelectExcludeVars.Parameters("TABLENAME5").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME6").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME7").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME8").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME9").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME10").Value = DBNull.Value
        cmdSelectExcludeVars.Parameters("TABLENAME11").Value = DBNull.Value
        excludeVariables = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))

        Dim instrCodes As InstrumentCodes
        ' These instrument codes supply the keys for the Current.* document links: PosCode,
        ' DevCode, and the position or device function and procedure codes.
        instrCodes = GetInstrumentCodesByRepeatCode(resObj.RepeatCode, dataConnection.DbConnection)

        cmdSelResCurPosition.Connection = dataConnection.DbConnection
        cmdSelResCurPosition.Parameters("CODE").Value = resObj.RepeatCode
        ' Current position fields are read with the live-table exclude list.
        reportVariables.AddRange(ReadFieldsFromDataset("Current.Position", cmdSelResCurPosition.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        reportVariables.AddRange(GetDocumentLinks(instrCodes.PosCode, ParentTypes.POSITION, "Current.Position", dataConnection))

        cmdGetPlantCode.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdGetPlantCode.Parameters("CODE").Value = resObj.RepeatCode
        ' The plant code query runs with SingleRow. GetPlantStructure also receives the raw
        ' connection and the instance separator _sPlantSeparator.
        reportVariables.AddRange(GetPlantStructure("Current.Position", _sPlantSeparator, cmdGetPlantCode.ExecuteReader(CommandBehavior.SingleRow), dataConnection.DbConnection))
        ' get device variables but mind the as found option 
        cmdSelResCurDevice.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResCurDevice.Parameters("CODE").Value = resObj.RepeatCode
        ' Current device fields, followed by links keyed by the device code.
        reportVariables.AddRange(ReadFieldsFromDataset("Current.Device", cmdSelResCurDevice.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        reportVariables.AddRange(GetDocumentLinks(instrCodes.DevCode, ParentTypes.DEVICE, "Current.Device", dataConnection))

        ' funccode stays 0 if the event lookup finds no row or a null column, and that value is
        ' then passed on to the joint lookup.
        Dim funccode As Integer = 0
        cmdSelResCurPosFunction.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResCurPosFunction.Parameters("CODE").Value = resObj.RepeatCode
        ' Whether a current position-function row exists for the repeat decides the path:
        ' position/function data if it does, device/function data otherwise. The existence check
        ' uses up one execution, so the read below executes the command again.
        If TestIfDataExist(cmdSelResCurPosFunction.ExecuteReader(CommandBehavior.SingleResult)) Then
            'it's possible you are calibrating a single device
            reportVariables.AddRange(ReadFieldsFromDataset("Current.Function", cmdSelResCurPosFunction.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            cmdSelResCurPosFuncEntity.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResCurPosFuncEntity.Parameters("CODE").Value = resObj.RepeatCode
            ' Entity fields of the current position function share the Current.Function prefix
            ' with its plain fields.
            reportVariables.AddRange(ReadEntityFieldsFromDataset("Current.Function", cmdSelResCurPosFuncEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            reportVariables.AddRange(GetDocumentLinks(instrCodes.PosFuncCode, ParentTypes.FUNC, "Current.Function", dataConnection))

            cmdSelResCurPosFuncProcedure.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResCurPosFuncProcedure.Parameters("CODE").Value = resObj.RepeatCode
            reportVariables.AddRange(ReadFieldsFromDataset("Current.Procedure", cmdSelResCurPosFuncProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            'add rejectiferror value:
            reportVariables.Add(New BxData.RecordObj("Current.Procedure", "REJECTIFERROR", GetType(System.String), "", 1))

            cmdSelResCurPosFuncProcedurePoints.Connection = dataConnection.DbConnection
            cmdSelResCurPosFuncProcedurePoints.Parameters("CODE").Value = resObj.RepeatCode
            ' Current procedure point variables come from the position-function procedure points
            ' query.
            reportVariables.AddRange(GetNumberOfPoints("Current.Procedure", cmdSelResCurPosFuncProcedurePoints.ExecuteReader(CommandBehavior.SingleResult)))
            reportVariables.AddRange(GetDocumentLinks(instrCodes.PosFuncProcCode, ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))

            'get the current nominal points, also if they are not yet filled in cal procedure current!!!!
            'Note: at this moment we want to calibrate a device/function thru the connected position/function
            'also: get the function indication from the event and not from the calibration current function table
            cmdSelFuncCodeByEventCode.Connection = dataConnection.DbConnection
            cmdSelFuncCodeByEventCode.Parameters("EVENTCODE").Value = resObj.EventCode
            Dim reader As IDataReader = cmdSelFuncCodeByEventCode.ExecuteReader(CommandBehavior.SingleResult)
            ' Only the first row is read here, and the reader is closed without being drained.
            If reader.Read Then
                If Not IsDBNull(reader("POSFUNCCODE")) Then funccode = CType(reader("POSFUNCCODE"), Integer)
            End If
            If Not reader.IsClosed Then reader.Close()

            ' The returned joint's PosCode and PosFuncCode key every current procedure query
            ' below, as well as the check list lookup.
            Dim PosJoint As JointObj = GetPosJointByFuncCode(dataConnection, funccode)

            'check if current procedure is a uertdef curve and if points are available, if not take signal points, dtp 2818 for notes
            Dim TrFuncType As TrFunTypes
            ' The transfer function type of the current position function decides between
            ' user-defined points and regular nominal points with a slope.
            TrFuncType = GetCurTransferFunction(dataConnection, PosJoint.PosFuncCode)
            If TrFuncType = TrFunTypes.UserDefined Then
                Dim bSignalpoints As Boolean
                cmdGetPosCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = PosJoint.PosCode
                cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = PosJoint.PosFuncCode
                cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
                ' The reader variable from the event lookup is reused for each later query once
                ' the previous reader is closed.
                reader = cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
                If reader.Read Then 'in a forward only reader we only take the first line
                    If Not IsDBNull(reader("OUTPUTPOINTS")) Then
                        bSignalpoints = CType(reader("OUTPUTPOINTS"), Boolean)
                    End If
                    While reader.Read
                        'read empty rest of reader
                    End While
                End If
                If Not reader.IsClosed Then reader.Close()

                Dim nominalvalue As String

                ' Same choice as in the history branch: the Input role unless signal points are
                ' set, with only the first record kept as a string.
                If (Not bSignalpoints) Then
                    cmdGetPosCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = PosJoint.PosCode
                    cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = PosJoint.PosFuncCode
                    cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                    nominalvalue = CType(GetNominalPoints("Current.Procedure", True, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), BxData.RecordObj).Value.ToString()
                Else
                    cmdGetPosCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = PosJoint.PosCode
                    cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = PosJoint.PosFuncCode
                    cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
                    nominalvalue = CType(GetNominalPoints("Current.Procedure", False, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), BxData.RecordObj).Value.ToString()
                End If

                ' Unlike the history branch, the spans are read directly from
                ' INPUTRANGE0/INPUTRANGE100 and OUTPUTRANGE0/OUTPUTRANGE100 and parsed from
                ' strings into Value with away-from-zero rounding. A null column leaves that end
                ' of the Range as New created it.
                Dim inputspan As New Range
                Dim outputspan As New Range
                cmdSelCurFunctionSpanByFuncCode.Connection = dataConnection.DbConnection
                cmdSelCurFunctionSpanByFuncCode.Parameters("FUNCCODE").Value = PosJoint.PosFuncCode
                reader = cmdSelCurFunctionSpanByFuncCode.ExecuteReader(CommandBehavior.SingleResult)
                If reader.Read Then 'in a forward only reader we only take the first line
                    If Not IsDBNull(reader("INPUTRANGE0")) Then inputspan.Low = New Value(CType(reader("INPUTRANGE0"), String), Value.UseAwayFromZeroRounding)
                    If Not IsDBNull(reader("INPUTRANGE100")) Then inputspan.High = New Value(CType(reader("INPUTRANGE100"), String), Value.UseAwayFromZeroRounding)
                    If Not IsDBNull(reader("OUTPUTRANGE0")) Then outputspan.Low = New Value(CType(reader("OUTPUTRANGE0"), String), Value.UseAwayFromZeroRounding)
                    If Not IsDBNull(reader("OUTPUTRANGE100")) Then outputspan.High = New Value(CType(reader("OUTPUTRANGE100"), String), Value.UseAwayFromZeroRounding)
                End If
                If Not reader.IsClosed Then reader.Close()

                cmdGetCurUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
                cmdGetCurUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = PosJoint.PosFuncCode

                ' The user-defined points of the current position function are combined with the
                ' nominal value, the signal-point flag and the spans read just above.
                reportVariables.AddRange(GetUserDefinedNominalPoints("Current.Procedure", cmdGetCurUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), nominalvalue, bSignalpoints, inputspan, outputspan))
            Else
                ' For other transfer function types, GetCurPosSlope supplies one slope for both
                ' the input and output nominal point reads.
                Dim dCalProcSlope As Double = GetCurPosSlope(dataConnection, PosJoint.PosCode, PosJoint.PosFuncCode)
                cmdGetPosCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = PosJoint.PosCode
                cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = PosJoint.PosFuncCode
                cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                reportVariables.AddRange(GetNominalPoints("Current.Procedure", True, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dCalProcSlope))
                cmdGetPosCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = PosJoint.PosCode
                cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = PosJoint.PosFuncCode
                cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
                ' The output-role read uses the same command with only ENTITYROLECODE changed.
                reportVariables.AddRange(GetNominalPoints("Current.Procedure", False, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dCalProcSlope))
            End If

            ' GetRecommendedCalibrators and GetCheckListVariables each take the list and return
            ' the list to continue with, so reportVariables is reassigned rather than appended to.
            ' This call passes True where the device path passes False.
            reportVariables = GetRecommendedCalibrators(reportVariables, 0, resObj.RepeatCode, True, dataConnection)
            reportVariables = GetCheckListVariables(reportVariables, dataConnection, PosJoint.PosFuncCode, resObj.RepeatCode)
        Else 'if not the calibration is a device calibration
            ' The device path follows the same steps as the position path, using the Dev*
            ' commands, the device function and procedure codes for links, and the DEVFUNCCODE
            ' column of the event lookup.
            cmdSelResCurDevFunction.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResCurDevFunction.Parameters("CODE").Value = resObj.RepeatCode
            reportVariables.AddRange(ReadFieldsFromDataset("Current.Function", cmdSelResCurDevFunction.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            cmdSelResCurDevFuncEntity.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResCurDevFuncEntity.Parameters("CODE").Value = resObj.RepeatCode
            ' Entity fields of the current device function are read with the same live-table
            ' exclude list.
            reportVariables.AddRange(ReadEntityFieldsFromDataset("Current.Function", cmdSelResCurDevFuncEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            reportVariables.AddRange(GetDocumentLinks(instrCodes.DevFuncCode, ParentTypes.FUNC, "Current.Function", dataConnection))

            cmdSelResCurDevFuncProcedure.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResCurDevFuncProcedure.Parameters("CODE").Value = resObj.RepeatCode
            reportVariables.AddRange(ReadFieldsFromDataset("Current.Procedure", cmdSelResCurDevFuncProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            'add rejectiferror value:
            reportVariables.Add(New BxData.RecordObj("Current.Procedure", "REJECTIFERROR", GetType(System.String), "", 1))

            cmdSelResCurDevFuncProcedurePoints.Connection = dataConnection.DbConnection
            cmdSelResCurDevFuncProcedurePoints.Parameters("CODE").Value = resObj.RepeatCode
            reportVariables.AddRange(GetNumberOfPoints("Current.Procedure", cmdSelResCurDevFuncProcedurePoints.ExecuteReader(CommandBehavior.SingleResult)))
            ' Device procedure document links are keyed by DevFuncProcCode from the instrument
            ' codes.
            reportVariables.AddRange(GetDocumentLinks(instrCodes.DevFuncProcCode, ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))

            'get the current nominal points, also if they are not yet filled in cal procedure current!!!!
            'Note: at this moment we want to calibrate a position/function thru the connected device/function
            cmdSelFuncCodeByEventCode.Connection = dataConnection.DbConnection
            cmdSelFuncCodeByEventCode.Parameters("EVENTCODE").Value = resObj.EventCode
            Dim reader As IDataReader = cmdSelFuncCodeByEventCode.ExecuteReader(CommandBehavior.SingleResult)
            If reader.Read Then
                ' funccode was set to 0 before the branch, so it stays 0 here when DEVFUNCCODE is
                ' missing.
                If Not IsDBNull(reader("DEVFUNCCODE")) Then funccode = CType(reader("DEVFUNCCODE"), Integer)
            End If
            If Not reader.IsClosed Then reader.Close()

            ' DevCode and DevFuncCode from this joint key every device-side current query below,
            ' as well as the check list lookup.
            Dim DevJoint As JointObj = GetDevJointByFuncCode(dataConnection, funccode)

            'check if current procedure is a uertdef curve and if points are available, if not take signal points, dtp 2818 for notes
            Dim TrFuncType As TrFunTypes
            ' Same transfer function decision as on the position path, applied to the device
            ' function.
            TrFuncType = GetCurTransferFunction(dataConnection, DevJoint.DevFuncCode)
            If TrFuncType = TrFunTypes.UserDefined Then
                Dim bSignalpoints As Boolean
                cmdGetDevCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = DevJoint.DevCode
                cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = DevJoint.DevFuncCode
                cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
                reader = cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
                ' Only OUTPUTPOINTS from the first row is used; the remaining rows are drained
                ' before closing so the command can run again.
                If reader.Read Then 'in a forward only reader we only take the first line
                    If Not IsDBNull(reader("OUTPUTPOINTS")) Then
                        bSignalpoints = CType(reader("OUTPUTPOINTS"), Boolean)
                    End If
                    While reader.Read
                        'read empty rest of reader
                    End While
                End If
                If Not reader.IsClosed Then reader.Close()

                Dim nominalvalue As String
                ' The Input role is used unless signal points are set; only the first returned
                ' record is kept, converted to a string.
                If (Not bSignalpoints) Then
                    cmdGetDevCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = DevJoint.DevCode
                    cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = DevJoint.DevFuncCode
                    cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                    nominalvalue = CType(GetNominalPoints("Current.Procedure", True, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), BxData.RecordObj).Value.ToString()
                Else
                    cmdGetDevCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = DevJoint.DevCode
                    cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = DevJoint.DevFuncCode
                    cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
                    nominalvalue = CType(GetNominalPoints("Current.Procedure", False, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), BxData.RecordObj).Value.ToString()
                End If

                Dim inputspan As New Range
                Dim outputspan As New Range
                ' The span query is shared with the position path; only the function code
                ' parameter differs.
                cmdSelCurFunctionSpanByFuncCode.Connection = dataConnection.DbConnection
                cmdSelCurFunctionSpanByFuncCode.Parameters("FUNCCODE").Value = DevJoint.DevFuncCode
                reader = cmdSelCurFunctionSpanByFuncCode.ExecuteReader(CommandBehavior.SingleResult)
                If reader.Read Then 'in a forward only reader we only take the first line
                    If Not IsDBNull(reader("INPUTRANGE0")) Then inputspan.Low = New Value(CType(reader("INPUTRANGE0"), String), Value.UseAwayFromZeroRounding)
                    If Not IsDBNull(reader("INPUTRANGE100")) Then inputspan.High = New Value(CType(reader("INPUTRANGE100"), String), Value.UseAwayFromZeroRounding)
                    If Not IsDBNull(reader("OUTPUTRANGE0")) Then outputspan.Low = New Value(CType(reader("OUTPUTRANGE0"), String), Value.UseAwayFromZeroRounding)
                    If Not IsDBNull(reader("OUTPUTRANGE100")) Then outputspan.High = New Value(CType(reader("OUTPUTRANGE100"), String), Value.UseAwayFromZeroRounding)
                End If
                If Not reader.IsClosed Then reader.Close()

                cmdGetCurUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
                cmdGetCurUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = DevJoint.DevFuncCode

                ' The result is built from the device function's user-defined points, using the
                ' spans and nominal value gathered just above.
                reportVariables.AddRange(GetUserDefinedNominalPoints("Current.Procedure", cmdGetCurUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), nominalvalue, bSignalpoints, inputspan, outputspan))
            Else
                ' GetCurDevSlope takes the place of GetCurPosSlope for the device side, with one
                ' slope used for both roles.
                Dim dCalProcSlope As Double = GetCurDevSlope(dataConnection, DevJoint.DevCode, DevJoint.DevFuncCode)
                cmdGetDevCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = DevJoint.DevCode
                cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = DevJoint.DevFuncCode
                cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                reportVariables.AddRange(GetNominalPoints("Current.Procedure", True, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dCalProcSlope))
                cmdGetDevCurNominalPoints.talbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = DevJoint.DevCode
                cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = DevJoint.DevFuncCode
                cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
                reportVariables.AddRange(GetNominalPoints("Current.Procedure", False, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dCalProcSlope))

            End If
            ' The device path passes False here where the position path passes True, and the check
            ' list is keyed by the device function code.
            reportVariables = GetRecommendedCalibrators(reportVariables, 0, resObj.RepeatCode, False, dataConnection)
            reportVariables = GetCheckListVariables(reportVariables, dataConnection, DevJoint.DevFuncCode, resObj.RepeatCode)
        End If

        'various di in current is not stored but can be deducted from history tables or from main tables and is used in the procedcalibration screenlayout
        'but only if the result is not yet calculated!!!! exlude the alarmoveride variables again
        reportVariables = getSystemData(reportVariables, userId, dataConnection, dummy, excludeVariables)

        ' ToArray with the element type builds a RecordObj array, which is then cast to the
        ' declared return type. Every entry in the list must be a RecordObj for ToArray(Type) to
        ' succeed.
        Return CType(reportVariables.ToArray(GetType(BxData.RecordObj)), BxData.RecordObj())
    End Function
#End Region

#End Region

End Class
