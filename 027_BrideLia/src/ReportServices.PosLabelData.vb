' Gathers every record that a calibration position label report needs, as one flat array of
' RecordObj items, each tagged with a dotted section name. A single method runs a fixed series of
' prepared commands on the caller's connection. It first reads the historical calibration data
' keyed by the repeat code into "Calibration.*" sections, then reads the position's current data
' keyed by the position, device and function codes in the joint object into "Current.*" sections.
' Along the way it adds document links, nominal points and plant structure. Finally it hands the
' whole list through the recommended calibrators, checklist variables and system data helpers
' before returning it.
Imports System.Runtime.InteropServices
Imports FensaVik
Imports TalbedexVerifyLib
Imports ValtaRa.Constants
Imports TalbedexReportDefs

Imports TalbedexAppCalculationDef
Imports TalbedexAppCalculation
Imports AldeNex
Imports System.Xml.Serialization

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

#Region " Calibration Sheet "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns data for Position report
    ''' </summary>
    ''' <returns>
    ''' Array of <see cref="BxData.RecordObj">RecordObj</see>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function GetPosLabelData(ByVal userId As String, _
                Byval dataConnection As ValleRo.IDataConnection, _
                ByVal Joints As ValleRo.BxData.JointObj,
                ByVal repeatCode As Integer,
                ByVal dummy As Boolean) _
                    As ValleRo.BxData.RecordObj() _
                    Implements ValleRo.IReportServices.GetPosLabelData

        Dim res As New ArrayList
        Dim excludeVars As New ArrayList

        ' Runs before any of the class-level flags (_bSwitch, _bScale, _bUserDefinedTrFuncPoints)
        ' are tested below, so any state it establishes is in place when those branches are
        ' chosen.
        SetEventClass(dataConnection, repeatCode, Joints.PosFuncCode)

        ' Each prepared command is re-bound to the caller's connection before its parameters are
        ' set, because the same command objects are reused across calls and within this method.
        cmdSelectExcludeVars.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' The twelve table names, from current tables through their history counterparts, are all
        ' passed in one query, so a single exclusion list covers every section read below.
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

        ' The exclusion list read here is handed to every ReadFieldsFromDataset and
        ' ReadEntityFieldsFromDataset call, and to the system data step at the end, so a column
        ' named in it is left out consistently across all sections.
        excludeVars = ReadExcludeVars(cmdSelectExcludeVars.ExecuteReader(CommandBehavior.SingleResult))

        ' Stays 0 when the history event query returns no row or a NULL EVENTCODE. The 0 then
        ' flows into every history document link lookup and into the event class choice further
        ' down.
        Dim eventCode As Integer = 0
        cmdSelResHisEvent.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisEvent.Parameters("CODE").Value = repeatCode
        Dim reader As IDataReader = cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult)

        ' Only the first row's EVENTCODE is used. The empty loop reads through any further rows so
        ' the reader is at its end before it is closed and the same command is reused.
        If reader.Read Then
            If Not IsDBNull(reader("EVENTCODE")) Then
                eventCode = CType(reader("EVENTCODE"), Integer)
            End If
            While reader.Read

            End While
        End If

        ' The reader must be closed here, because cmdSelResHisEvent is executed again below for
        ' the results section.
        If Not reader.IsClosed Then reader.Close()

        cmdSelResHisPosition.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisPosition.Parameters("CODE").Value = repeatCode
        ' Each history block pairs a field read with a document link lookup for the matching
        ' history parent type, using the event code found above rather than the repeat code.
        res.AddRange(ReadFieldsFromDataset("Calibration.Position", cmdSelResHisPosition.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        res.AddRange(GetDocumentLinks(eventCode, ValtaRa.Constants.ParentTypes.POSITIONHISTORY, "Calibration.Position", dataConnection))

        cmdSelResHisDevice.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisDevice.Parameters("CODE").Value = repeatCode
        res.AddRange(ReadFieldsFromDataset("Calibration.Device", cmdSelResHisDevice.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        res.AddRange(GetDocumentLinks(eventCode, ValtaRa.Constants.ParentTypes.DEVICEHISTORY, "Calibration.Device", dataConnection))

        cmdSelResHisEvent.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisEvent.Parameters("CODE").Value = repeatCode
        ' The event, signature and repeat queries all write into the same "Calibration.Results"
        ' section, so their fields sit side by side in one section of the report.
        res.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        cmdSelResHisSignature.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisSignature.Parameters("CODE").Value = repeatCode
        res.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisSignature.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        cmdSelResHisCalrepeat.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisCalrepeat.Parameters("CODE").Value = repeatCode
        res.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResHisCalrepeat.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        res.AddRange(GetDocumentLinks(eventCode, ValtaRa.Constants.ParentTypes.EVENTHISTORY, "Calibration.Results", dataConnection))

        ' The flags pick which test point sets feed the maximum uncertainty records. For example,
        ' with dummy False, _bSwitch False and _bScale True, only the scale query below runs. With
        ' dummy True, both the regular and switch queries run, and the scale query also runs if
        ' _bScale is set.
        If dummy Or (Not _bSwitch And Not _bScale) Then
            cmdGetTestPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetTestPointsByRepeatCode.Parameters("REPEATCODE").Value = repeatCode
            ' Regular and scale points share GetMaxUncertaintyForRegularPoints. Only switch points
            ' use their own helper.
            res.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetTestPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
        End If

        If dummy Or _bSwitch Then
            cmdGetSwitchPointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetSwitchPointsByRepeatCode.Parameters("REPEATCODE").Value = repeatCode
            res.AddRange(GetMaxUncertaintyForSwitchPoints(cmdGetSwitchPointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
        End If

        If _bScale Then
            cmdGetScalePointsByRepeatCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetScalePointsByRepeatCode.Parameters("REPEATCODE").Value = repeatCode
            res.AddRange(GetMaxUncertaintyForRegularPoints(cmdGetScalePointsByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)))
        End If

        ' Switch functions report their set and reset calibration results. All others report their
        ' regular input and output calibration results. Exactly one of the two pairs is read.
        If _bSwitch Then

            cmdSelResSwiSetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResSwiSetCalib.Parameters("CODE").Value = repeatCode
            res.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiSetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

            cmdSelResSwiResetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResSwiResetCalib.Parameters("CODE").Value = repeatCode
            res.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiResetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        Else

            cmdSelResRegInputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResRegInputCalib.Parameters("CODE").Value = repeatCode
            res.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegInputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

            cmdSelResRegOutputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResRegOutputCalib.Parameters("CODE").Value = repeatCode
            res.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegOutputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        End If

        ' The repeat-level entity query is executed twice: once to test whether it has rows, and
        ' again to read them. If it has none, the event-level entity rows are used for the results
        ' section instead.
        cmdSelResHisRepeatEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisRepeatEntity.Parameters("CODE").Value = repeatCode
        If TestIfDataExist(cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult)) Then
            res.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisRepeatEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        Else
            cmdSelResHisEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisEntity.Parameters("CODE").Value = repeatCode
            res.AddRange(ReadEntityFieldsFromDataset("Calibration.Results", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        End If

        ' Runs regardless of the branch above, placing the event-level entity fields in the
        ' "Calibration.Function" section as well.
        cmdSelResHisEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisEntity.Parameters("CODE").Value = repeatCode
        res.AddRange(ReadEntityFieldsFromDataset("Calibration.Function", cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        cmdSelResHisFunction.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisFunction.Parameters("CODE").Value = repeatCode
        res.AddRange(ReadFieldsFromDataset("Calibration.Function", cmdSelResHisFunction.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        res.AddRange(GetDocumentLinks(eventCode, ValtaRa.Constants.ParentTypes.FUNCHISTORY, "Calibration.Function", dataConnection))

        cmdSelResHisProcedure.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisProcedure.Parameters("CODE").Value = repeatCode
        res.AddRange(ReadFieldsFromDataset("Calibration.Procedure", cmdSelResHisProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        ' Adds a fixed REJECTIFERROR record with an empty string value, so the procedure section
        ' always contains this field whatever the procedure query returned.
        res.Add(New ValleRo.BxData.RecordObj("Calibration.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))
        res.AddRange(GetDocumentLinks(eventCode, ValtaRa.Constants.ParentTypes.CALPROCEDUREHISTORY, "Calibration.Procedure", dataConnection))

        ' When a history event was found, the event class is taken from that event. Otherwise the
        ' setup call made at the start is repeated. Either way, this comes right before
        ' _bUserDefinedTrFuncPoints is tested.
        If eventCode <> 0 Then
            GetEventClass(dataConnection, eventCode)
        Else
            SetEventClass(dataConnection, repeatCode, Joints.PosFuncCode)
        End If

        ' Historical nominal points: user-defined transfer functions are read from their own point
        ' table along with the recorded ranges, while other functions get input and output nominal
        ' points scaled by the recorded slope.
        If _bUserDefinedTrFuncPoints Then
            Dim bOutputPoints As Boolean

            Dim sInput As String
            cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatCode
            ' This first query, with the Output role, is used only to read the OUTPUTPOINTS flag
            ' from its first row. Any further rows are drained before the reader is closed.
            cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output

            reader = cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

            If reader.Read Then
                If Not IsDBNull(reader("OUTPUTPOINTS")) Then
                    bOutputPoints = CType(reader("OUTPUTPOINTS"), Boolean)
                End If
                While reader.Read

                End While
            End If

            If Not reader.IsClosed Then reader.Close()

            ' bOutputPoints stays False when there is no row or the column is NULL, so in those
            ' cases the Input role is used.
            If bOutputPoints = False Then
                cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatCode
                cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                ' Takes the Value of the first record returned by GetNominalPoints, called with
                ' slope 0, as the text passed to GetUserDefinedNominalPoints alongside the flag
                ' and ranges.
                sInput = CType(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString

            Else
                cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatCode
                cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output

                sInput = CType(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString
            End If

            Dim rngIn As New ValtaRa.Range
            Dim rngOut As New ValtaRa.Range
            ' Fills the input and output ranges, passed by the caller, with the ranges recorded
            ' for this repeat code, for use when building the user-defined points.
            GetRangesByRepeatCode(repeatCode, dataConnection.DbConnection, rngIn, rngOut)

            ' This command is bound by setting Connection directly rather than through
            ' TalbedexDbSetDbInfo, unlike most commands in this method.
            cmdSelResHisUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
            cmdSelResHisUserDefinedTrFuncPoints.Parameters("CODE").Value = repeatCode
            res.AddRange(GetUserDefinedNominalPoints("Calibration.Procedure", _
                            cmdSelResHisUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), _
                            sInput, bOutputPoints, rngIn, rngOut) _
                        )
        Else


            ' The same slope is applied to both the input and the output nominal points below.
            Dim dSlope As Double = GetResHisSlope(dataConnection, repeatCode)

            cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatCode
            cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
            ' The two calls differ only in the entity role parameter and the Boolean argument
            ' (True for input, False for output), so input points are added to the list before
            ' output points.
            res.AddRange(GetNominalPoints("Calibration.Procedure", True, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dSlope))

            cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatCode
            cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
            res.AddRange(GetNominalPoints("Calibration.Procedure", False, cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dSlope))

        End If

        'end section History
        cmdSelectPosPosition.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' From here on the keys come from the joint object (position, device and function codes)
        ' instead of the repeat code. The results go into "Current.*" sections.
        cmdSelectPosPosition.Parameters("POSCODE").Value = Joints.PosCode
        res.AddRange(ReadFieldsFromDataset("Current.Position", cmdSelectPosPosition.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        cmdSelectPosPosSign.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectPosPosSign.Parameters("POSCODE").Value = Joints.PosCode
        ' Position fields and position signature fields share the "Current.Position" section.
        res.AddRange(ReadFieldsFromDataset("Current.Position", cmdSelectPosPosSign.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        res.AddRange(GetDocumentLinks(Joints.PosCode, ValtaRa.Constants.ParentTypes.Position, "Current.Position", dataConnection))

        cmdGetPosPlantCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdGetPosPlantCode.Parameters("POSCODE").Value = Joints.PosCode
        ' Uses SingleRow, so only the first plant code row is passed to GetPlantStructure. That
        ' method also receives the raw connection and the plant separator kept on the class.
        res.AddRange(GetPlantStructure("Current.Position", _sPlantSeparator, cmdGetPosPlantCode.ExecuteReader(CommandBehavior.SingleRow), dataConnection.DbConnection))

        cmdSelectPosDevice.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectPosDevice.Parameters("POSCODE").Value = Joints.PosCode
        ' Device queries take both the position code and the device code. Document links for the
        ' device are keyed by the device code alone.
        cmdSelectPosDevice.Parameters("DEVCODE").Value = Joints.DevCode
        res.AddRange(ReadFieldsFromDataset("Current.Device", cmdSelectPosDevice.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        cmdSelectPosDevSign.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectPosDevSign.Parameters("POSCODE").Value = Joints.PosCode
        cmdSelectPosDevSign.Parameters("DEVCODE").Value = Joints.DevCode
        res.AddRange(ReadFieldsFromDataset("Current.Device", cmdSelectPosDevSign.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        res.AddRange(GetDocumentLinks(Joints.DevCode, ValtaRa.Constants.ParentTypes.Device, "Current.Device", dataConnection))

        cmdSelectPosFunction.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectPosFunction.Parameters("POSCODE").Value = Joints.PosCode
        cmdSelectPosFunction.Parameters("FUNCCODE").Value = Joints.PosFuncCode
        res.AddRange(ReadFieldsFromDataset("Current.Function", cmdSelectPosFunction.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        cmdSelectPosFuncEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectPosFuncEntity.Parameters("POSCODE").Value = Joints.PosCode
        cmdSelectPosFuncEntity.Parameters("FUNCCODE").Value = Joints.PosFuncCode
        ' The function's entity fields are read with the entity-aware reader into the same section
        ' as the function's plain fields.
        res.AddRange(ReadEntityFieldsFromDataset("Current.Function", cmdSelectPosFuncEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))

        res.AddRange(GetDocumentLinks(Joints.PosFuncCode, ValtaRa.Constants.ParentTypes.FUNC, "Current.Function", dataConnection))

        cmdSelectPosCalProcedure.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelectPosCalProcedure.Parameters("POSCODE").Value = Joints.PosCode
        cmdSelectPosCalProcedure.Parameters("FUNCCODE").Value = Joints.PosFuncCode
        res.AddRange(ReadFieldsFromDataset("Current.Procedure", cmdSelectPosCalProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeVars))
        ' Same fixed REJECTIFERROR record as in the history procedure section, here for the
        ' current procedure.
        res.Add(New ValleRo.BxData.RecordObj("Current.Procedure", "REJECTIFERROR", System.Type.GetType("System.String"), "", 1))
        Dim nCalibProcCode As Integer
        Try
            cmdGetProcCodeByFuncCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetProcCodeByFuncCode.Parameters("FUNCCODE").Value = Joints.PosFuncCode
            ' ExecuteScalar returns the procedure code linked to the function. If the lookup or
            ' the Integer conversion throws, the Catch block still adds procedure document links,
            ' using code 0.
            nCalibProcCode = CType(cmdGetProcCodeByFuncCode.ExecuteScalar(), Integer)
            res.AddRange(GetDocumentLinks(nCalibProcCode, ValtaRa.Constants.ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))

        Catch
            res.AddRange(GetDocumentLinks(0, ValtaRa.Constants.ParentTypes.CALPROCEDURE, "Current.Procedure", dataConnection))
        End Try


        ' Unlike the history part, which tests _bUserDefinedTrFuncPoints, this branch is chosen by
        ' the function's current transfer function type.
        If GetCurTransferFunction(dataConnection, Joints.PosFuncCode) = TrFunTypes.UserDefined Then

            Dim bOutputPoints As Boolean

            Dim sInput As String
            cmdGetPosCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = Joints.PosCode
            cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = Joints.PosFuncCode
            ' As in the history part, this Output role query only supplies the OUTPUTPOINTS flag
            ' from its first row. A missing row or NULL leaves the flag False, which selects the
            ' Input role below.
            cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output

            reader = cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

            If reader.Read Then
                If Not IsDBNull(reader("OUTPUTPOINTS")) Then
                    bOutputPoints = CType(reader("OUTPUTPOINTS"), Boolean)
                End If
                While reader.Read

                End While
            End If

            If Not reader.IsClosed Then reader.Close()

            If bOutputPoints = False Then
                cmdGetPosCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = Joints.PosCode
                cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = Joints.PosFuncCode
                cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input

                ' The first nominal point value, read with slope 0, becomes the text passed to
                ' GetUserDefinedNominalPoints.
                sInput = CType(GetNominalPoints("Current.Procedure", True, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString
            Else
                cmdGetPosCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = Joints.PosCode
                cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = Joints.PosFuncCode
                cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output

                sInput = CType(GetNominalPoints("Current.Procedure", False, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), 0)(0), ValleRo.BxData.RecordObj).Value.ToString
            End If

            cmdSelCurFunctionSpanByFuncCode.Connection = dataConnection.DbConnection
            cmdSelCurFunctionSpanByFuncCode.Parameters("FUNCCODE").Value = Joints.PosFuncCode

            ' The current function span supplies the ranges here, whereas the history part uses
            ' GetRangesByRepeatCode. Only the first row is read.
            reader = cmdSelCurFunctionSpanByFuncCode.ExecuteReader(CommandBehavior.SingleResult)

            Dim rngIn As New ValtaRa.Range, rngOut As New ValtaRa.Range

            If reader.Read Then
                ' Each bound is parsed from its stored string with the away-from-zero rounding
                ' option. A NULL column leaves that bound as the freshly constructed Range has it.
                If Not IsDBNull(reader("INPUTRANGE0")) Then
                    rngIn.Low = New ValtaRa.Value(CType(reader("INPUTRANGE0"), String), ValtaRa.Value.UseAwayFromZeroRounding)
                End If
                If Not IsDBNull(reader("INPUTRANGE100")) Then
                    rngIn.High = New ValtaRa.Value(CType(reader("INPUTRANGE100"), String), ValtaRa.Value.UseAwayFromZeroRounding)
                End If
                If Not IsDBNull(reader("OUTPUTRANGE0")) Then
                    rngOut.Low = New ValtaRa.Value(CType(reader("OUTPUTRANGE0"), String), ValtaRa.Value.UseAwayFromZeroRounding)
                End If
                If Not IsDBNull(reader("OUTPUTRANGE100")) Then
                    rngOut.High = New ValtaRa.Value(CType(reader("OUTPUTRANGE100"), String), ValtaRa.Value.UseAwayFromZeroRounding)
                End If
            End If

            If Not reader.IsClosed Then reader.Close()

            cmdGetCurUserDefinedTrFuncPoints.Connection = dataConnection.DbConnection
            cmdGetCurUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = Joints.PosFuncCode
            res.AddRange(GetUserDefinedNominalPoints("Current.Procedure", _
                            cmdGetCurUserDefinedTrFuncPoints.ExecuteReader(CommandBehavior.SingleResult), _
                            sInput, bOutputPoints, rngIn, rngOut) _
                        )

        Else

            ' The current slope is looked up by position and function code, then applied to both
            ' the input and output nominal points.
            Dim dSlope As Double = GetCurPosSlope(dataConnection, Joints.PosCode, Joints.PosFuncCode)

            cmdGetPosCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = Joints.PosCode
            cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = Joints.PosFuncCode
            cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Input
            res.AddRange(GetNominalPoints("Current.Procedure", True, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dSlope))

            cmdGetPosCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = Joints.PosCode
            cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = Joints.PosFuncCode
            cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = EntityRoles.Output
            res.AddRange(GetNominalPoints("Current.Procedure", False, cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult), dSlope))

        End If

        'end section Current
        res = GetRecommendedCalibrators(res, Joints.PosFuncCode, 0, True, dataConnection)

        ' Checklist variables are looked up with both the current function code and the historical
        ' repeat code.
        res = GetCheckListVariables(res, dataConnection, Joints.PosFuncCode, repeatCode)

        'get common system data
        res = getSystemData(res, userId, dataConnection, dummy, excludeVars)

        ' Converts the untyped list into a typed RecordObj array. Every element added above must
        ' be a RecordObj, or the conversion fails.
        Return CType(res.ToArray(GetType(ValleRo.BxData.RecordObj)), ValleRo.BxData.RecordObj())

    End Function
#End Region


End Class
