' Builds the full set of report variables for one device calibration repeat and returns them as an
' array of RecordObj. GetDevReportVariables runs a long, fixed sequence of database commands held
' as fields of the partial ReportServices class. Each reader's rows are turned into records under
' a group prefix, and all of them are appended to one ArrayList. Historical "Calibration.*" groups
' are keyed mostly by the repeat code. Current "Current.*" groups are keyed by the device,
' position and function codes in Joints. Class flags (_bSwitch, _bScale,
' _bUserDefinedTrFuncPoints) choose which calibration sections run, and a final chain of helpers
' reworks the list before it is converted.
Imports ValleRo

Partial Public Class ReportServices
  Inherits ComponentModel.Component
  Implements IReportServices

#Region "Get data used in report"

#Region " Get device report variables "
  ''' <summary>
  ''' The dummy flag is OR-ed into every conditional section below, so a dummy call collects the
  ''' regular, switch, scale, average and repeat groups all together, whatever the flags and
  ''' IsAverage say. A normal call takes only the branches that match the event. recobjs is the
  ''' single accumulator; helpers further down receive it and return a replacement list.
  ''' </summary>
  Public Function GetDevReportVariables(ByVal userId As String, ByVal dataConnection As IDataConnection, ByVal Joints As ValleRo.BxData.JointObj, ByVal repeatObj As ValleRo.RenleRo.Result, ByVal testPointCode As Integer, ByVal nominalTestPointCode As Integer, ByVal dummy As Boolean, ByVal includeTestPoints As Boolean) As ValleRo.BxData.RecordObj() _
  Implements ValleRo.IReportServices.GetDevReportVariables
    Dim recobjs As New ArrayList
    Dim excludeVariables As New ArrayList
    ' This runs before any of the class flags _bSwitch, _bScale and _bUserDefinedTrFuncPoints are
    ' read further down. None of those flags is assigned in this method.
    SetEventClass(dataConnection, repeatObj.RepeatCode, Joints.DevFuncCode)

    '********************************************
    '* read from Function, Device and Position  *
    '*   Calibration information (Historical)   *
    '********************************************
    cmdSelectExcludeVars.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    ' Twelve table names are bound to TABLENAME through TABLENAME11 of the exclusion query,
    ' covering the current tables and their history counterparts.
    cmdSelectExcludeVars.Parameters("TABLENAME").Value = "POSITION"
    cmdSelectExcludeVars.Parameters("TABLENAME1").Value = "DEVICE"
    cmdSelectExcludeVars.Parameters("TABLENAME2").Value = "FUNC"
    cmdSelectExcludeVars.Parameters("TABLENAME3").Value = "ENTITY"
    cmdSelectExcludeVars.Parameters("TABLENAME4").Value = "CALPROCEDURE"
    cmdSelectExcludeVars.Parameters("TABLENAME5").Value = "POSITIONHISTORY"
    cmdSelectExcludeVars.Parameters("TABLENAME6").Value = "DEVICEHISTORY"
    cmdSelectExcludeVars.Parameters("TABLENAME7").Value = "EVENTHISTORY"
    cmdSelectExcludeVars.Parameters("TABLENAME8").Value = "CALREPEATHISTORY"
    cmdSelectExcludeVars.Parameters("TABLENAME9").Value = "ENTITYHISTORY"
    cmdSelectExcludeVars.Parameters("TABLENAME10").Value = "CALPROCEDUREHISTORY"
    cmdSelectExcludeVars.Parameters("TABLENAME11").Value = "FUNCHISTORY"
    ' The exclusion list is read once and then passed to every ReadFieldsFromDataset and
    ' ReadEntityFieldsFromDataset call below, so one list filters every group read by those calls.
    excludeVariables = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))

    ' Two different keys are used from here on. instrCodes.EventCode feeds the document link
    ' lookups and the average queries, while repeatObj.RepeatCode feeds the per-repeat history
    ' queries.
    Dim instrCodes As InstrumentCodes = GetInstrumentCodesByRepeatCode(repeatObj.RepeatCode, dataConnection.DbConnection)

    ' Device Position
    cmdSelResHisPosition.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisPosition.Parameters("CODE").Value = repeatObj.RepeatCode
    ' The first argument is the group prefix the read fields are filed under. Position and device
    ' history share the repeat code key, and their attached document links are looked up by event
    ' code.
    recobjs.AddRange(ReadFieldsFromDataset("Calibration.Position", cmdSelResHisPosition.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    recobjs.AddRange(GetDocumentLinks(instrCodes.EventCode, ValtaRa.Constants.ParentTypes.POSITIONHISTORY, "Calibration.Position", dataConnection))

    ' Calib Device
    cmdSelResHisDevice.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisDevice.Parameters("CODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(ReadFieldsFromDataset("Calibration.Device", cmdSelResHisDevice.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    recobjs.AddRange(GetDocumentLinks(instrCodes.EventCode, ValtaRa.Constants.ParentTypes.DEVICEHISTORY, "Calibration.Device", dataConnection))

    ' Calib Event
    cmdSelResHisEvent.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisEvent.Parameters("CODE").Value = repeatObj.RepeatCode
    ' Event history and signature history both go into the "Calibration.Results" group. Only one
    ' document link lookup, by EVENTHISTORY type, follows the pair.
    recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))

    ' Calib Signature
    cmdSelResHisSignature.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisSignature.Parameters("CODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisSignature.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    recobjs.AddRange(GetDocumentLinks(instrCodes.EventCode, ValtaRa.Constants.ParentTypes.EVENTHISTORY, "Calibration.Results", dataConnection))

    '********************************************
    '* read from  Calibration tables            *
    '*    Test Point                            *
    '*    Regular Input                         *
    '*    Regular Output                        *
    '********************************************
    If dummy Or (_bSwitch = False And _bScale = False) Then
      ' Average events query test points by event code and as-found state. They also skip the
      ' regular input and output calibration rows and their references, which only the per-repeat
      ' path reads.
      If repeatObj.IsAverage Then
        ' This command is bound by setting Connection directly rather than through
        ' TalbedexDbSetDbInfo, as the other average commands here are.
        Me.cmdGetAverageTestpointsByEventCode.Connection = dataConnection.DbConnection
        Me.cmdGetAverageTestpointsByEventCode.Parameters("EVENTCODE").Value = instrCodes.EventCode
        Me.cmdGetAverageTestpointsByEventCode.Parameters("ASFOUND").Value = repeatObj.AsFound

        recobjs.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetAverageTestpointsByEventCode.ExecuteReader(CommandBehavior.SingleResult)))
      Else
        'Test Point
        cmdGetTestPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdGetTestPointsByRepeatCode.Parameters("REPEATCODE").Value = repeatObj.RepeatCode

        recobjs.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetTestPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))

        ' Calib Regular Input
        cmdSelResRegInputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResRegInputCalib.Parameters("CODE").Value = repeatObj.RepeatCode
        recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegInputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        ' The Boolean picks input (True) or output (False) references. In ReferenceVariables the
        ' first argument False marks regular points, as opposed to True for switch points, and the
        ' second argument repeats the input/output choice.
        Dim inputCalibrationCodes As ArrayList = GetRegularReferencesForCertificateVariables(repeatObj.RepeatCode, True, dataConnection)
        recobjs.AddRange(ReferenceVariables(False, True, inputCalibrationCodes))

        ' Calib Regular Output
        cmdSelResRegOutputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResRegOutputCalib.Parameters("CODE").Value = repeatObj.RepeatCode
        recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegOutputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        Dim outputCalibrationCodes As ArrayList = GetRegularReferencesForCertificateVariables(repeatObj.RepeatCode, False, dataConnection)
        recobjs.AddRange(ReferenceVariables(False, False, outputCalibrationCodes))
      End If
    End If

    '********************************************
    '* read from  Calibration tables            *
    '*    Switch Point                          *
    '*    Switch Setting                        *
    '*    Switch Resetting                      *
    '********************************************
    If dummy Or _bSwitch Then
      ' This mirrors the regular block. Averages go by event code plus AsFound, while a single
      ' repeat reads its switch points, then setting and resetting rows, each followed by its
      ' switch references (True for setting, False for resetting).
      If repeatObj.IsAverage Then
        'average Switch Point by event code
        Me.cmdGetAverageSwitchpointsByEventCode.Connection = dataConnection.DbConnection
        Me.cmdGetAverageSwitchpointsByEventCode.Parameters("EVENTCODE").Value = instrCodes.EventCode
        Me.cmdGetAverageSwitchpointsByEventCode.Parameters("ASFOUND").Value = repeatObj.AsFound

        recobjs.AddRange(GetMaxUncertaintyForSwitchPoints(cmdGetAverageSwitchpointsByEventCode.ExecuteReader(CommandBehavior.SingleResult)))
      Else
        ' Switch Point by repeat code
        cmdGetSwitchPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdGetSwitchPointsByRepeatCode.Parameters("REPEATCODE").Value = repeatObj.RepeatCode

        recobjs.AddRange(GetMaxUncertaintyForSwitchPoints(cmdGetSwitchPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))

        ' Calib Switch Setting
        cmdSelResSwiSetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResSwiSetCalib.Parameters("CODE").Value = repeatObj.RepeatCode
        recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiSetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        Dim switchCodes As ArrayList = GetSwitchReferencesForCertificateVariables(repeatObj.RepeatCode, True, dataConnection)
        recobjs.AddRange(ReferenceVariables(True, True, switchCodes))

        ' Calib Switch ReSetting
        cmdSelResSwiResetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResSwiResetCalib.Parameters("CODE").Value = repeatObj.RepeatCode
        recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiResetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        Dim resetSwitchCodes As ArrayList = GetSwitchReferencesForCertificateVariables(repeatObj.RepeatCode, False, dataConnection)
        recobjs.AddRange(ReferenceVariables(True, False, resetSwitchCodes))
      End If
    End If

    '********************************************
    '* read from  Calibration tables            *
    '*    Scale Point                           *
    '********************************************
    If dummy Or _bScale Then
      ' Scale Point by RepeatCode 
      cmdGetScalePointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdGetScalePointsByRepeatCode.Parameters("REPEATCODE").Value = repeatObj.RepeatCode

      recobjs.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetScalePointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))

      recobjs.AddRange(GetAllUsedWeightSets(repeatObj, dataConnection))
    End If

    '********************************************
    '* read from  Calibration tables            *
    '*    Calibration average                   *
    '********************************************
    If dummy Or repeatObj.IsAverage Then
      ' Average event by EventCode
      If ValleRo.Helpers.IsOracle Then
        cmdSelResAverageOracle.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResAverageOracle.Parameters("EVENTCODE").Value = instrCodes.EventCode
        cmdSelResAverageOracle.Parameters("ASFOUND").Value = repeatObj.AsFound
        recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResAverageOracle.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
      Else
        cmdSelResAverage.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResAverage.Parameters("EVENTCODE").Value = instrCodes.EventCode
        cmdSelResAverage.Parameters("ASFOUND").Value = repeatObj.AsFound
        recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResAverage.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
      End If
    End If

    '********************************************
    '* read from  Calibration tables            *
    '*    Calibration repeat                    *
    '********************************************
    If dummy Or repeatObj.IsAverage = False Then
      cmdSelResHisCalrepeat.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdSelResHisCalrepeat.Parameters("CODE").Value = repeatObj.RepeatCode
      recobjs.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisCalrepeat.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    End If

    ' This runs after every calibration result group has been collected, so it sees the whole list
    ' so far. It returns the list that later steps keep appending to.
    recobjs = DefineCalibrationVariablesForReport(dummy, includeTestPoints, repeatObj, testPointCode, nominalTestPointCode, recobjs, excludeVariables, dataConnection)

    ' test points regular
    cmdGetTestPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdGetTestPointsByRepeatCode.Parameters("REPEATCODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(GetStaticRegularPoints(cmdGetTestPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))

    ' test points switch
    cmdGetSwitchPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdGetSwitchPointsByRepeatCode.Parameters("REPEATCODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(GetStaticSwitchPoints(cmdGetSwitchPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))

    ' test points scale
    cmdGetScalePointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdGetScalePointsByRepeatCode.Parameters("REPEATCODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(GetStaticScalePoints(cmdGetScalePointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))

    '********************************************
    '* read from Function and Procedure tables  *
    '*    Function information (Historical)     *
    '*    Procedure information (Historical)    *
    '********************************************
    ' Historical Entity
    cmdSelResHisRepeatEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisRepeatEntity.Parameters("CODE").Value = repeatObj.RepeatCode
    ' The repeat-level entity query is executed twice: once only to test for rows, then again to
    ' read them. If it returns nothing, entity fields come from the plain entity history query
    ' with the same repeat code.
    If TestIfDataExist(cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult)) Then
      recobjs.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    Else
      cmdSelResHisEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdSelResHisEntity.Parameters("CODE").Value = repeatObj.RepeatCode
      recobjs.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    End If

    ' instrument entity
    cmdSelResHisEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisEntity.Parameters("CODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(ReadEntityFieldsFromDataset("Calibration.Function", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))

    ' function
    cmdSelResHisFunction.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisFunction.Parameters("CODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(ReadFieldsFromDataset("Calibration.Function", cmdSelResHisFunction.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    recobjs.AddRange(GetDocumentLinks(instrCodes.EventCode, ValtaRa.Constants.ParentTypes.FUNCHISTORY, "Calibration.Function", dataConnection))
    ' Procedure
    cmdSelResHisProcedure.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisProcedure.Parameters("CODE").Value = repeatObj.RepeatCode
    recobjs.AddRange(ReadFieldsFromDataset("Calibration.Procedure", cmdSelResHisProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    ' A fixed REJECTIFERROR record with an empty String value is appended to the procedure group,
    ' whatever the database holds.
    recobjs.Add(New ValleRo.BxData.RecordObj("Calibration.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))
    recobjs.AddRange(GetDocumentLinks(instrCodes.EventCode, ValtaRa.Constants.ParentTypes.CALPROCEDUREHISTORY, "Calibration.Procedure", dataConnection))

    ' Zero means no event code was found, either because there was no row or because EVENTCODE was
    ' null.
    Dim EventCodeFromEventHis As Integer = 0
    cmdSelResHisEvent.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelResHisEvent.Parameters("CODE").Value = repeatObj.RepeatCode
    Dim readerCmdSelResHisEvent = cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult)
    ' Only the first row's EVENTCODE is used. Any remaining rows are read through and discarded
    ' before the reader is closed.
    If readerCmdSelResHisEvent.Read Then
      If IsDBNull(readerCmdSelResHisEvent("EVENTCODE")) = False Then EventCodeFromEventHis = readerCmdSelResHisEvent("EVENTCODE")
      While readerCmdSelResHisEvent.Read
      End While
    End If
    If readerCmdSelResHisEvent.IsClosed = False Then readerCmdSelResHisEvent.Close()
    ' With no event code in history, the event class is rebuilt from the repeat and function codes
    ' again, as at the start. Otherwise it is loaded directly from the historical event code.
    If EventCodeFromEventHis = 0 Then
      SetEventClass(dataConnection, repeatObj.RepeatCode, Joints.DevFuncCode)
    Else
      GetEventClass(dataConnection, EventCodeFromEventHis)
    End If

    '********************************************
    '* read from Calibration tables             *
    '*    Calibration Function information      *
    '*    Calibration Procedure information     *
    '********************************************

    'nominal test points
    If _bUserDefinedTrFuncPoints Then
      ' OutputPoints stays False when no row is returned or the column is null. That sends the
      ' code into the current-units branch below.
      Dim OutputPoints As Boolean
      cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatObj.RepeatCode
      cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
      Dim readerCmdSelResHisNominalPoints = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
      ' Only the first row's OUTPUTPOINTS decides the unit choice. Any later rows are drained
      ' before the reader is closed.
      If readerCmdSelResHisNominalPoints.Read Then
        If IsDBNull(readerCmdSelResHisNominalPoints("OUTPUTPOINTS")) = False Then OutputPoints = readerCmdSelResHisNominalPoints("OUTPUTPOINTS")
        While readerCmdSelResHisNominalPoints.Read
        End While
      End If

      If readerCmdSelResHisNominalPoints.IsClosed = False Then readerCmdSelResHisNominalPoints.Close()

      ' NominalInput is the Value of the first record GetNominalPoints returns, so the query must
      ' yield at least one point. Current units read the Output role with True; measured units
      ' read the Input role with False.
      Dim NominalInput As String
      If OutputPoints = False Then ' in currents units
        cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatObj.RepeatCode
        cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
        NominalInput = CType(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString
      Else 'OutputPoints = True   ' in measured units
        cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatObj.RepeatCode
        cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
        NominalInput = CType(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString
      End If

      ' The two ranges start as new objects and are passed to GetRangesByRepeatCode before being
      ' handed, with NominalInput and OutputPoints, to GetUserDefinedNominalPoints.
      Dim inputRange = New ValtaRa.Range()
      Dim outputRange = New ValtaRa.Range()
      GetRangesByRepeatCode(repeatObj.RepeatCode, dataConnection.DbConnection, inputRange, outputRange)

      Me.cmdSelResHisUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
      Me.cmdSelResHisUserDefinedTrFuncPoints.Parameters("CODE").Value = repeatObj.RepeatCode
      recobjs.AddRange(GetUserDefinedNominalPoints("Calibration.Procedure", cmdSelResHisUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), NominalInput, OutputPoints, inputRange, outputRange))
    Else
      ' One slope value serves both calls. The input points come from the Output role with the
      ' True flag and the output points from the Input role with False, the same role/flag pairing
      ' as in the user-defined branch.
      Dim Slope As Double = GetResHisSlope(dataConnection, repeatObj.RepeatCode)
      ' nominal points input
      cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatObj.RepeatCode
      cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
      recobjs.AddRange(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), Slope))

      ' nominal points output
      cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatObj.RepeatCode
      cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
      recobjs.AddRange(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), Slope))
    End If
    ' Device
    cmdSelectDevDevice.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    ' From here on, the current groups are keyed by Joints codes instead of the repeat code.
    ' Device and device signature fields both land in "Current.Device", followed by device
    ' document links.
    cmdSelectDevDevice.Parameters("DEVCODE").Value = Joints.DevCode
    recobjs.AddRange(ReadFieldsFromDataset("Current.Device", cmdSelectDevDevice.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))

    ' Device Signature
    cmdSelectDevDeviceSign.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelectDevDeviceSign.Parameters("DEVCODE").Value = Joints.DevCode
    recobjs.AddRange(ReadFieldsFromDataset("Current.Device", cmdSelectDevDeviceSign.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    recobjs.AddRange(GetDocumentLinks(Joints.DevCode, ValtaRa.Constants.ParentTypes.Device, "Current.Device", dataConnection))

    ' Position
    cmdSelectDevPosition.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    ' Position queries need both POSCODE and DEVCODE, and the signature query binds the same pair.
    ' Document links for the position are looked up by position code alone.
    cmdSelectDevPosition.Parameters("POSCODE").Value = Joints.PosCode
    cmdSelectDevPosition.Parameters("DEVCODE").Value = Joints.DevCode
    recobjs.AddRange(ReadFieldsFromDataset("Current.Position", cmdSelectDevPosition.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))

    ' Position Signature
    cmdSelectDevPosSign.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelectDevPosSign.Parameters("POSCODE").Value = Joints.PosCode
    cmdSelectDevPosSign.Parameters("DEVCODE").Value = Joints.DevCode
    recobjs.AddRange(ReadFieldsFromDataset("Current.Position", cmdSelectDevPosSign.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    recobjs.AddRange(GetDocumentLinks(Joints.PosCode, ValtaRa.Constants.ParentTypes.POSITION, "Current.Position", dataConnection))

    ' Get Plant Structure 
    cmdGetDevPosPlantcode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdGetDevPosPlantcode.Parameters("POSCODE").Value = Joints.PosCode
    cmdGetDevPosPlantcode.Parameters("DEVCODE").Value = Joints.DevCode
    ' SingleRow behavior limits the reader to one row. GetPlantStructure joins the plant levels
    ' using _sPlantSeparator and also gets the raw connection.
    recobjs.AddRange(GetPlantStructure("Current.Position", _sPlantSeparator, cmdGetDevPosPlantcode.ExecuteReader(CommandBehavior.SingleRow), dataConnection.DbConnection))

    ' Function
    cmdSelectDevFunction.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelectDevFunction.Parameters("DEVCODE").Value = Joints.DevCode
    cmdSelectDevFunction.Parameters("FUNCCODE").Value = Joints.DevFuncCode
    recobjs.AddRange(ReadFieldsFromDataset("Current.Function", cmdSelectDevFunction.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    recobjs.AddRange(GetDocumentLinks(Joints.DevFuncCode, ValtaRa.Constants.ParentTypes.FUNC, "Current.Function", dataConnection))

    ' Function Entity
    cmdSelectDevFuncEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelectDevFuncEntity.Parameters("DEVCODE").Value = Joints.DevCode
    cmdSelectDevFuncEntity.Parameters("FUNCCODE").Value = Joints.DevFuncCode
    ' Function entity fields go through the entity-specific reader, the same as the historical
    ' entity groups above.
    recobjs.AddRange(ReadEntityFieldsFromDataset("Current.Function", cmdSelectDevFuncEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))

    ' Procedure
    cmdSelectDevCalProcedure.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    cmdSelectDevCalProcedure.Parameters("DEVCODE").Value = Joints.DevCode
    cmdSelectDevCalProcedure.Parameters("FUNCCODE").Value = Joints.DevFuncCode
    recobjs.AddRange(ReadFieldsFromDataset("Current.Procedure", cmdSelectDevCalProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
    ' This is the same fixed REJECTIFERROR record as the historical procedure group, here filed
    ' under "Current.Procedure".
    recobjs.Add(New ValleRo.BxData.RecordObj("Current.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))

    Dim procCode As Integer
    ' If the query returns no row, ExecuteScalar yields Nothing, which VB converts to 0. A DBNull
    ' or non-numeric result makes the conversion throw, and the Catch then fetches links for code
    ' 0, so the group is always populated the same way.
    Try
      cmdGetProcCodeByFuncCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdGetProcCodeByFuncCode.Parameters("FUNCCODE").Value = Joints.DevFuncCode
      procCode = cmdGetProcCodeByFuncCode.ExecuteScalar()
      recobjs.AddRange(GetDocumentLinks(procCode, ValtaRa.Constants.ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))
    Catch
      recobjs.AddRange(GetDocumentLinks(0, ValtaRa.Constants.ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))
    End Try


    'nominal test points
    If GetCurTransferFunction(dataConnection, Joints.DevFuncCode) = ValtaRa.Constants.TrFunTypes.UserDefined Then
      ' calibration procedure is used for setting range
      Dim OutputPoints As Boolean
      cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = Joints.DevCode
      cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = Joints.DevFuncCode
      cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
      Dim readerCmdSelCurNominalPoints = cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
      ' The same first-row rule applies as in the historical branch. A missing row or a null
      ' OUTPUTPOINTS leaves OutputPoints False.
      If readerCmdSelCurNominalPoints.Read Then
        If IsDBNull(readerCmdSelCurNominalPoints("OUTPUTPOINTS")) = False Then OutputPoints = readerCmdSelCurNominalPoints("OUTPUTPOINTS")
        While readerCmdSelCurNominalPoints.Read
        End While
      End If
      If readerCmdSelCurNominalPoints.IsClosed = False Then readerCmdSelCurNominalPoints.Close()

      Dim NominalInput As String
      If OutputPoints = False Then ' in currents units
        cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = Joints.DevCode
        cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = Joints.DevFuncCode
        cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
        NominalInput = CType(GetNominalPoints("Current.Procedure", True, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString
      Else 'OutputPoints = True   ' in measured units
        cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = Joints.DevCode
        cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = Joints.DevFuncCode
        cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
        NominalInput = CType(GetNominalPoints("Current.Procedure", False, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString
      End If


      Me.cmdSelCurFunctionSpanByFuncCode.Connection = dataConnection.DbConnection
      Me.cmdSelCurFunctionSpanByFuncCode.Parameters("FUNCCODE").Value = Joints.DevFuncCode
      Dim readerCmdSelFunctionSpanByFuncCode = cmdSelCurFunctionSpanByFuncCode.ExecuteReader(CommandBehavior.SingleResult)
      Dim inputRange = New ValtaRa.Range()
      Dim outputRange = New ValtaRa.Range()
      ' Ranges are taken from the first span row only. A null INPUTRANGE0/100 or OUTPUTRANGE0/100
      ' leaves that Low or High at whatever the new Range holds. Each value is parsed from its
      ' string form with away-from-zero rounding.
      If readerCmdSelFunctionSpanByFuncCode.Read Then
        If IsDBNull(readerCmdSelFunctionSpanByFuncCode("INPUTRANGE0")) = False Then inputRange.Low = New ValtaRa.Value(CStr(readerCmdSelFunctionSpanByFuncCode("INPUTRANGE0")), ValtaRa.Value.UseAwayFromZeroRounding)
        If IsDBNull(readerCmdSelFunctionSpanByFuncCode("INPUTRANGE100")) = False Then inputRange.High = New ValtaRa.Value(CStr(readerCmdSelFunctionSpanByFuncCode("INPUTRANGE100")), ValtaRa.Value.UseAwayFromZeroRounding)
        If IsDBNull(readerCmdSelFunctionSpanByFuncCode("OUTPUTRANGE0")) = False Then outputRange.Low = New ValtaRa.Value(CStr(readerCmdSelFunctionSpanByFuncCode("OUTPUTRANGE0")), ValtaRa.Value.UseAwayFromZeroRounding)
        If IsDBNull(readerCmdSelFunctionSpanByFuncCode("OUTPUTRANGE100")) = False Then outputRange.High = New ValtaRa.Value(CStr(readerCmdSelFunctionSpanByFuncCode("OUTPUTRANGE100")), ValtaRa.Value.UseAwayFromZeroRounding)
      End If
      If readerCmdSelFunctionSpanByFuncCode.IsClosed = False Then readerCmdSelFunctionSpanByFuncCode.Close()

      Me.cmdGetCurUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
      Me.cmdGetCurUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = Joints.DevFuncCode
      recobjs.AddRange(GetUserDefinedNominalPoints("Current.Procedure", cmdGetCurUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), NominalInput, OutputPoints, inputRange, outputRange))
    Else
      ' The slope is computed from the current device and function rather than from history. It is
      ' then used for both the input and output nominal point calls, with the same role/flag
      ' pairing as above.
      Dim Slope As Double = GetCurDevSlope(dataConnection, Joints.DevCode, Joints.DevFuncCode)
      ' nominal points input
      cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = Joints.DevCode
      cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = Joints.DevFuncCode
      cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
      recobjs.AddRange(GetNominalPoints("Current.Procedure", True, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), Slope))

      ' nominal points output
      cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = Joints.DevCode
      cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = Joints.DevFuncCode
      cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
      recobjs.AddRange(GetNominalPoints("Current.Procedure", False, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), Slope))
    End If

    ' Each of these helpers takes the accumulated list and returns a new one, so the order
    ' matters. Recommended calibrators and checklist variables are added before the system data.
    recobjs = GetRecommendedCalibrators(recobjs, Joints.DevFuncCode, 0, False, dataConnection)
    recobjs = GetCheckListVariables(recobjs, dataConnection, Joints.DevFuncCode, repeatObj.RepeatCode)

    ' system variables
    recobjs = getSystemData(recobjs, userId, dataConnection, dummy, excludeVariables)
    ' ToArray with the element type builds a typed array, and DirectCast converts it without any
    ' per-element conversion. Every element must therefore be a RecordObj, or this line throws.
    Return DirectCast(recobjs.ToArray(GetType(ValleRo.BxData.RecordObj)), ValleRo.BxData.RecordObj())
  End Function
#End Region

#End Region

End Class
