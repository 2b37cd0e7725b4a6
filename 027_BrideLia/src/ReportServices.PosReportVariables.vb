' Gathers the variables a position calibration report can print and returns them as one array of
' RecordObj entries. GetPosReportVariables first loads a list of excluded fields and the
' instrument codes of the repeat. It then appends history records under Calibration.* group names,
' choosing sections by the switch, scale and average flags. Outside the Web build it next appends
' current records under Current.* names, and it finally passes the list through calibrator,
' checklist and system-data helpers. SetEventClass is called before _bSwitch and _bScale are
' tested, and GetEventClass or SetEventClass runs again before _bUserDefinedTrFuncPoints is
' tested.
Imports ValtaRa.Constants
Imports ValleRo

Imports PrivoTia

Imports ElreTix

Imports SelsaRel

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements IReportServices

    ''' <summary>
    ''' Appends to one ArrayList in a fixed order, so a record's place in the returned array follows
    ''' the order of the sections below. When dummy is True, every section guarded by _bSwitch,
    ''' _bScale or IsAverage runs, and dummy is also passed to each reader helper. testPointCode,
    ''' nominalTestPointCode and includeTestPoints are only forwarded to
    ''' DefineCalibrationVariablesForReport.
    ''' </summary>
    Public Function GetPosReportVariables(ByVal userId As String, _
                                    ByVal dataConnection As IDataConnection, _
                                    ByVal Joints As ValleRo.BxData.JointObj, _
                                    ByVal repeatObj As ValleRo.RenleRo.Result, _
                                    ByVal testPointCode As Integer, _
                                    ByVal nominalTestPointCode As Integer, _
                                    ByVal dummy As Boolean, _
                                    ByVal includeTestPoints As Boolean) As ValleRo.BxData.RecordObj() Implements ValleRo.IReportServices.GetPosReportVariables

        'GetPosReportVariables


        Dim allVariables As New ArrayList
        ' Replaced by the result of ReadExcludeVars. The same list is then passed to every
        ' ReadFieldsFromDataset and ReadEntityFieldsFromDataset call, to
        ' DefineCalibrationVariablesForReport and to getSystemData.
        Dim excludeVariables As New ArrayList
        Dim rdrExcludeVars As System.Data.IDataReader
        ' Holds only the readers that this method reads inline and closes itself: the event code,
        ' the nominal-point flag and the current span. Readers handed straight to helper methods
        ' are never stored here.
        Dim rdr As System.Data.IDataReader


        'SetEventClass for repetition
        SetEventClass(dataConnection, repeatObj.RepeatCode, Joints.PosFuncCode)

        ' One query covers twelve table names at once, both the current tables and the history
        ' tables. The reader it returns is consumed by ReadExcludeVars below.
        With cmdSelectExcludeVars
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("TABLENAME").Value = "POSITION"
            .Parameters("TABLENAME1").Value = "DEVICE"
            .Parameters("TABLENAME2").Value = "FUNC"
            .Parameters("TABLENAME3").Value = "ENTITY"
            .Parameters("TABLENAME4").Value = "CALPROCEDURE"
            .Parameters("TABLENAME5").Value = "POSITIONHISTORY"
            .Parameters("TABLENAME6").Value = "DEVICEHISTORY"
            .Parameters("TABLENAME7").Value = "EVENTHISTORY"
            .Parameters("TABLENAME8").Value = "CALREPEATHISTORY"
            .Parameters("TABLENAME9").Value = "ENTITYHISTORY"
            .Parameters("TABLENAME10").Value = "CALPROCEDUREHISTORY"
            .Parameters("TABLENAME11").Value = "FUNCHISTORY"
            rdrExcludeVars = .ExecuteReader(CommandBehavior.SingleResult)
        End With 'cmdSelectExcludeVars

        ' The exclusion list must exist before any field query below runs, because each of those
        ' calls receives it.
        excludeVariables = ReadExcludeVars(rdrExcludeVars)

        ' Resolves the codes tied to this repeat once. Its EventCode keys the history document
        ' lookups and the averaged queries, while RepeatCode keys the other history queries.
        Dim instrumentCodes As InstrumentCodes = Me.GetInstrumentCodesByRepeatCode(repeatObj.RepeatCode, dataConnection.DbConnection)


        'Get Reading
        With cmdSelResHisPosition
            ' Each command is rebound to the caller's connection before it is executed, because
            ' the command objects are fields of the component and are reused across calls.
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            ' The group name decides the heading a field is filed under: history fields use
            ' Calibration.* and current fields use Current.*.
            allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Position", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With 'cmdSelResultHistoryPosition
        ' History document links are keyed by the event code, not the repeat code, with a parent
        ' type that names the history table.
        allVariables.AddRange(GetDocumentLinks(instrumentCodes.EventCode, ParentTypes.POSITIONHISTORY, "Calibration.Position", dataConnection))

        With cmdSelResHisDevice
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Device", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With 'cmdSelResultHistoryDevice
        allVariables.AddRange(GetDocumentLinks(instrumentCodes.EventCode, ParentTypes.DEVICEHISTORY, "Calibration.Device", dataConnection))

        With cmdSelResHisEvent
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With 'cmdSelResultHistoryEvent

        With cmdSelResHisSignature
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            ' The signature query writes into the same Calibration.Results group as the event
            ' query above, so both sets of fields share one heading.
            allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With 'cmdSelResultHistorySignature

        'Get Documents
        allVariables.AddRange(GetDocumentLinks(instrumentCodes.EventCode, ParentTypes.EVENTHISTORY, "Calibration.Results", dataConnection))


        ' Filled only in the non-averaged regular branch and passed straight to
        ' ReferenceVariables.
        Dim svRefInputAveragedValuesObj As ArrayList
        Dim svRefOutputAveragedValuesObj As ArrayList

        ' Regular points are skipped for switch or scale repeats. Example: dummy False, _bSwitch
        ' True, _bScale False gives False Or Not (True Or False) = False, so only the switch
        ' section runs among the three point types.
        If (dummy Or Not (_bSwitch Or _bScale)) Then

            ' Averaged repeats take per-event averages selected by event code and as-found state.
            ' Other repeats read the repeat's own points, its input and output results and their
            ' references.
            If (repeatObj.IsAverage) Then 'Averaged Calibration

                With cmdGetAverageTestpointsByEventCode
                    ' Unlike most commands here, the averaged queries set Connection directly
                    ' instead of going through TalbedexDbSetDbInfo.
                    .Connection = dataConnection.DbConnection
                    .Parameters("EVENTCODE").Value = instrumentCodes.EventCode
                    .Parameters("ASFOUND").Value = repeatObj.AsFound
                    ' GetMaxUncertaintyForRegularPoints turns the point rows into records; the
                    ' same helper also handles scale points further down.
                    allVariables.AddRange(GetMaxUncertaintyForRegularPoints(.ExecuteReader(CommandBehavior.SingleResult)))
                End With

            Else 'Average = false

                With cmdGetTestPointsByRepeatCode
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("REPEATCODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(GetMaxUncertaintyForRegularPoints(.ExecuteReader(CommandBehavior.SingleResult)))
                End With 'cmdGetTestPointsByRepeatCode

                With cmdSelResRegInputCalib
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                End With 'cmdSelResRegInputCalib

                ' The Boolean chooses which side's references are fetched: True here and False for
                ' the output block. ReferenceVariables receives that same value as its second
                ' argument and False as its first; the switch branch passes True as the first.
                svRefInputAveragedValuesObj = _
                    GetRegularReferencesForCertificateVariables(repeatObj.RepeatCode, True, dataConnection)
                allVariables.AddRange(ReferenceVariables(False, True, svRefInputAveragedValuesObj))

                With cmdSelResRegOutputCalib
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                End With 'cmdSelResRegOutputCalib

                svRefOutputAveragedValuesObj = _
                    GetRegularReferencesForCertificateVariables(repeatObj.RepeatCode, False, dataConnection)
                allVariables.AddRange(ReferenceVariables(False, False, svRefOutputAveragedValuesObj))

            End If

        End If

        ' Switch points are tested independently of the regular branch above, so a dummy report
        ' gets both regular and switch sections.
        If (dummy Or _bSwitch) Then

            If (repeatObj.IsAverage) Then 'Averaged Calibration

                With cmdGetAverageSwitchpointsByEventCode
                    .Connection = dataConnection.DbConnection
                    .Parameters("EVENTCODE").Value = instrumentCodes.EventCode
                    .Parameters("ASFOUND").Value = repeatObj.AsFound
                    allVariables.AddRange(GetMaxUncertaintyForSwitchPoints(.ExecuteReader(CommandBehavior.SingleResult)))
                End With

            Else 'Average = false

                With cmdGetSwitchPointsByRepeatCode
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("REPEATCODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(GetMaxUncertaintyForSwitchPoints(.ExecuteReader(CommandBehavior.SingleResult)))
                End With 'cmdGetSwitchPointsByRepeatCode

                ' Set and reset results are appended separately, and each is followed by its
                ' references. ReferenceVariables gets True as its first argument throughout this
                ' branch.
                With cmdSelResSwiSetCalib
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                End With 'cmdSelResSwiSetCalib
                Dim srsOnInputAverageValues As ArrayList
                Dim srsOnOutputAverageValues As ArrayList
                srsOnInputAverageValues = GetSwitchReferencesForCertificateVariables(repeatObj.RepeatCode, True, dataConnection)
                allVariables.AddRange(ReferenceVariables(True, True, srsOnInputAverageValues))

                With cmdSelResSwiResetCalib
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                End With 'cmdSelResSwiResetCalib

                srsOnOutputAverageValues = GetSwitchReferencesForCertificateVariables(repeatObj.RepeatCode, False, dataConnection)
                allVariables.AddRange(ReferenceVariables(True, False, srsOnOutputAverageValues))

            End If

        End If

        ' Scale repeats have no averaged variant here. Points are always read by repeat code and
        ' are followed by the weight sets used by the repeat.
        If (dummy Or _bScale) Then

            With cmdGetScalePointsByRepeatCode
                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("REPEATCODE").Value = repeatObj.RepeatCode
                allVariables.AddRange(GetMaxUncertaintyForRegularPoints(.ExecuteReader(CommandBehavior.SingleResult)))
            End With

            allVariables.AddRange(GetAllUsedWeightSets(repeatObj, dataConnection))

        End If

        ' With dummy True this block and the non-average block below both run. For a real report
        ' exactly one of them runs, depending on IsAverage.
        If (dummy Or repeatObj.IsAverage) Then  'Get average averages

            ' The averaged results come from a database-specific command. Both commands get the
            ' same EVENTCODE and ASFOUND values and write to Calibration.Results.
            If ValleRo.Helpers.IsOracle Then
                With cmdSelResAverageOracle 'GetAverageAverages
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("EVENTCODE").Value = instrumentCodes.EventCode
                    .Parameters("ASFOUND").Value = repeatObj.AsFound
                    allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                End With
            Else
                With cmdSelResAverage 'GetAverageAverages
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("EVENTCODE").Value = instrumentCodes.EventCode
                    .Parameters("ASFOUND").Value = repeatObj.AsFound
                    allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                End With

            End If

        End If

        'If Not average
        If (dummy Or Not repeatObj.IsAverage) Then
            ' For a non-averaged repeat, the repeat's own history row supplies the
            ' Calibration.Results fields.
            With cmdSelResHisCalrepeat
                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("CODE").Value = repeatObj.RepeatCode
                allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            End With
        End If


        ' DefineCalibrationVariablesForReport returns the list used from here on. Records appended
        ' before this call reach the result only through what it returns.
        allVariables = DefineCalibrationVariablesForReport(dummy, includeTestPoints, repeatObj, testPointCode, nominalTestPointCode, allVariables, excludeVariables, dataConnection)

        ' Static point records are appended for regular, switch and scale points without checking
        ' dummy or any flag. The test-point query runs a second time here if the non-averaged
        ' regular branch has already used it.
        With cmdGetTestPointsByRepeatCode
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("REPEATCODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(GetStaticRegularPoints(.ExecuteReader(CommandBehavior.SingleResult)))
        End With

        With cmdGetSwitchPointsByRepeatCode
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("REPEATCODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(GetStaticSwitchPoints(.ExecuteReader(CommandBehavior.SingleResult)))
        End With

        With cmdGetScalePointsByRepeatCode
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("REPEATCODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(GetStaticScalePoints(.ExecuteReader(CommandBehavior.SingleResult)))
        End With


        ' Get Entity of Repeat
        ' Never use Averaged Entity
        With cmdSelResHisRepeatEntity
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            'Read RepeatEntity, if table is not filled, nothing else will be read from it.
            If TestIfDataExist(.ExecuteReader(CommandBehavior.SingleResult)) Then
                ' TestIfDataExist consumes one reader, so the query is executed again to read the
                ' rows. The repeat entity is read only when that first reader had data.
                allVariables.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
            Else
                'When ResultRepeatEntity was empty ( may be by a previous DEMO ) Give values from function
                With cmdSelResHisEntity
                    ' This is the fallback when the repeat entity has no rows. Function entity
                    ' fields are filed under Calibration.Results, and the same query runs again
                    ' below for Calibration.Function.
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
                End With
            End If
        End With

        'Main Entity MUST be read after RepeatEntity
        'Otherwise readfieldsFrom will read the values to 'RepeatEntity' again.
        'Get Entity of Function
        With cmdSelResHisEntity
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(ReadEntityFieldsFromDataset("Calibration.Function", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With

        'Get Function
        With cmdSelResHisFunction
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Function", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With

        ' Get Documents
        allVariables.AddRange(GetDocumentLinks(instrumentCodes.EventCode, ParentTypes.FUNCHISTORY, "Calibration.Function", dataConnection))

        'Get calprocedure
        With cmdSelResHisProcedure
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Calibration.Procedure", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With
        ' Adds a fixed REJECTIFERROR record with an empty string value to the history procedure
        ' group. The same record is added to Current.Procedure later.
        allVariables.Add(New BxData.RecordObj("Calibration.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))


        ' Get Documents
        allVariables.AddRange(GetDocumentLinks(instrumentCodes.EventCode, ParentTypes.CALPROCEDUREHISTORY, "Calibration.Procedure", dataConnection))


        ' Stays 0 when the event query returns no row or a null EVENTCODE. That sends control to
        ' the SetEventClass fallback below.
        Dim eventCode1 As Integer = 0

        'Get eventspecific fields
        With cmdSelResHisEvent
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("CODE").Value = repeatObj.RepeatCode
            rdr = .ExecuteReader(CommandBehavior.SingleResult)
            If rdr.Read Then
                If Not IsDBNull(rdr("EVENTCODE")) Then
                    eventCode1 = CInt(rdr("EVENTCODE"))
                End If
                ' Drains the remaining rows, so only the first row's EVENTCODE is used and the
                ' reader is at its end before it is closed.
                Do While rdr.Read
                Loop
            End If
        End With

        ' Closed here because this reader is read inline rather than handed to a helper. The
        ' variable is reassigned by later inline reads.
        If (rdr.IsClosed = False) Then
            rdr.Close()
        End If
        ' Recomputes the event class before _bUserDefinedTrFuncPoints is tested. It uses the
        ' stored event code when one was found; otherwise it uses the repeat code and function
        ' code, as at the start.
        If (eventCode1 <> 0) Then
            GetEventClass(dataConnection, eventCode1)
        Else
            SetEventClass(dataConnection, repeatObj.RepeatCode, Joints.PosFuncCode)
        End If

        ' Determine if User Defined points
        If _bUserDefinedTrFuncPoints Then

            With cmdSelResHisNominalPoints
                Dim slopeText As String

                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("CODE").Value = repeatObj.RepeatCode
                ' ENTITYROLECODE is Input for every nominal-point query in this method, whether
                ' the input or the output side is requested.
                .Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                Dim bUseTheSameNominalPointsForOutputPoints As Boolean

                ' Only the OUTPUTPOINTS column of the first row matters. When there is no row or
                ' the value is null, the flag stays False.
                rdr = .ExecuteReader(CommandBehavior.SingleResult)
                If rdr.Read Then
                    If Not IsDBNull(rdr("OUTPUTPOINTS")) Then
                        bUseTheSameNominalPointsForOutputPoints = CBool(rdr("OUTPUTPOINTS"))
                    End If
                    Do While rdr.Read
                    Loop
                End If

                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If


                ' Determine Slope text
                If bUseTheSameNominalPointsForOutputPoints = False Then

                    ' The same command is executed again, so it is rebound and its parameters are
                    ' set once more first.
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    .Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                    ' The slope text is the Value of the first record GetNominalPoints returns,
                    ' called with slope 0, so at least one record must come back. True requests
                    ' the input side when outputs have their own points; False requests the output
                    ' side when they reuse the input points.
                    slopeText = CType(GetNominalPoints("Calibration.Procedure", True, .ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString

                Else

                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    .Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                    slopeText = CType(GetNominalPoints("Calibration.Procedure", False, .ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString

                End If


                ' Get subrange ( if any )
                Dim fullInputSpan As New ValtaRa.Range
                Dim fullOutputSpan As New ValtaRa.Range

                ' Fills the full input and output spans from the repeat's history. They are passed
                ' unchanged to GetUserDefinedNominalPoints together with the slope text and the
                ' shared-points flag.
                Me.GetRangesByRepeatCode(repeatObj.RepeatCode, dataConnection.DbConnection, fullInputSpan, fullOutputSpan)


                With cmdSelResHisUserDefinedTrFuncPoints
                    .Connection = dataConnection.DbConnection
                    .Parameters("CODE").Value = repeatObj.RepeatCode
                    allVariables.AddRange(GetUserDefinedNominalPoints("Calibration.Procedure", .ExecuteReader(CommandBehavior.SingleResult), slopeText, bUseTheSameNominalPointsForOutputPoints, fullInputSpan, fullOutputSpan))
                End With
                'cmdSelResHisUserDefinedTrFuncPoints

            End With 'cmdSelResHisNominalPoints

        Else


            ' Get nominal points
            Dim functionSlope As Double = Me.GetResHisSlope(dataConnection, repeatObj.RepeatCode)

            ' Without user-defined points, both calls use the slope from GetResHisSlope. The
            ' command is rebound and every parameter is set again before the second execution.
            With cmdSelResHisNominalPoints
                'FIRST input, THEN output
                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("CODE").Value = repeatObj.RepeatCode
                .Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                allVariables.AddRange(GetNominalPoints("Calibration.Procedure", True, .ExecuteReader(CommandBehavior.SingleResult), functionSlope))
                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("CODE").Value = repeatObj.RepeatCode
                .Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                allVariables.AddRange(GetNominalPoints("Calibration.Procedure", False, .ExecuteReader(CommandBehavior.SingleResult), functionSlope))
            End With 'cmdSelResHisNominalPoints

        End If

#If CONFIG <> "Web" Then

        ' CURRENT Variables

        'Get position
        With cmdSelectPosPosition
            ' The Current.* sections are compiled only when CONFIG is not Web. In the Web build,
            ' the method goes straight from the history nominal points to the recommended
            ' calibrators.
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Current.Position", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With
        'Get position SBY data
        With cmdSelectPosPosSign
            ' Fields from this second position query join the same Current.Position group as the
            ' first.
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Current.Position", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With

        ' Get Documents
        allVariables.AddRange(GetDocumentLinks(Joints.PosCode, ParentTypes.POSITION, "Current.Position", dataConnection))

        ' Read Planthiearchy
        With cmdGetPosPlantCode
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            ' GetPlantStructure builds the plant hierarchy records using _sPlantSeparator. This is
            ' the only query here run with SingleRow, so only its first row is expected.
            allVariables.AddRange(Me.GetPlantStructure("Current.Position", _sPlantSeparator, .ExecuteReader(CommandBehavior.SingleRow), dataConnection.DbConnection))
        End With

        ' Get device
        With cmdSelectPosDevice
            ' Device queries need both POSCODE and DEVCODE, while the device documents below are
            ' keyed by DevCode alone.
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            .Parameters("DEVCODE").Value = Joints.DevCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Current.Device", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With
        ' Get device SBY data
        With cmdSelectPosDevSign
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            .Parameters("DEVCODE").Value = Joints.DevCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Current.Device", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With

        ' Get Documents
        allVariables.AddRange(GetDocumentLinks(Joints.DevCode, ParentTypes.DEVICE, "Current.Device", dataConnection))

        'Get function
        With cmdSelectPosFunction
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            .Parameters("FUNCCODE").Value = Joints.PosFuncCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Current.Function", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With

        ' Get Documents
        allVariables.AddRange(GetDocumentLinks(Joints.PosFuncCode, ParentTypes.FUNC, "Current.Function", dataConnection))

        'Get Function's Entity
        With cmdSelectPosFuncEntity
            ' The function entity goes through ReadEntityFieldsFromDataset, unlike the function
            ' fields above, but its records land in the same Current.Function group.
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            .Parameters("FUNCCODE").Value = Joints.PosFuncCode
            allVariables.AddRange(Me.ReadEntityFieldsFromDataset("Current.Function", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With

        'Get Current procedure
        With cmdSelectPosCalProcedure
            .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            .Parameters("POSCODE").Value = Joints.PosCode
            .Parameters("FUNCCODE").Value = Joints.PosFuncCode
            allVariables.AddRange(Me.ReadFieldsFromDataset("Current.Procedure", .ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVariables))
        End With
        allVariables.Add(New BxData.RecordObj("Current.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))

        Dim caProcCode As Integer

        ' A DBNull scalar makes CInt throw, and so does any failure of the query. Either way the
        ' Catch still adds document links, using code 0. A Nothing scalar converts to 0 without an
        ' exception.
        Try
            With cmdGetProcCodeByFuncCode
                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("FUNCCODE").Value = Joints.PosFuncCode
                caProcCode = CInt(.ExecuteScalar())
            End With
            allVariables.AddRange(GetDocumentLinks(caProcCode, ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))
        Catch
            allVariables.AddRange(GetDocumentLinks(0, ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))
        End Try


        ' Determine if points are user defined
        If GetCurTransferFunction(dataConnection, Joints.PosFuncCode) = TrFunTypes.UserDefined Then

            ' Follows the history user-defined path above, with two differences: the query is
            ' keyed by POSCODE and FUNCCODE, and the spans come from the function's range columns
            ' instead of GetRangesByRepeatCode.
            With cmdGetPosCurNominalPoints

                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("POSCODE").Value = Joints.PosCode
                .Parameters("FUNCCODE").Value = Joints.PosFuncCode
                .Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                Dim bUseTheSameNominalPointsForOutputPoints As Boolean
                rdr = .ExecuteReader(CommandBehavior.SingleResult)
                If rdr.Read Then
                    If Not IsDBNull(rdr("OUTPUTPOINTS")) Then
                        bUseTheSameNominalPointsForOutputPoints = CBool(rdr("OUTPUTPOINTS"))
                    End If
                    Do While rdr.Read
                    Loop
                End If

                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If

                Dim slopeText As String

                ' Determine Slope text
                If bUseTheSameNominalPointsForOutputPoints = False Then

                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("POSCODE").Value = Joints.PosCode
                    .Parameters("FUNCCODE").Value = Joints.PosFuncCode
                    .Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                    ' As in the history path, this needs at least one record from
                    ' GetNominalPoints, and only its Value is kept as text.
                    slopeText = CType(GetNominalPoints("Current.Procedure", True, .ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString

                Else

                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    .Parameters("POSCODE").Value = Joints.PosCode
                    .Parameters("FUNCCODE").Value = Joints.PosFuncCode
                    .Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                    slopeText = CType(GetNominalPoints("Current.Procedure", False, .ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString

                End If


                ' Get subrange ( if any )
                With cmdSelCurFunctionSpanByFuncCode
                    .Connection = dataConnection.DbConnection
                    .Parameters("FUNCCODE").Value = Joints.PosFuncCode

                    rdr = .ExecuteReader(CommandBehavior.SingleResult)

                    Dim fullInputSpan As New ValtaRa.Range
                    Dim fullOutputSpan As New ValtaRa.Range

                    If rdr.Read Then

                        ' Each bound is set only when its column is not null, parsed from the
                        ' column's text with away-from-zero rounding. A null column leaves that
                        ' bound as New Range created it.
                        If Not IsDBNull(rdr("INPUTRANGE0")) Then
                            fullInputSpan.Low = New ValtaRa.Value(CStr(rdr("INPUTRANGE0")), ValtaRa.Value.UseAwayFromZeroRounding)
                        End If

                        If Not IsDBNull(rdr("INPUTRANGE100")) Then
                            fullInputSpan.High = New ValtaRa.Value(CStr(rdr("INPUTRANGE100")), ValtaRa.Value.UseAwayFromZeroRounding)
                        End If

                        If Not IsDBNull(rdr("OUTPUTRANGE0")) Then
                            fullOutputSpan.Low = New ValtaRa.Value(CStr(rdr("OUTPUTRANGE0")), ValtaRa.Value.UseAwayFromZeroRounding)
                        End If

                        If Not IsDBNull(rdr("OUTPUTRANGE100")) Then
                            fullOutputSpan.High = New ValtaRa.Value(CStr(rdr("OUTPUTRANGE100")), ValtaRa.Value.UseAwayFromZeroRounding)
                        End If

                    End If

                    ' The span reader is closed before the user-defined points query executes on
                    ' the same connection.
                    If (rdr.IsClosed = False) Then
                        rdr.Close()
                    End If

                    'Get user defined points
                    With cmdGetCurUserDefinedTrFuncPoints
                        .Connection = dataConnection.DbConnection
                        .Parameters("FUNCCODE").Value = Joints.PosFuncCode

                        ' Receives the slope text, the shared-points flag and both spans read
                        ' above, and files its records under Current.Procedure.
                        allVariables.AddRange(GetUserDefinedNominalPoints("Current.Procedure", .ExecuteReader(CommandBehavior.SingleResult), slopeText, bUseTheSameNominalPointsForOutputPoints, fullInputSpan, fullOutputSpan))

                    End With

                End With

            End With

        Else

            ' Get nominal points
            Dim functionSlope As Double = Me.GetCurPosSlope(dataConnection, Joints.PosCode, Joints.PosFuncCode)

            'first input, then output
            With cmdGetPosCurNominalPoints
                ' The slope here comes from GetCurPosSlope for the position and function. Every
                ' parameter is set again before the second execution.
                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("POSCODE").Value = Joints.PosCode
                .Parameters("FUNCCODE").Value = Joints.PosFuncCode
                .Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                allVariables.AddRange(GetNominalPoints("Current.Procedure", True, .ExecuteReader(CommandBehavior.SingleResult), functionSlope))
                .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                .Parameters("POSCODE").Value = Joints.PosCode
                .Parameters("FUNCCODE").Value = Joints.PosFuncCode
                .Parameters("ENTITYROLECODE").Value = EntityRoles.Input
                allVariables.AddRange(GetNominalPoints("Current.Procedure", False, .ExecuteReader(CommandBehavior.SingleResult), functionSlope))
            End With
        End If
#End If

        ' Each of the last three helpers takes the list and returns the one used next, so each
        ' works on the output of the previous one. This call passes the function code, 0 and True.
        allVariables = GetRecommendedCalibrators(allVariables, Joints.PosFuncCode, 0, True, dataConnection)

        allVariables = GetCheckListVariables(allVariables, dataConnection, Joints.PosFuncCode, repeatObj.RepeatCode)

        ' getSystemData runs last and also receives userId, dummy and the exclusion list.
        allVariables = getSystemData(allVariables, userId, dataConnection, dummy, excludeVariables)


        ' ArrayList.ToArray with a Type throws InvalidCastException if any element is not a
        ' RecordObj, so every helper above must add only RecordObj entries.
        Return CType(allVariables.ToArray(GetType(ValleRo.BxData.RecordObj)), ValleRo.BxData.RecordObj())


    End Function

End Class
