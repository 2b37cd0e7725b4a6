' Builds the flat list of labelled fields for a device label report. Historical calibration data
' comes first, keyed by repeatCode: position, device, results, points, entities, function and
' procedure. Current data follows, keyed by the codes in Joints. Recommended calibrators,
' checklist variables and system data come last. The exclusion list is read once and passed to
' every field reader. The branches read the class fields _bSwitch, _bScale and
' _bUserDefinedTrFuncPoints, none of which is assigned here, so the SetEventClass and
' GetEventClass calls stay ahead of those branches.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Collections

Imports ValleRo.BxData
Imports ValleRo.LogicComponent
Imports AldeNex
Imports ValtaRa
Imports ValtaRa.BxData
Imports ValtaRa.Constants
Imports PrivoTia
Imports PrivoTia.Functions
Imports WelmeRex
Imports WelmeRexExt
Imports WelmeRexExt.Functions
Imports FensaVik.BxAppDAL
Partial Public Class ReportServices
  Inherits System.ComponentModel.Component
  Implements ValleRo.IReportServices

  ''' <summary>
  ''' Records come back in the order they are appended, each tagged with a section name such as
  ''' "Calibration.Results" or "Current.Device". That name is the only thing that groups them. dummy
  ''' is passed to every field reader and also widens which point queries run. userId is used only
  ''' by getSystemData at the end.
  ''' </summary>
  Public Function GetDevLabelData(ByVal userId As String, _
                                             ByVal dataConnection As ValleRo.IDataConnection, _
                                             ByVal Joints As ValleRo.BxData.JointObj, _
                                             ByVal repeatCode As Integer, _
                                             ByVal dummy As Boolean) _
                                             As ValleRo.BxData.RecordObj() _
                                             Implements ValleRo.IReportServices.GetDevLabelData


    ' Accumulates every record. At the end it is replaced by the lists returned from
    ' GetRecommendedCalibrators, GetCheckListVariables and getSystemData.
    Dim arlObj As New ArrayList
    ' The initial empty list is discarded: it is replaced by the result of ReadExcludeVars before
    ' first use.
    Dim arlExcludeVars As New ArrayList
    Dim reader As IDataReader
    ' Stays 0 when the event-history query returns no row or a DBNull EVENTCODE. In that case
    ' every history document-link call gets 0, and SetEventClass is used again later instead of
    ' GetEventClass.
    Dim TestEventCode As Integer = 0

    ' Runs before any point query because the switch and scale branches below depend on the flags
    ' read after it.
    SetEventClass(dataConnection, repeatCode, Joints.DevFuncCode)

    ' Every command in this method is bound to the caller's connection this way before its
    ' parameters are set and it is executed.
    cmdSelectExcludeVars.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    ' The twelve table names go in as separate parameters. The single list that ReadExcludeVars
    ' builds from the result is then applied to every later field read.
    CType(cmdSelectExcludeVars.Parameters("TABLENAME"), IDataParameter).Value = "POSITION"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME1"), IDataParameter).Value = "DEVICE"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME2"), IDataParameter).Value = "FUNC"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME3"), IDataParameter).Value = "ENTITY"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME4"), IDataParameter).Value = "CALPROCEDURE"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME5"), IDataParameter).Value = "POSITIONHISTORY"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME6"), IDataParameter).Value = "DEVICEHISTORY"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME7"), IDataParameter).Value = "EVENTHISTORY"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME8"), IDataParameter).Value = "CALREPEATHISTORY"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME9"), IDataParameter).Value = "ENTITYHISTORY"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME10"), IDataParameter).Value = "CALPROCEDUREHISTORY"
    CType(cmdSelectExcludeVars.Parameters("TABLENAME11"), IDataParameter).Value = "FUNCHISTORY"
    arlExcludeVars = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))

    ' getting TestEventCode to get attachments from EventHistory
    cmdSelResHisEvent.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    ' This first pass over the event-history query only extracts the event code. The same command
    ' is executed again further down to read its fields.
    CType(cmdSelResHisEvent.Parameters("CODE"), IDataParameter).Value = repeatCode
    reader = cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult)
    ' Only the first row counts. With repeatCode 42 and rows with EVENTCODE 7 and 9, TestEventCode
    ' becomes 7.
    If reader.Read() Then
      If Not IsDBNull(reader("EVENTCODE")) Then
        TestEventCode = CType(reader("EVENTCODE"), Integer)
      End If
      ' Drains any remaining rows before the reader is closed.
      While reader.Read()
      End While
    End If
    ' Closed explicitly so the same connection is free for the next command.
    If Not (reader.IsClosed) Then reader.Close()

    cmdSelResHisPosition.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisPosition.Parameters("CODE"), IDataParameter).Value = repeatCode
    ' Position fields from calibration history. The remaining history sections below follow the
    ' same pattern of binding the connection, setting CODE to repeatCode and appending the fields.
    arlObj.AddRange(ReadFieldsFromDataset("Calibration.Position", cmdSelResHisPosition.ExecuteReader(CommandBehavior.SingleResult), _
                                              dummy, arlExcludeVars))
    ' History document links are keyed by the event code, not repeatCode. The same TestEventCode
    ' serves the position, device, event, function and procedure history parent types.
    arlObj.AddRange(GetDocumentLinks(TestEventCode, _
                                             ParentTypes.POSITIONHISTORY, "Calibration.Position", dataConnection))

    cmdSelResHisDevice.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisDevice.Parameters("CODE"), IDataParameter).Value = repeatCode
    arlObj.AddRange(ReadFieldsFromDataset("Calibration.Device", cmdSelResHisDevice.ExecuteReader(CommandBehavior.SingleResult), _
                                              dummy, arlExcludeVars))
    arlObj.AddRange(GetDocumentLinks(TestEventCode, _
                                             ParentTypes.DEVICEHISTORY, "Calibration.Device", dataConnection))

    ' Rebinding is needed because this command was already executed and closed above. This time
    ' all of its columns are read as fields.
    cmdSelResHisEvent.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisEvent.Parameters("CODE"), IDataParameter).Value = repeatCode
    arlObj.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult), _
                                              dummy, arlExcludeVars))

    'reading signatures for Calibration.Results - like readingevent for Cal.Results
    cmdSelResHisSignature.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisSignature.Parameters("CODE"), IDataParameter).Value = repeatCode
    ' Signature fields share the "Calibration.Results" section with the event fields, so they
    ' appear side by side in the result.
    arlObj.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisSignature.ExecuteReader(CommandBehavior.SingleResult), _
                                              dummy, arlExcludeVars))

    arlObj.AddRange(GetDocumentLinks(TestEventCode, _
                                             ParentTypes.EVENTHISTORY, "Calibration.Results", dataConnection))

    ' union reading of Test and Scale Points
    If (dummy) Or (Not _bSwitch And Not _bScale) Then
      ' Point selection works as follows. With dummy set, regular and switch points are both read,
      ' plus scale points if _bScale is set. With dummy clear, switch points are read for _bSwitch
      ' and scale points for _bScale. Regular points are read only when neither flag is set.
      cmdGetTestPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdGetTestPointsByRepeatCode.Parameters("REPEATCODE"), IDataParameter).Value = repeatCode
      ' Test points and scale points are both reduced by the same maximum-uncertainty routine for
      ' regular points.
      arlObj.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetTestPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
    End If

    If (dummy) Or (_bSwitch) Then
      cmdGetSwitchPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdGetSwitchPointsByRepeatCode.Parameters("REPEATCODE"), IDataParameter).Value = repeatCode
      arlObj.AddRange(GetMaxUncertaintyForSwitchPoints(cmdGetSwitchPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
    End If

    ' Unlike the two blocks above, this one does not look at dummy.
    If (_bScale) Then
      cmdGetScalePointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdGetScalePointsByRepeatCode.Parameters("REPEATCODE"), IDataParameter).Value = repeatCode
      arlObj.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetScalePointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
    End If

    ' Chooses between set/reset results for switch functions and input/output results for regular
    ' functions. dummy does not change this choice.
    If _bSwitch Then
      cmdSelResSwiSetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdSelResSwiSetCalib.Parameters("CODE"), IDataParameter).Value = repeatCode
      arlObj.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiSetCalib.ExecuteReader(CommandBehavior.SingleResult), _
                                                  dummy, arlExcludeVars))

      cmdSelResSwiResetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdSelResSwiResetCalib.Parameters("CODE"), IDataParameter).Value = repeatCode
      arlObj.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiResetCalib.ExecuteReader(CommandBehavior.SingleResult), _
                                                  dummy, arlExcludeVars))
    Else
      cmdSelResRegInputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdSelResRegInputCalib.Parameters("CODE"), IDataParameter).Value = repeatCode
      arlObj.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegInputCalib.ExecuteReader(CommandBehavior.SingleResult), _
                                                  dummy, arlExcludeVars))

      cmdSelResRegOutputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdSelResRegOutputCalib.Parameters("CODE"), IDataParameter).Value = repeatCode
      arlObj.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegOutputCalib.ExecuteReader(CommandBehavior.SingleResult), _
                                                  dummy, arlExcludeVars))
    End If

    ' Calibration-repeat fields follow the point data in the same "Calibration.Results" section.
    cmdSelResHisCalrepeat.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisCalrepeat.Parameters("CODE"), IDataParameter).Value = repeatCode
    arlObj.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisCalrepeat.ExecuteReader(CommandBehavior.SingleResult), _
                                              dummy, arlExcludeVars))

    cmdSelResHisRepeatEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisRepeatEntity.Parameters("CODE"), IDataParameter).Value = repeatCode
    ' The repeat-entity query is executed twice: once to test whether rows exist and, if so, again
    ' to read them.
    If TestIfDataExist(cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult)) Then
      arlObj.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult), _
                                                  dummy, arlExcludeVars))
    Else
      'If EntityHistory is empty for this calibration, take Entity of the device (used in Verification Diagnosis)
      cmdSelResHisEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      ' This fallback is keyed by the same repeatCode, so it only changes which table supplies the
      ' entity fields.
      CType(cmdSelResHisEntity.Parameters("CODE"), IDataParameter).Value = repeatCode
      arlObj.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), _
                                                  dummy, arlExcludeVars))
    End If

    ' Runs in every case, so entity-history fields appear under "Calibration.Function" even when
    ' the fallback above already added them under "Calibration.Results".
    cmdSelResHisEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisEntity.Parameters("CODE"), IDataParameter).Value = repeatCode
    arlObj.AddRange(ReadEntityFieldsFromDataset("Calibration.Function", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), _
                                                dummy, arlExcludeVars))

    cmdSelResHisFunction.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisFunction.Parameters("CODE"), IDataParameter).Value = repeatCode
    ' Function-history fields use the same repeatCode key as every other history section.
    arlObj.AddRange(ReadFieldsFromDataset("Calibration.Function", cmdSelResHisFunction.ExecuteReader(CommandBehavior.SingleResult), _
                                    dummy, arlExcludeVars))

    arlObj.AddRange(GetDocumentLinks(TestEventCode, _
                                             ParentTypes.FUNCHISTORY, "Calibration.Function", dataConnection))

    cmdSelResHisProcedure.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelResHisProcedure.Parameters("CODE"), IDataParameter).Value = repeatCode
    ' Procedure-history fields. The REJECTIFERROR record is appended after them in every case.
    arlObj.AddRange(ReadFieldsFromDataset("Calibration.Procedure", cmdSelResHisProcedure.ExecuteReader(CommandBehavior.SingleResult), _
                                          dummy, arlExcludeVars))
    ' Added unconditionally with an empty string value, so the report always has a REJECTIFERROR
    ' field in this section whatever the procedure query returned.
    arlObj.Add(New RecordObj("Calibration.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))

    arlObj.AddRange(GetDocumentLinks(TestEventCode, _
                                             ParentTypes.CALPROCEDUREHISTORY, "Calibration.Procedure", dataConnection))

    ' Get EventClass FunctionCode, EventType and EventEntity for reading
    If TestEventCode <> 0 Then
      ' The event class is re-resolved after the history reads. The event found above is used when
      ' one exists; otherwise the same call as at the start is repeated. The user-defined branch
      ' below follows.
      GetEventClass(dataConnection, TestEventCode)
    Else
      SetEventClass(dataConnection, repeatCode, Joints.DevFuncCode)
    End If

    ' User-defined Transfer Function Points for Cal History and for Current Data
    ' get HisCalProcedure attributes
    Dim CalHisDeviceInputpoints As Boolean
    ' This branch handles user-defined transfer-function points. The else branch reads plain
    ' nominal points scaled by the history slope.
    If _bUserDefinedTrFuncPoints Then

      cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdSelResHisNominalPoints.Parameters("CODE"), IDataParameter).Value = repeatCode
      CType(cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Input
      ' Reads only OUTPUTPOINTS from the first input-role row. If no row exists or the value is
      ' DBNull, CalHisDeviceInputpoints keeps its Boolean default of False.
      reader = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
      If reader.Read() Then
        If Not IsDBNull(reader("OUTPUTPOINTS")) Then
          CalHisDeviceInputpoints = CType(reader("OUTPUTPOINTS"), Boolean)
        End If
        While reader.Read()
        End While
      End If
      If Not (reader.IsClosed) Then reader.Close()

      Dim SignedNumDecSep As String
      ' With False, the output-role points are read with flag True. With True, the input-role
      ' points are read with flag False. In both cases only the Value of the first returned record
      ' is kept, as a string. This relies on GetNominalPoints returning at least one element.
      If Not CalHisDeviceInputpoints Then
        cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        CType(cmdSelResHisNominalPoints.Parameters("CODE"), IDataParameter).Value = repeatCode
        CType(cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Output
        SignedNumDecSep = CType(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult))(0), _
                                RecordObj).Value.ToString()
      Else
        cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        CType(cmdSelResHisNominalPoints.Parameters("CODE"), IDataParameter).Value = repeatCode
        CType(cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Input
        SignedNumDecSep = CType(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult))(0), _
                                    RecordObj).Value.ToString()
      End If
      ' Both ranges start as new instances. They are passed to GetRangesByRepeatCode and then on,
      ' together with the decimal-separator string and the OUTPUTPOINTS flag, to
      ' GetUserDefinedNominalPoints.
      Dim MeasRange, RetMeasRange As New Range
      GetRangesByRepeatCode(repeatCode, dataConnection.DbConnection, MeasRange, RetMeasRange)

      ' This command is bound by setting Connection directly rather than through
      ' TalbedexDbSetDbInfo.
      cmdSelResHisUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
      cmdSelResHisUserDefinedTrFuncPoints.Parameters("CODE").Value = repeatCode

      arlObj.AddRange(GetUserDefinedNominalPoints("Calibration.Procedure", cmdSelResHisUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), _
                                            SignedNumDecSep, CalHisDeviceInputpoints, MeasRange, RetMeasRange))
    Else
      ' The slope is computed once and applied to both the output-role and input-role point reads.
      Dim ResHisTrFunSlope As Double = GetResHisSlope(dataConnection, repeatCode)

      ' Calibration unit points for HIS OasisSet procedure
      cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdSelResHisNominalPoints.Parameters("CODE"), IDataParameter).Value = repeatCode
      CType(cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Output
      ' The Boolean argument pairs with the role: True for the output role here, False for the
      ' input role below. The current-data section uses the same pairing.
      arlObj.AddRange(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), ResHisTrFunSlope))

      ' Device points for HIS OasisSet procedure
      cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdSelResHisNominalPoints.Parameters("CODE"), IDataParameter).Value = repeatCode
      CType(cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Input
      arlObj.AddRange(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), ResHisTrFunSlope))
    End If

    ' Get data from CurrentData Tables
    ' Position
    cmdSelectDevPosition.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    ' From here on the data is current rather than historical, keyed by Joints.PosCode, DevCode
    ' and DevFuncCode instead of repeatCode.
    CType(cmdSelectDevPosition.Parameters("POSCODE"), IDataParameter).Value = Joints.PosCode
    CType(cmdSelectDevPosition.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    arlObj.AddRange(ReadFieldsFromDataset("Current.Position", cmdSelectDevPosition.ExecuteReader(CommandBehavior.SingleResult), _
                                            dummy, arlExcludeVars))
    'Position sign
    cmdSelectDevPosSign.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelectDevPosSign.Parameters("POSCODE"), IDataParameter).Value = Joints.PosCode
    CType(cmdSelectDevPosSign.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    ' Sign fields share the "Current.Position" section with the position fields above.
    arlObj.AddRange(ReadFieldsFromDataset("Current.Position", cmdSelectDevPosSign.ExecuteReader(CommandBehavior.SingleResult), _
                                            dummy, arlExcludeVars))

    'reading linked documents:
    arlObj.AddRange(GetDocumentLinks(Joints.PosCode, ParentTypes.POSITION, "Current.Position", dataConnection))

    cmdGetDevPosPlantcode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdGetDevPosPlantcode.Parameters("POSCODE"), IDataParameter).Value = Joints.PosCode
    CType(cmdGetDevPosPlantcode.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    ' Uses SingleRow, so only one position/device plant row is passed to GetPlantStructure, which
    ' formats it with _sPlantSeparator.
    arlObj.AddRange(GetPlantStructure("Current.Position", _sPlantSeparator, cmdGetDevPosPlantcode.ExecuteReader(CommandBehavior.SingleRow), _
                                  dataConnection.DbConnection))

    ' Device
    cmdSelectDevDevice.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelectDevDevice.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    arlObj.AddRange(ReadFieldsFromDataset("Current.Device", cmdSelectDevDevice.ExecuteReader(CommandBehavior.SingleResult), _
                                            dummy, arlExcludeVars))

    'Device Sign
    cmdSelectDevDeviceSign.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    ' The device sign read mirrors the position sign read, keyed only by DevCode.
    CType(cmdSelectDevDeviceSign.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    arlObj.AddRange(ReadFieldsFromDataset("Current.Device", cmdSelectDevDeviceSign.ExecuteReader(CommandBehavior.SingleResult), _
                                            dummy, arlExcludeVars))

    'reading linked documents:
    arlObj.AddRange(GetDocumentLinks(Joints.DevCode, ParentTypes.DEVICE, "Current.Device", dataConnection))

    ' Device Functions
    cmdSelectDevFunction.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelectDevFunction.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    ' Function fields and entity fields use DevFuncCode. The document links below use
    ' Joints.PosFuncCode instead.
    CType(cmdSelectDevFunction.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
    arlObj.AddRange(ReadFieldsFromDataset("Current.Function", cmdSelectDevFunction.ExecuteReader(CommandBehavior.SingleResult), _
                                            dummy, arlExcludeVars))
    ' Function Entities
    cmdSelectDevFuncEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelectDevFuncEntity.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    CType(cmdSelectDevFuncEntity.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
    arlObj.AddRange(ReadEntityFieldsFromDataset("Current.Function", cmdSelectDevFuncEntity.ExecuteReader(CommandBehavior.SingleResult), _
                                            dummy, arlExcludeVars))

    'reading linked documents:
    arlObj.AddRange(GetDocumentLinks(Joints.PosFuncCode, ParentTypes.FUNC, "Current.Function", dataConnection))

    ' Cal-Procedure
    cmdSelectDevCalProcedure.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
    CType(cmdSelectDevCalProcedure.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
    CType(cmdSelectDevCalProcedure.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
    arlObj.AddRange(ReadFieldsFromDataset("Current.Procedure", cmdSelectDevCalProcedure.ExecuteReader(CommandBehavior.SingleResult), _
                                          dummy, arlExcludeVars))
    ' The same placeholder as for the history procedure, added so "Current.Procedure" always has a
    ' REJECTIFERROR field.
    arlObj.Add(New RecordObj("Current.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))

    'reading linked documents:
    Dim CalProcedureCode As Integer
    ' Procedure document links need the procedure code, which is looked up from the function code.
    Try
      cmdGetProcCodeByFuncCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdGetProcCodeByFuncCode.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
      ' Requires a scalar that converts to Integer. A DBNull result or a failing query throws
      ' here, and the Catch below takes over.
      CalProcedureCode = CType(cmdGetProcCodeByFuncCode.ExecuteScalar, Integer)
      arlObj.AddRange(GetDocumentLinks(CalProcedureCode, _
                                        ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))
    Catch
      ' On any failure, links are requested for code 0, so this section still receives whatever
      ' GetDocumentLinks returns rather than aborting the report.
      arlObj.AddRange(GetDocumentLinks(0, ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))
    End Try

    ' User-defined Transfer Function Points for Current Data
    Dim CalCurDeviceInputpoints As Boolean
    ' Unlike the history part, which tests a class field, this decision queries the current
    ' transfer-function type for DevFuncCode directly.
    If GetCurTransferFunction(dataConnection, Joints.DevFuncCode) = TrFunTypes.UserDefined Then

      cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdGetDevCurNominalPoints.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
      CType(cmdGetDevCurNominalPoints.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
      CType(cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Input
      ' The same first-row OUTPUTPOINTS rule as for history applies: no row or DBNull leaves the
      ' flag False.
      reader = cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
      If reader.Read() Then
        If Not IsDBNull(reader("OUTPUTPOINTS")) Then
          CalCurDeviceInputpoints = CType(reader("OUTPUTPOINTS"), Boolean)
        End If
        While reader.Read()
        End While
      End If
      If Not (reader.IsClosed) Then reader.Close()

      Dim CurSignedNumDecSep As String
      If Not CalCurDeviceInputpoints Then
        cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        CType(cmdGetDevCurNominalPoints.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
        CType(cmdGetDevCurNominalPoints.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
        CType(cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Output
        ' As in history, the flag picks output role with True or input role with False. Only the
        ' first record's Value is kept as the separator string.
        CurSignedNumDecSep = CType(GetNominalPoints("Current.Procedure", True, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult))(0), _
                                     RecordObj).Value.ToString()
      Else
        cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        CType(cmdGetDevCurNominalPoints.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
        CType(cmdGetDevCurNominalPoints.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
        CType(cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Input
        CurSignedNumDecSep = CType(GetNominalPoints("Current.Procedure", False, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult))(0), _
                                    RecordObj).Value.ToString()
      End If
      cmdSelCurFunctionSpanByFuncCode.Connection = dataConnection.DbConnection
      cmdSelCurFunctionSpanByFuncCode.Parameters("FUNCCODE").Value = Joints.DevFuncCode

      ' Current spans come from the function itself instead of GetRangesByRepeatCode.
      reader = cmdSelCurFunctionSpanByFuncCode.ExecuteReader(CommandBehavior.SingleResult)
      Dim CurMeasRange, CurRetMeasRange As New Range

      ' Each bound is parsed from its string column with away-from-zero rounding. A DBNull column
      ' leaves that bound as it was in the new Range. Only the first row is read.
      If reader.Read() Then
        If Not IsDBNull(reader("INPUTRANGE0")) Then CurMeasRange.Low = New Value(CType(reader("INPUTRANGE0"), String), Value.UseAwayFromZeroRounding)
        If Not IsDBNull(reader("INPUTRANGE100")) Then CurMeasRange.High = New Value(CType(reader("INPUTRANGE100"), String), Value.UseAwayFromZeroRounding)
        If Not IsDBNull(reader("OUTPUTRANGE0")) Then CurRetMeasRange.Low = New Value(CType(reader("OUTPUTRANGE0"), String), Value.UseAwayFromZeroRounding)
        If Not IsDBNull(reader("OUTPUTRANGE100")) Then CurRetMeasRange.High = New Value(CType(reader("OUTPUTRANGE100"), String), Value.UseAwayFromZeroRounding)
      End If
      ' Closed without draining, unlike the earlier readers. Any further rows are ignored.
      If Not (reader.IsClosed) Then reader.Close()

      cmdGetCurUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
      cmdGetCurUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = Joints.DevFuncCode

      ' The arguments follow the same order as the history call, but the procedure section and the
      ' key (FUNCCODE instead of repeatCode) differ.
      arlObj.AddRange(GetUserDefinedNominalPoints("Current.Procedure", cmdGetCurUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), _
                                                  CurSignedNumDecSep, CalCurDeviceInputpoints, CurMeasRange, CurRetMeasRange))
    Else

      ' The current slope depends on both device and function codes. Like the history slope, it is
      ' shared by the two point reads below.
      Dim CurrFunSlope As Double = GetCurDevSlope(dataConnection, Joints.DevCode, Joints.DevFuncCode)

      ' Calibration unit points for Current Data procedure
      cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdGetDevCurNominalPoints.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
      CType(cmdGetDevCurNominalPoints.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
      CType(cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Output
      arlObj.AddRange(GetNominalPoints("Current.Procedure", True, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), CurrFunSlope))

      ' Device points  for Current Data procedure
      cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
      CType(cmdGetDevCurNominalPoints.Parameters("DEVCODE"), IDataParameter).Value = Joints.DevCode
      CType(cmdGetDevCurNominalPoints.Parameters("FUNCCODE"), IDataParameter).Value = Joints.DevFuncCode
      CType(cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE"), IDataParameter).Value = EntityRoles.Input
      arlObj.AddRange(GetNominalPoints("Current.Procedure", False, cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), CurrFunSlope))

    End If

    ' Get Recommended Calibrators for given device function
    arlObj = GetRecommendedCalibrators(arlObj, Joints.DevFuncCode, 0, False, dataConnection)
    ' Each of these helpers takes the list and returns the list to continue with. The assignment
    ' is therefore required: appending to the old reference would lose their results.
    arlObj = GetCheckListVariables(arlObj, dataConnection, Joints.DevFuncCode, repeatCode)

    ' Get some additional system data needed for report headers
    arlObj = Me.getSystemData(arlObj, userId, dataConnection, dummy, arlExcludeVars)

    ' ToArray with the element type produces a typed array. It throws InvalidCastException if any
    ' appended element is not a RecordObj, so only RecordObj instances may be added to arlObj.
    Return DirectCast(arlObj.ToArray(GetType(RecordObj)), RecordObj())
  End Function

End Class
