' Writes one calibration procedure row and all the rows that hang off it, inside the connection
' and transaction the caller supplies. InsertProcedure fills the shared insert command's
' parameters from the procedure object, choosing defaults or database nulls case by case and
' branching on the concrete procedure subtype, then executes it. It then reads back the new
' procedure code, and that code keys every later write: document links, the note updates,
' calibration point lists or checklist groups, and recommended calibrators. The steps must keep
' this order because each later write needs the code, and commit or rollback is left to the
' caller.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Collections.Concurrent
Imports ValtaRa


Partial Public Class DbIOCalProcedure
    Inherits System.ComponentModel.Component

#Region "Database Command Components"
#End Region 'Database Command Components

#Region "Create Commands"

#End Region 'Create Commands

#Region "Instance Methods (CRUD for main objects)"

    ''' <summary>
    ''' Inserts a "Cal Procedure" - entity into database.
    ''' </summary>
    ''' <param name="saveSource">Creation from the object</param>
    ''' <param name="calnProcedure">The base "Cal Procedure"</param>
    Public Sub InsertProcedure(ByVal saveSource As Constants.SaveSources, ByVal calnProcedure As CalnProcedure, ByVal funcCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, ByVal calInfo As GetDefaultCalibrationInfo, Optional ByVal recommendedCalibrators As ArrayList = Nothing)

        ' Filled only after the main insert has run; every later write in this method uses it as
        ' the parent key, so no step that needs it may move above the code lookup.
        Dim newCode As Integer
        ' Local helper instance used only for converting and saving document links; the checklist
        ' and note truncation further down call the _dbIOGeneral member instead.
        Dim dbIOGeneral As New DbIOGeneral
        ' Never assigned, so it holds Date.MinValue, the default of a Date; the date checks below
        ' treat a value equal to it as unset and store a database null instead of the date.
        Dim thresholdDate As Date

#Region "Insert Procedure"

#Region "Set the Procedure parameters "

        ' Runs before the With block assigns any value. Several parameters are written only on
        ' some branches, such as ACCEPTANCECODE when RdnAcc is zero, CALPOINTDELAY when no delay
        ' unit is set, or INTERVAL on one of the extension paths, so those keep whatever state
        ' this call leaves them in. It must stay ahead of every assignment.
        AldeNex.Helpers.ClearParameters(cmdInsertProc.Parameters)

        ' set up connection and transaction  
        With cmdInsertProc
            ' The insert and every later command in this method attach to the caller's connection
            ' and transaction, and this method's own code neither commits nor rolls back, so after
            ' an exception the caller must undo the partial procedure.
            .Connection = connection
            .Transaction = transaction

            ' add the parameters and set the values

            .Parameters("FUNCCODE").Value = funcCode

            ' VB string equality treats Nothing as equal to an empty string, so a null name and an
            ' empty name both fall back to the name supplied by calInfo.getProcedure.
            If calnProcedure.Name = "" Then
                .Parameters("NAME").Value = calInfo.getProcedure
            Else
                .Parameters("NAME").Value = calnProcedure.Name
            End If

            ' A null or zero-length strategy is stored as a database null, never as an empty
            ' string; the work order number and classification below follow the same rule.
            If Not calnProcedure.CalibrationStrategy Is Nothing AndAlso calnProcedure.CalibrationStrategy.Length > 0 Then
                .Parameters("CALIBRATIONSTRATEGY").Value = calnProcedure.CalibrationStrategy
            Else
                .Parameters("CALIBRATIONSTRATEGY").Value = DBNull.Value
            End If

            If Not String.IsNullOrEmpty(calnProcedure.WorkOrderNumber) Then
                .Parameters("WORKORDERNUMBER").Value = calnProcedure.WorkOrderNumber
            Else
                .Parameters("WORKORDERNUMBER").Value = DBNull.Value
            End If

            ' Comparing an enum with Nothing compares it with zero, so a status whose value is
            ' zero is replaced by Closed rather than stored as itself. The same zero test chooses
            ' the defaults for the due date, start date, acceptance, advancement, scalability and
            ' scale codes further down.
            If Not calnProcedure.WorkOrderStatus = Nothing Then
                .Parameters("WORKORDERSTATUSCODE").Value = CInt(calnProcedure.WorkOrderStatus)
            Else
                .Parameters("WORKORDERSTATUSCODE").Value = Constants.WorkOrderStatuses.Closed

            End If

            ' A date still equal to Date.MinValue is stored as null. Any other date goes through
            ' ToShortDateString and back through CDate, which drops the time of day: a start at
            ' half past three in the afternoon is stored as midnight of the same day. Both
            ' conversions use the current culture.
            If Not calnProcedure.WorkOrderStartDate.Equals(thresholdDate) Then
                .Parameters("WORKORDERSTARTDATE").Value = CDate(calnProcedure.WorkOrderStartDate.ToShortDateString)
            Else
                .Parameters("WORKORDERSTARTDATE").Value = DBNull.Value
            End If

            ' The end date follows the start date rule: unset gives null, otherwise only the day
            ' part is kept.
            If Not calnProcedure.WorkOrderEndDate.Equals(thresholdDate) Then
                .Parameters("WORKORDERENDDATE").Value = CDate(calnProcedure.WorkOrderEndDate.ToShortDateString)
            Else
                .Parameters("WORKORDERENDDATE").Value = DBNull.Value
            End If

            If Not calnProcedure.Classification Is Nothing AndAlso calnProcedure.Classification.Length > 0 Then
                .Parameters("CLASSIFICATION").Value = calnProcedure.Classification
            Else
                .Parameters("CLASSIFICATION").Value = DBNull.Value
            End If

            ' These values are copied straight from the object with no null or default handling,
            ' so the caller must supply usable values for them.
            .Parameters("QUALITY").Value = calnProcedure.QualitySys
            .Parameters("ENVIRONMENT").Value = calnProcedure.Environment
            .Parameters("LOOPSUPPLYCODE").Value = CInt(calnProcedure.LoopSupply)
            .Parameters("INPUTLOOPSUPPLYCODE").Value = CInt(calnProcedure.LoopSupplyInput)
            ' Accuracy ratio and drift margin are always written as null by this insert, whatever
            ' the procedure holds.
            .Parameters("ACCURATIO").Value = DBNull.Value
            .Parameters("DRIFTMARG").Value = DBNull.Value
            .Parameters("REJECTIFCALIBRATOROVERDUE").Value = calnProcedure.RejectIfCalibratorOverdue

            ' Three codes come from the interval object. Worked case with CalnIntrvl present,
            ' DueDateMode zero and StartDateMode zero, saved from the as-shown tab: the due date
            ' mode becomes OneYear, the start date mode becomes null, and the interval mode
            ' depends only on the interval's runtime type.
            If Not calnProcedure.CalnIntrvl Is Nothing Then
                If Not calnProcedure.CalnIntrvl.DueDateMode = Nothing Then
                    .Parameters("DUEDATEMODECODE").Value = CInt(calnProcedure.CalnIntrvl.DueDateMode)
                Else
                    .Parameters("DUEDATEMODECODE").Value = Constants.DueDateModes.OneYear
                End If

                If Not calnProcedure.CalnIntrvl.StartDateMode = Nothing Then
                    .Parameters("STARTDATEMODECODE").Value = CInt(calnProcedure.CalnIntrvl.StartDateMode)
                Else
                    ' Only the as-shown tab source leaves an unset start date mode as null; every
                    ' other save source substitutes FixedDay.
                    If saveSource = Constants.SaveSources.AsShownTab Then
                        .Parameters("STARTDATEMODECODE").Value = DBNull.Value
                    Else
                        .Parameters("STARTDATEMODECODE").Value = Constants.StartDateModes.FixedDay
                    End If
                End If

                ' The interval mode is picked by runtime type, not by a field: a CalnIntrvlNone
                ' gives None, a CalnIntrvlEmpty gives null, and any other interval class is taken
                ' as Fixed. A new interval subclass is therefore stored as Fixed unless it is
                ' tested here first.
                If TypeOf calnProcedure.CalnIntrvl Is ValtaRa.CalnIntrvlNone Then
                    .Parameters("INTERVALMODECODE").Value = Constants.CalnIntervalModes.None
                Else
                    If TypeOf calnProcedure.CalnIntrvl Is ValtaRa.CalnIntrvlEmpty Then
                        .Parameters("INTERVALMODECODE").Value = DBNull.Value
                    Else
                        .Parameters("INTERVALMODECODE").Value = Constants.CalnIntervalModes.Fixed
                    End If
                End If
            Else
                ' Without any interval object the due date mode still defaults to OneYear; the
                ' start and interval modes follow the save source, both null for the as-shown tab
                ' and FixedDay with None for every other source.
                .Parameters("DUEDATEMODECODE").Value = Constants.DueDateModes.OneYear
                If saveSource = Constants.SaveSources.AsShownTab Then
                    .Parameters("STARTDATEMODECODE").Value = DBNull.Value
                    .Parameters("INTERVALMODECODE").Value = DBNull.Value
                Else
                    .Parameters("STARTDATEMODECODE").Value = Constants.StartDateModes.FixedDay
                    .Parameters("INTERVALMODECODE").Value = Constants.CalnIntervalModes.None
                End If
            End If

            ' Certificate and exception report codes are always written as null on insert.
            .Parameters("CERTIFICATECODE").Value = DBNull.Value
            .Parameters("EXCEPTIONREPORTCODE").Value = DBNull.Value

            ' Switch functions always store reference side 1 and checklist functions store null;
            ' only the remaining functions read ReferenceSide, so their ErrCalculation must not be
            ' Nothing or the property access throws.
            If calnProcedure.InstruFunction.IsSwitch() Then
                .Parameters("REFERENCESIDECODE").Value = 1
            ElseIf calnProcedure.InstruFunction.IsCheckList Then
                .Parameters("REFERENCESIDECODE").Value = DBNull.Value
            Else
                .Parameters("REFERENCESIDECODE").Value = CInt(calnProcedure.InstruFunction.ErrCalculation.ReferenceSide)
            End If

            ' With error limits present, unset reject limits fall back to 0 while unset adjust and
            ' exception limits fall back to null, so the two groups read back differently when
            ' they were never set.
            If Not calnProcedure.ErrLimits Is Nothing Then

                ' The base (constant) reject limit is zeroed both when it is illegal and when the
                ' displayed error type is a figures-of-merit ratio or percentage. For example, a
                ' legal limit of 0.5 on a function displayed as figures-of-merit percentage is
                ' stored as 0.
                If calnProcedure.ErrLimits.RejectIfConstant.IsIllegalValue Then
                    .Parameters("REJECTIFBASEERROR").Value = 0
                Else
                    If calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType = ValtaRa.Constants.MeasErrorTypes.FiguresOfMerit_Ratio Or _
                       calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType = ValtaRa.Constants.MeasErrorTypes.FiguresOfMerit_Percentage Then
                        .Parameters("REJECTIFBASEERROR").Value = 0
                    Else
                        .Parameters("REJECTIFBASEERROR").Value = calnProcedure.ErrLimits.RejectIfConstant
                    End If
                End If

                ' Relative reject limit: illegal gives 0; for a CalnProcedureSwitch the value is
                ' kept only when the display type is the figures-of-merit ratio, so a switch
                ' displayed in any other way stores 0; for every other procedure type the value is
                ' kept as it is.
                If calnProcedure.ErrLimits.RejectIfRelative.IsIllegalValue Then
                    .Parameters("REJECTIFRELATIVEERROR").Value = 0
                ElseIf TypeOf calnProcedure Is ValtaRa.CalnProcedureSwitch Then
                    If calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType <> ValtaRa.Constants.MeasErrorTypes.FiguresOfMerit_Ratio Then
                        .Parameters("REJECTIFRELATIVEERROR").Value = 0
                    Else
                        .Parameters("REJECTIFRELATIVEERROR").Value = calnProcedure.ErrLimits.RejectIfRelative
                    End If
                Else
                    .Parameters("REJECTIFRELATIVEERROR").Value = calnProcedure.ErrLimits.RejectIfRelative
                End If

                ' Each adjust and exception limit is tested on its own, so some may be null while
                ' others carry values in the same row.
                If calnProcedure.ErrLimits.AdjustIf.IsIllegalValue Then
                    .Parameters("ADJUSTIFERROR").Value = DBNull.Value
                Else
                    .Parameters("ADJUSTIFERROR").Value = calnProcedure.ErrLimits.AdjustIf
                End If

                If calnProcedure.ErrLimits.DoNotAdjustIf.IsIllegalValue Then
                    .Parameters("DONTADJUSTIFERROR").Value = DBNull.Value
                Else
                    .Parameters("DONTADJUSTIFERROR").Value = calnProcedure.ErrLimits.DoNotAdjustIf
                End If

                If calnProcedure.ErrLimits.AdjustTo.IsIllegalValue Then
                    .Parameters("ADJUSTTOERROR").Value = DBNull.Value
                Else
                    .Parameters("ADJUSTTOERROR").Value = calnProcedure.ErrLimits.AdjustTo
                End If

                If calnProcedure.ErrLimits.ExceptionTrigger.IsIllegalValue Then
                    .Parameters("EXCEPTIONTRIGGERERROR").Value = DBNull.Value
                Else
                    .Parameters("EXCEPTIONTRIGGERERROR").Value = calnProcedure.ErrLimits.ExceptionTrigger
                End If

                ' The error type code comes from the function's display setting even when limits
                ' exist, and the superposition method is fixed to point-to-point on this path.
                .Parameters("ERRORTYPECODE").Value = CInt(calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType)

                ' The resolution is written without an illegal-value check, unlike the limits
                ' above it.
                .Parameters("ERRORRESOLUTION").Value = calnProcedure.ErrLimits.Resolution

                .Parameters("SUPERPOSMETHODCODE").Value = Constants.SuperPosnMethods.PntToPnt

            Else
                ' Without error limits both reject limits are 0 and every adjust, exception and
                ' resolution value is null. Checklists additionally get a null error type and
                ' superposition method, because their error calculation is not read on this path.
                .Parameters("REJECTIFBASEERROR").Value = 0
                .Parameters("REJECTIFRELATIVEERROR").Value = 0
                If calnProcedure.InstruFunction.IsCheckList Then
                    .Parameters("ERRORTYPECODE").Value = DBNull.Value
                    .Parameters("SUPERPOSMETHODCODE").Value = DBNull.Value
                Else
                    .Parameters("ERRORTYPECODE").Value = CInt(calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType)
                    .Parameters("SUPERPOSMETHODCODE").Value = Constants.SuperPosnMethods.PntToPnt
                End If
                .Parameters("ADJUSTIFERROR").Value = DBNull.Value
                .Parameters("DONTADJUSTIFERROR").Value = DBNull.Value
                .Parameters("ADJUSTTOERROR").Value = DBNull.Value
                .Parameters("EXCEPTIONTRIGGERERROR").Value = DBNull.Value
                .Parameters("ERRORRESOLUTION").Value = DBNull.Value
            End If

            ' The initial calibration date needs both an interval object and a start date other
            ' than Date.MinValue; when stored it is cut to day precision like the work order
            ' dates.
            If calnProcedure.CalnIntrvl Is Nothing Then
                .Parameters("INITCALDATE").Value = DBNull.Value
            Else
                If calnProcedure.CalnIntrvl.StartDate.Equals(thresholdDate) Then
                    .Parameters("INITCALDATE").Value = DBNull.Value
                Else
                    .Parameters("INITCALDATE").Value = CDate(calnProcedure.CalnIntrvl.StartDate.ToShortDateString)
                End If
            End If

            ' The due date is read from the procedure itself, not from the interval object, and is
            ' null when unset.
            If calnProcedure.DueDate.Equals(thresholdDate) Then
                .Parameters("DUEDATE").Value = DBNull.Value
            Else
                .Parameters("DUEDATE").Value = CDate(calnProcedure.DueDate.ToShortDateString)
            End If

            ' Null default written first; the extension branches further down overwrite it for the
            ' Bx procedure types, so this line must stay above them.
            .Parameters("WORKTIMENEEDED").Value = DBNull.Value

            ' Subtype dispatch: transmitter, scale and checklist are tested by type, and the final
            ' Else treats everything else as a CalnProcedureSwitch. Each branch writes its own
            ' fields and writes most fields of the other kinds as null.
            If TypeOf calnProcedure Is ValtaRa.CalnProcedureXmtr Then

                ' The delay is converted with GetActualValue into its own display unit and stored
                ' with that unit's integer code. When the display unit is zero neither delay
                ' parameter is assigned on this branch.
                If Not CType(calnProcedure, ValtaRa.CalnProcedureXmtr).DelayTime.DispUnit = Nothing Then
                    .Parameters("CALPOINTDELAY").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).DelayTime.GetActualValue(CType(calnProcedure, ValtaRa.CalnProcedureXmtr).DelayTime.DispUnit)
                    .Parameters("DELAYUNITCODE").Value = CInt(CType(calnProcedure, ValtaRa.CalnProcedureXmtr).DelayTime.DispUnit)
                End If

                ' Only the Input role yields False; every other role value, not just Output,
                ' yields True.
                If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then
                    .Parameters("OUTPUTPOINTS").Value = False
                Else
                    .Parameters("OUTPUTPOINTS").Value = True
                End If

                ' Stable-output flag, repeat counts and the reuse-previous-points flag are copied
                ' as they are, with no range checks.
                .Parameters("REQUIRESTABLEOUTPUT").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).RequireStableOutput
                .Parameters("ASFOUNDCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).AsLeftRepeatCount
                .Parameters("USEPREVIOUSCALIBRATIONPOINTS").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).UsePreviousCalibrationValuesInManualEntry

                ' Acceptance is written only when RdnAcc is non-zero; unlike advancement,
                ' scalability and scale below, it has no default here.
                If Not CType(calnProcedure, ValtaRa.CalnProcedureXmtr).RdnAcc = Nothing Then
                    .Parameters("ACCEPTANCECODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).RdnAcc
                End If

                ' A zero advancement, scalability or scale value is replaced by ByReading,
                ' Scalable or Undefined respectively.
                If Not CType(calnProcedure, ValtaRa.CalnProcedureXmtr).PntAdv = Nothing Then
                    .Parameters("ADVANCEMENTCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).PntAdv
                Else
                    .Parameters("ADVANCEMENTCODE").Value = ValtaRa.Constants.PntAdvModes.ByReading
                End If

                If Not CType(calnProcedure, ValtaRa.CalnProcedureXmtr).Scalability = Nothing Then
                    .Parameters("SCALABILITYCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).Scalability
                Else
                    .Parameters("SCALABILITYCODE").Value = ValtaRa.Constants.ScalabilityModes.Scalable
                End If

                If Not CType(calnProcedure, ValtaRa.CalnProcedureXmtr).Scale = Nothing Then
                    .Parameters("POINTSCALECODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).Scale
                Else
                    .Parameters("POINTSCALECODE").Value = ValtaRa.Constants.CalnPlanScales.Undefined
                End If

                ' A transmitter has none of the switch, scale or checklist settings, so these
                ' parameters are written as null.
                .Parameters("SWAUTOTESTING").Value = DBNull.Value
                .Parameters("SWPRESCANNING").Value = DBNull.Value

                .Parameters("SCALEREJECTIFERROR1").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR2").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR3").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR4").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR5").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR6").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR7").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR8").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR9").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR10").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE1").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE2").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE3").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE4").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE5").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE6").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE7").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE8").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE9").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE10").Value = DBNull.Value

                .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = DBNull.Value
                .Parameters("SCALESERVICEERROR").Value = DBNull.Value
                .Parameters("HYSTERESISUNCERTAINTYINCLUDED").Value = DBNull.Value
                .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = DBNull.Value
                .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = DBNull.Value
                .Parameters("SCALEACCURACYCLASSCODE").Value = DBNull.Value
                .Parameters("SCALEMASSCODE").Value = DBNull.Value
                .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = DBNull.Value
                .Parameters("UNCERTATNOLOADPOINTCODE").Value = DBNull.Value
                .Parameters("NOLOADRESOLUNCERTCODE").Value = DBNull.Value
                .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = DBNull.Value
                .Parameters("CHECKLISTDESCRIPTION").Value = DBNull.Value
                .Parameters("REQUIRERESULTNOTE").Value = DBNull.Value

            ElseIf TypeOf calnProcedure Is CalnProcedureScale Then

                ' The scale branch writes the shared delay, point side, count, acceptance,
                ' advancement, scalability and scale fields by the same rules as the transmitter
                ' branch, then adds the scale-specific limits.
                If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).DelayTime.DispUnit = Nothing Then
                    .Parameters("CALPOINTDELAY").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).DelayTime.GetActualValue(CType(calnProcedure, ValtaRa.CalnProcedureScale).DelayTime.DispUnit)
                    .Parameters("DELAYUNITCODE").Value = CInt(CType(calnProcedure, ValtaRa.CalnProcedureScale).DelayTime.DispUnit)
                End If

                If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then
                    .Parameters("OUTPUTPOINTS").Value = False
                Else
                    .Parameters("OUTPUTPOINTS").Value = True
                End If

                .Parameters("REQUIRESTABLEOUTPUT").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).RequireStableOutput
                .Parameters("ASFOUNDCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).AsLeftRepeatCount
                .Parameters("USEPREVIOUSCALIBRATIONPOINTS").Value =
                                            CType(calnProcedure, ValtaRa.CalnProcedureScale).UsePreviousCalibrationValuesInManualEntry

                ' As for transmitters, acceptance is assigned only when RdnAcc is non-zero.
                If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).RdnAcc = Nothing Then
                    .Parameters("ACCEPTANCECODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).RdnAcc
                End If

                If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).PntAdv = Nothing Then
                    .Parameters("ADVANCEMENTCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).PntAdv
                Else
                    .Parameters("ADVANCEMENTCODE").Value = ValtaRa.Constants.PntAdvModes.ByReading
                End If

                If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).Scalability = Nothing Then
                    .Parameters("SCALABILITYCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).Scalability
                Else
                    .Parameters("SCALABILITYCODE").Value = ValtaRa.Constants.ScalabilityModes.Scalable
                End If

                If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).Scale = Nothing Then
                    .Parameters("POINTSCALECODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).Scale
                Else
                    .Parameters("POINTSCALECODE").Value = ValtaRa.Constants.CalnPlanScales.Undefined
                End If

                .Parameters("SWAUTOTESTING").Value = DBNull.Value
                .Parameters("SWPRESCANNING").Value = DBNull.Value

                ' Each of the ten scale reject limits stores its RawReading, not the limit object,
                ' and is null when IsIllegalValue is set. The limits are independent: limit 3 can
                ' be null while limit 4 holds a value.
                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR1").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR1").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR2").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR2").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR3").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR3").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR4").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR4").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR5").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR5").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR6").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR6").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR7").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR7").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR8").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR8").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR9").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR9").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.RawReading
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.IsIllegalValue Then
                    .Parameters("SCALEREJECTIFERROR10").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERROR10").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.RawReading
                End If

                ' Error ranges use NaN as the unset marker; a NaN range is stored as null, while
                ' any other double, including 0, is stored as it is.
                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange1) Then
                    .Parameters("SCALEERRORRANGE1").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE1").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange1
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange2) Then
                    .Parameters("SCALEERRORRANGE2").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE2").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange2
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange3) Then
                    .Parameters("SCALEERRORRANGE3").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE3").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange3
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange4) Then
                    .Parameters("SCALEERRORRANGE4").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE4").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange4
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange5) Then
                    .Parameters("SCALEERRORRANGE5").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE5").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange5
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange6) Then
                    .Parameters("SCALEERRORRANGE6").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE6").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange6
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange7) Then
                    .Parameters("SCALEERRORRANGE7").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE7").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange7
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange8) Then
                    .Parameters("SCALEERRORRANGE8").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE8").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange8
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange9) Then
                    .Parameters("SCALEERRORRANGE9").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE9").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange9
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange10) Then
                    .Parameters("SCALEERRORRANGE10").Value = DBNull.Value
                Else
                    .Parameters("SCALEERRORRANGE10").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorRange10
                End If

                ' Resolutions test UndefinedResolution, a flag separate from IsIllegalValue, so a
                ' limit may be stored with a null resolution or a resolution stored beside a null
                ' limit. The first resolution parameter has no number suffix while the others run
                ' 2 to 10.
                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.Resolution
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.UndefinedResolution Then
                    .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = DBNull.Value
                Else
                    .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.Resolution
                End If

                ' Service errors and the hysteresis flag are written directly, with no null
                ' handling.
                .Parameters("SCALESERVICEERROR").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ServiceErrors
                .Parameters("HYSTERESISUNCERTAINTYINCLUDED").Value = CType(calnProcedure, CalnProcedureScale).UseHystInUncertCalc

                ' The repeatability standard deviation limit stores RawReading or null; no
                ' resolution is written for it.
                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.IsIllegalValue Then
                    .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = DBNull.Value
                Else
                    .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.RawReading
                End If

                ' The minimum weight limit and its resolution go as a pair: both null when the
                ' limit is illegal, both set otherwise, without consulting UndefinedResolution.
                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfMinimumWeightUncertError.IsIllegalValue Then
                    .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = DBNull.Value
                    .Parameters("SCAMINWEIGHTUNCERTLIMITRESOL").Value = DBNull.Value
                Else
                    .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfMinimumWeightUncertError.RawReading
                    .Parameters("SCAMINWEIGHTUNCERTLIMITRESOL").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.RejectIfMinimumWeightUncertError.Resolution
                End If

                ' The K value and the accuracy class are written without any unset check.
                .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.MinimumWeightKValue

                .Parameters("SCALEACCURACYCLASSCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).AccuracyClass

                ' For the mass, eccentricity, no-load point and no-load formula modes, the enum's
                ' Undefined member is the unset marker and is stored as null.
                If CType(calnProcedure, ValtaRa.CalnProcedureScale).Mass = Constants.MassModes.Undefined Then
                    .Parameters("SCALEMASSCODE").Value = DBNull.Value
                Else
                    .Parameters("SCALEMASSCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).Mass
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).EccentricityUncertainty = Constants.EccentricityUncertaintyModes.Undefined Then
                    .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = DBNull.Value
                Else
                    .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).EccentricityUncertainty
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).UncertaintyAtNoLoadPoint = Constants.UncertaintyAtNoLoadPointModes.Undefined Then
                    .Parameters("UNCERTATNOLOADPOINTCODE").Value = DBNull.Value
                Else
                    .Parameters("UNCERTATNOLOADPOINTCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).UncertaintyAtNoLoadPoint
                End If

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).NoLoadUncertaintyFormula = Constants.NoLoadUncertaintyFormulas.Undefined Then
                    .Parameters("NOLOADRESOLUNCERTCODE").Value = DBNull.Value
                Else
                    .Parameters("NOLOADRESOLUNCERTCODE").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).NoLoadUncertaintyFormula
                End If

                ' The USP41 flag and its limits are assigned only on the scale branch; the other
                ' branches leave these parameters untouched.
                .Parameters("USP41REPEATABILITY").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).USP41RepeatabilityTest

                ' The accuracy limit and its resolution are null together when the limit is
                ' illegal.
                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.IsIllegalValue Then
                    .Parameters("SCAREPACCURACYLIMIT").Value = DBNull.Value
                    .Parameters("SCAREPACCURACYLIMITRESOL").Value = DBNull.Value
                Else
                    .Parameters("SCAREPACCURACYLIMIT").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.RawReading
                    .Parameters("SCAREPACCURACYLIMITRESOL").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.Resolution
                End If

                ' Unlike the other scale limits, an illegal replacement factor is not stored as
                ' null: the fixed factor 0.41 with resolution 2 is written instead.
                If CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.USP41STDReplacementFactor.IsIllegalValue Then
                    .Parameters("SCASTDREPLACEMENTFACTOR").Value = 0.41
                    .Parameters("SCASTDREPLACEMENTFACTORRESOL").Value = 2
                Else
                    .Parameters("SCASTDREPLACEMENTFACTOR").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.USP41STDReplacementFactor.RawReading
                    .Parameters("SCASTDREPLACEMENTFACTORRESOL").Value = CType(calnProcedure, ValtaRa.CalnProcedureScale).ScaleErrorLimits.USP41STDReplacementFactor.Resolution
                End If

                ' The checklist description and result-note flag belong to checklists only, so a
                ' scale writes them as null.
                .Parameters("CHECKLISTDESCRIPTION").Value = DBNull.Value
                .Parameters("REQUIRERESULTNOTE").Value = DBNull.Value

            ElseIf TypeOf calnProcedure Is ValtaRa.CalnProcedureCheckList Then
                ' Checklists store fixed values: stable output off, advancement ByReading, no
                ' scalability or point scale, and OUTPUTPOINTS False. The repeat counts are the
                ' only values read from the object here; the reuse-previous-points flag,
                ' acceptance and delay are not assigned on this branch.
                .Parameters("REQUIRESTABLEOUTPUT").Value = False
                .Parameters("ASFOUNDCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureCheckList).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureCheckList).AsLeftRepeatCount
                .Parameters("ADVANCEMENTCODE").Value = ValtaRa.Constants.PntAdvModes.ByReading
                .Parameters("SCALABILITYCODE").Value = DBNull.Value
                .Parameters("POINTSCALECODE").Value = DBNull.Value
                .Parameters("OUTPUTPOINTS").Value = False

                ' Switch timing fields are nulled here along with the scale fields.
                .Parameters("SWAUTOTESTING").Value = DBNull.Value
                .Parameters("SWPRESCANNING").Value = DBNull.Value
                .Parameters("SWTRAVELTIME").Value = DBNull.Value
                .Parameters("SWTRAVELTIMEUNITCODE").Value = DBNull.Value
                .Parameters("SWPRESCANPOINTDELAY").Value = DBNull.Value
                .Parameters("SWPRESCANPOINTDELAYUNITCODE").Value = DBNull.Value
                .Parameters("SWFINALRAMPDELAY").Value = DBNull.Value
                .Parameters("SWFINALRAMPDELAYUNITCODE").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR1").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR2").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR3").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR4").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR5").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR6").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR7").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR8").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR9").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR10").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE1").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE2").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE3").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE4").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE5").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE6").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE7").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE8").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE9").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE10").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = DBNull.Value

                .Parameters("SCALESERVICEERROR").Value = DBNull.Value
                .Parameters("HYSTERESISUNCERTAINTYINCLUDED").Value = DBNull.Value
                .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = DBNull.Value
                .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = DBNull.Value
                .Parameters("SCALEACCURACYCLASSCODE").Value = DBNull.Value
                .Parameters("SCALEMASSCODE").Value = DBNull.Value
                .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = DBNull.Value
                .Parameters("UNCERTATNOLOADPOINTCODE").Value = DBNull.Value
                .Parameters("NOLOADRESOLUNCERTCODE").Value = DBNull.Value
                .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = DBNull.Value

                ' a free text field on the Procedure General Info markup may be overlaid
                'over the checklist description. Need to truncate the value passed to the database
                If ValleRo.Helpers.IsOracle Then
                    ' The shortened text is written back into the checklist object, so the caller
                    ' sees the cut description after the call. On Oracle the limit 4000 is passed
                    ' to TruncateStringToByteLimit; on other databases a description longer than
                    ' 4000 characters keeps its first 4000, so 4500 characters become 4000.
                    CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription = _dbIOGeneral.TruncateStringToByteLimit(CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription, 4000)
                Else
                    If Not String.IsNullOrEmpty(CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription) AndAlso
                   CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription.Length > 4000 Then
                        CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription = CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription.Substring(0, 4000)
                    End If
                End If

                ' A null or empty description is stored as a database null rather than an empty
                ' string.
                If Not String.IsNullOrEmpty(CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription) Then
                    .Parameters("CHECKLISTDESCRIPTION").Value = CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription
                Else
                    .Parameters("CHECKLISTDESCRIPTION").Value = DBNull.Value
                End If

                ' The result-note flag is copied directly.
                .Parameters("REQUIRERESULTNOTE").Value = CType(calnProcedure, ValtaRa.CalnProcedureCheckList).RequireResultNote
            Else

                ' Reached by any procedure that is not a transmitter, scale or checklist; every
                ' CType on this branch throws InvalidCastException unless the object really is a
                ' CalnProcedureSwitch.
                .Parameters("REQUIRESTABLEOUTPUT").Value = False
                .Parameters("ASFOUNDCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).AsLeftRepeatCount
                .Parameters("USEPREVIOUSCALIBRATIONPOINTS").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).UsePreviousCalibrationValuesInManualEntry
                ' Set and reset error directions are stored as their integer enum codes; the reset
                ' multiplier, repeat count and auto test flag are copied directly.
                .Parameters("SWSETERRDIRCODE").Value = CInt(CType(calnProcedure, ValtaRa.CalnProcedureSwitch).ErrDirecnSet)
                .Parameters("SWRESETERRDIRCODE").Value = CInt(CType(calnProcedure, ValtaRa.CalnProcedureSwitch).ErrDirecnReset)
                .Parameters("SWRESETERRMULTIP").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).ResetErrMult
                .Parameters("SWREPEATCOUNT").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).TestRepeatCount
                .Parameters("SWAUTOTESTING").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).AutoTest

                ' Switch timings store DispValue with the display unit's code, not a value
                ' converted by GetActualValue as the transmitter delay is. A zero display unit
                ' nulls both the value and its unit; prescan and final ramp delays below follow
                ' the same rule.
                If Not CType(calnProcedure, ValtaRa.CalnProcedureSwitch).TravelTime.DispUnit = Nothing Then
                    .Parameters("SWTRAVELTIME").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).TravelTime.DispValue
                    .Parameters("SWTRAVELTIMEUNITCODE").Value = CInt(CType(calnProcedure, ValtaRa.CalnProcedureSwitch).TravelTime.DispUnit)
                Else
                    .Parameters("SWTRAVELTIME").Value = DBNull.Value
                    .Parameters("SWTRAVELTIMEUNITCODE").Value = DBNull.Value
                End If

                .Parameters("SWPRESCANNING").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).Prescanning

                If Not CType(calnProcedure, ValtaRa.CalnProcedureSwitch).PrescanPntDelay.DispUnit = Nothing Then
                    .Parameters("SWPRESCANPOINTDELAY").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).PrescanPntDelay.DispValue
                    .Parameters("SWPRESCANPOINTDELAYUNITCODE").Value = CInt(CType(calnProcedure, ValtaRa.CalnProcedureSwitch).PrescanPntDelay.DispUnit)
                Else
                    .Parameters("SWPRESCANPOINTDELAY").Value = DBNull.Value
                    .Parameters("SWPRESCANPOINTDELAYUNITCODE").Value = DBNull.Value
                End If

                If Not CType(calnProcedure, ValtaRa.CalnProcedureSwitch).FinalRampDelay.DispUnit = Nothing Then
                    .Parameters("SWFINALRAMPDELAY").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).FinalRampDelay.DispValue
                    .Parameters("SWFINALRAMPDELAYUNITCODE").Value = CInt(CType(calnProcedure, ValtaRa.CalnProcedureSwitch).FinalRampDelay.DispUnit)
                Else
                    .Parameters("SWFINALRAMPDELAY").Value = DBNull.Value
                    .Parameters("SWFINALRAMPDELAYUNITCODE").Value = DBNull.Value
                End If

                ' Scan limits use NaN as the unset marker and store null for it.
                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureSwitch).ScanLowLimit) Then
                    .Parameters("SWSCANLOLIM").Value = DBNull.Value
                Else
                    .Parameters("SWSCANLOLIM").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).ScanLowLimit
                End If

                If Double.IsNaN(CType(calnProcedure, ValtaRa.CalnProcedureSwitch).ScanHighLimit) Then
                    .Parameters("SWSCANHILIM").Value = DBNull.Value
                Else
                    .Parameters("SWSCANHILIM").Value = CType(calnProcedure, ValtaRa.CalnProcedureSwitch).ScanHighLimit
                End If

                ' For switches the acceptance code comes only from AutoTest: AutoTest gives
                ' RdngAccModes.Automatic, anything else gives None. RdnAcc is not consulted on this
                ' branch.
                If CType(calnProcedure, ValtaRa.CalnProcedureSwitch).AutoTest Then
                    .Parameters("ACCEPTANCECODE").Value = ValtaRa.Constants.RdngAccModes.Automatic
                Else
                    .Parameters("ACCEPTANCECODE").Value = ValtaRa.Constants.RdngAccModes.Undefined
                End If

                ' Switches always use ByReading advancement, store no scalability or point scale,
                ' and write OUTPUTPOINTS as False whatever CalnPointsRef holds.
                .Parameters("ADVANCEMENTCODE").Value = ValtaRa.Constants.PntAdvModes.ByReading

                .Parameters("SCALABILITYCODE").Value = DBNull.Value
                .Parameters("POINTSCALECODE").Value = DBNull.Value
                .Parameters("OUTPUTPOINTS").Value = False

                ' Scale and checklist fields do not apply to switches and are written as null.
                .Parameters("SCALEREJECTIFERROR1").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR2").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR3").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR4").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR5").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR6").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR7").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR8").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR9").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERROR10").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE1").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE2").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE3").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE4").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE5").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE6").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE7").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE8").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE9").Value = DBNull.Value
                .Parameters("SCALEERRORRANGE10").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = DBNull.Value
                .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = DBNull.Value

                .Parameters("SCALESERVICEERROR").Value = DBNull.Value
                .Parameters("HYSTERESISUNCERTAINTYINCLUDED").Value = DBNull.Value
                .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = DBNull.Value
                .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = DBNull.Value
                .Parameters("SCALEACCURACYCLASSCODE").Value = DBNull.Value
                .Parameters("SCALEMASSCODE").Value = DBNull.Value
                .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = DBNull.Value
                .Parameters("UNCERTATNOLOADPOINTCODE").Value = DBNull.Value
                .Parameters("NOLOADRESOLUNCERTCODE").Value = DBNull.Value
                .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = DBNull.Value

                .Parameters("CHECKLISTDESCRIPTION").Value = DBNull.Value
                .Parameters("REQUIRERESULTNOTE").Value = DBNull.Value

            End If

            ' Assignment and the three user column headers and values are always null on insert.
            .Parameters("ASSIGNEDTOCODE").Value = DBNull.Value

            .Parameters("USER1HEADER").Value = DBNull.Value
            .Parameters("USER1COLUMN").Value = DBNull.Value
            .Parameters("USER2HEADER").Value = DBNull.Value
            .Parameters("USER2COLUMN").Value = DBNull.Value
            .Parameters("USER3HEADER").Value = DBNull.Value
            .Parameters("USER3COLUMN").Value = DBNull.Value

            '''''''''''''''''''
            ' Access extension  
            '''''''''''''''''''
            If TypeOf calnProcedure Is PrivoTia.BxCalnProcedureXmtr Then

                ' The four Bx branches share one set of rules: ISACTIVE is 1 or 0 from Active,
                ' WORKTIMENEEDED replaces the earlier null unless it is NaN, and FIELDCAL copies
                ' ProcedureFieldCal.
                If calnProcedure.Active Then
                    .Parameters("ISACTIVE").Value = 1
                Else
                    .Parameters("ISACTIVE").Value = 0
                End If

                If Not Double.IsNaN(CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                .Parameters("FIELDCAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureFieldCal

                ' Interval rules for Bx types. Interval 6 with unit 2 stores both. Interval 0 with
                ' unit 2 stores only the unit, and INTERVAL is not assigned on that path. Interval
                ' 6 with unit 0 stores both as null, so the interval value is dropped.
                If Not CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureCalInterval = 0 AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureCalIntervalUnit = 0 Then
                    .Parameters("INTERVAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureCalIntervalUnit
                Else
                    If Not CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureCalIntervalUnit = 0 Then
                        .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureCalIntervalUnit
                    Else
                        .Parameters("INTERVAL").Value = DBNull.Value
                        .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                    End If
                End If

            ElseIf TypeOf calnProcedure Is PrivoTia.BxCalnProcedureSwitch Then

                ' Switch extension: active flag, work time and field calibration follow the
                ' transmitter extension rules.
                If calnProcedure.Active Then
                    .Parameters("ISACTIVE").Value = 1
                Else
                    .Parameters("ISACTIVE").Value = 0
                End If

                If Not Double.IsNaN(CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                .Parameters("FIELDCAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureFieldCal

                ' The same three interval cases apply: both non-zero, unit only, or both null.
                If Not CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureCalInterval = 0 AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureCalIntervalUnit = 0 Then
                    .Parameters("INTERVAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureCalIntervalUnit
                Else
                    If Not CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureCalIntervalUnit = 0 Then
                        .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureCalIntervalUnit
                    Else
                        .Parameters("INTERVAL").Value = DBNull.Value
                        .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                    End If
                End If

            ElseIf TypeOf calnProcedure Is PrivoTia.BxCalnProcedureScale Then

                ' Scale extension: same active, work time, field calibration and interval rules as
                ' the other Bx types.
                If calnProcedure.Active Then
                    .Parameters("ISACTIVE").Value = 1
                Else
                    .Parameters("ISACTIVE").Value = 0
                End If

                If Not Double.IsNaN(CType(calnProcedure, PrivoTia.BxCalnProcedureScale).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureScale).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                .Parameters("FIELDCAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureFieldCal

                If Not CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureCalInterval = 0 AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureCalIntervalUnit = 0 Then
                    .Parameters("INTERVAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureCalIntervalUnit
                Else
                    If Not CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureCalIntervalUnit = 0 Then
                        .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureCalIntervalUnit
                    Else
                        .Parameters("INTERVAL").Value = DBNull.Value
                        .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                    End If
                End If

            ElseIf TypeOf calnProcedure Is PrivoTia.BxCalnProcedureCheckList Then

                ' Checklist extension: same active, work time, field calibration and interval
                ' rules as the other Bx types.
                If calnProcedure.Active Then
                    .Parameters("ISACTIVE").Value = 1
                Else
                    .Parameters("ISACTIVE").Value = 0
                End If

                If Not Double.IsNaN(CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                .Parameters("FIELDCAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureFieldCal

                If Not CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureCalInterval = 0 AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureCalIntervalUnit = 0 Then
                    .Parameters("INTERVAL").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureCalIntervalUnit
                Else
                    If Not CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureCalIntervalUnit = 0 Then
                        .Parameters("INTERVALUNITCODE").Value = CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureCalIntervalUnit
                    Else
                        .Parameters("INTERVAL").Value = DBNull.Value
                        .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                    End If
                End If

            Else

                ' Non-Bx procedures always store ISACTIVE as 1, even when Active is False, with no
                ' work time and no field calibration. Their interval comes from CalnIntrvl instead
                ' of the Bx interval properties.
                .Parameters("ISACTIVE").Value = 1
                .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                .Parameters("FIELDCAL").Value = False

                If Not calnProcedure.CalnIntrvl Is Nothing Then
                    ' DispValue is stored as it is; a zero interval unit gives a null unit code
                    ' while the value is still written.
                    .Parameters("INTERVAL").Value = calnProcedure.CalnIntrvl.DispValue

                    If Not calnProcedure.CalnIntrvl.IntervalUnit = Nothing Then
                        .Parameters("INTERVALUNITCODE").Value = CInt(calnProcedure.CalnIntrvl.IntervalUnit)
                    Else
                        .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                    End If
                Else
                    .Parameters("INTERVAL").Value = DBNull.Value
                    .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                End If

            End If

            ' Each of the five user text fields is null when Nothing or zero length;
            ' whitespace-only text is stored unchanged.
            If calnProcedure.ProcedureUFText1 IsNot Nothing AndAlso calnProcedure.ProcedureUFText1.Length > 0 Then
                .Parameters("UFTEXT1").Value = calnProcedure.ProcedureUFText1
            Else
                .Parameters("UFTEXT1").Value = DBNull.Value
            End If

            If calnProcedure.ProcedureUFText2 IsNot Nothing AndAlso calnProcedure.ProcedureUFText2.Length > 0 Then
                .Parameters("UFTEXT2").Value = calnProcedure.ProcedureUFText2
            Else
                .Parameters("UFTEXT2").Value = DBNull.Value
            End If

            If calnProcedure.ProcedureUFText3 IsNot Nothing AndAlso calnProcedure.ProcedureUFText3.Length > 0 Then
                .Parameters("UFTEXT3").Value = calnProcedure.ProcedureUFText3
            Else
                .Parameters("UFTEXT3").Value = DBNull.Value
            End If

            If calnProcedure.ProcedureUFText4 IsNot Nothing AndAlso calnProcedure.ProcedureUFText4.Length > 0 Then
                .Parameters("UFTEXT4").Value = calnProcedure.ProcedureUFText4
            Else
                .Parameters("UFTEXT4").Value = DBNull.Value
            End If

            If calnProcedure.ProcedureUFText5 IsNot Nothing AndAlso calnProcedure.ProcedureUFText5.Length > 0 Then
                .Parameters("UFTEXT5").Value = calnProcedure.ProcedureUFText5
            Else
                .Parameters("UFTEXT5").Value = DBNull.Value
            End If

            ' The five user check boxes are always written, with no null case.
            .Parameters("UFBOOLEAN1").Value = calnProcedure.ProcedureUFCheck1
            .Parameters("UFBOOLEAN2").Value = calnProcedure.ProcedureUFCheck2
            .Parameters("UFBOOLEAN3").Value = calnProcedure.ProcedureUFCheck3
            .Parameters("UFBOOLEAN4").Value = calnProcedure.ProcedureUFCheck4
            .Parameters("UFBOOLEAN5").Value = calnProcedure.ProcedureUFCheck5

            ' execute
            .ExecuteNonQuery()
        End With

#End Region

        ' Get the newCode from command object
        If calnProcedure.Active Then
            ' The new code is read back with a scalar query keyed on funcCode. Which query runs
            ' depends on calnProcedure.Active, not on the ISACTIVE value written above, which for
            ' non-Bx types is always 1. CInt converts the scalar result, so the query must return
            ' a number.
            With cmdGetCalprocCode
                ' set up connection and transaction  
                .Connection = connection
                .Transaction = transaction
                ' set parameters 
                .Parameters("FUNCCODE").Value = funcCode
                ' execute command 
                newCode = CInt(.ExecuteScalar())
            End With
        Else
            ' Inactive procedures use the separate max-code query with the same funcCode parameter
            ' and the same transaction.
            With cmdGetMaxCalprocCode
                ' set up connection and transaction  
                .Connection = connection
                .Transaction = transaction
                ' set parameters 
                .Parameters("FUNCCODE").Value = funcCode
                ' execute command 
                newCode = CInt(.ExecuteScalar())
            End With
        End If

#End Region

#Region "Insert Document Links"

        ' Document links are read only from the four Bx types; other procedures leave docList as
        ' Nothing and no links are added. A null or empty link collection is skipped as well.
        Dim docList() As ValleRo.RenleRo.DocumentLink = Nothing
        If TypeOf calnProcedure Is PrivoTia.BxCalnProcedureXmtr _
            AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureDocumentLinks Is Nothing _
            AndAlso CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureDocumentLinks.Count > 0 Then
            ' The conversion is given the CALPROCEDURE parent type and the new code, so it can
            ' only run after newCode is known.
            docList = dbIOGeneral.ConvertDocumentLinks(Constants.ParentTypes.CALPROCEDURE, newCode, CType(calnProcedure, PrivoTia.BxCalnProcedureXmtr).ProcedureDocumentLinks)
        ElseIf TypeOf calnProcedure Is PrivoTia.BxCalnProcedureScale _
            AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureDocumentLinks Is Nothing _
            AndAlso CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureDocumentLinks.Count > 0 Then
            docList = dbIOGeneral.ConvertDocumentLinks(Constants.ParentTypes.CALPROCEDURE, newCode, CType(calnProcedure, PrivoTia.BxCalnProcedureScale).ProcedureDocumentLinks)
        ElseIf TypeOf calnProcedure Is PrivoTia.BxCalnProcedureSwitch _
            AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureDocumentLinks Is Nothing _
            AndAlso CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureDocumentLinks.Count > 0 Then
            docList = dbIOGeneral.ConvertDocumentLinks(Constants.ParentTypes.CALPROCEDURE, newCode, CType(calnProcedure, PrivoTia.BxCalnProcedureSwitch).ProcedureDocumentLinks)
        ElseIf TypeOf calnProcedure Is PrivoTia.BxCalnProcedureCheckList _
            AndAlso Not CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureDocumentLinks Is Nothing _
            AndAlso CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureDocumentLinks.Count > 0 Then
            docList = dbIOGeneral.ConvertDocumentLinks(Constants.ParentTypes.CALPROCEDURE, newCode, CType(calnProcedure, PrivoTia.BxCalnProcedureCheckList).ProcedureDocumentLinks)
        End If
        ' The converted array is saved only when it has entries, through the same connection and
        ' transaction.
        If Not docList Is Nothing AndAlso docList.Length > 0 Then
            dbIOGeneral.AddDocumentList(docList, connection, transaction)
        End If

#End Region

#Region "Update the newly created procedure columns AdjustmentNote and BeforeCalnNote "

        ' Any exception in the notes block is passed on to the caller, and the points and
        ' calibrators are not saved. The truncation below writes back into
        ' calnProcedure, so the caller's object keeps the shortened notes after the call.
        Try
            'truncate fields if neccessary...
            If ValleRo.Helpers.IsOracle Then
                ' On Oracle all three notes are passed to TruncateStringToByteLimit with 4000; on
                ' other databases each note longer than 4000 characters keeps its first 4000, and
                ' shorter or null notes are left alone.
                calnProcedure.AdjustmentNote = _dbIOGeneral.TruncateStringToByteLimit(calnProcedure.AdjustmentNote, 4000)
                calnProcedure.BeforeCalnNote = _dbIOGeneral.TruncateStringToByteLimit(calnProcedure.BeforeCalnNote, 4000)
                calnProcedure.AfterCalnNote = _dbIOGeneral.TruncateStringToByteLimit(calnProcedure.AfterCalnNote, 4000)
            Else
                If Not String.IsNullOrEmpty(calnProcedure.AdjustmentNote) AndAlso
               calnProcedure.AdjustmentNote.Length > 4000 Then
                    calnProcedure.AdjustmentNote = calnProcedure.AdjustmentNote.Substring(0, 4000)
                End If

                If Not String.IsNullOrEmpty(calnProcedure.BeforeCalnNote) AndAlso
                   calnProcedure.BeforeCalnNote.Length > 4000 Then
                    calnProcedure.BeforeCalnNote = calnProcedure.BeforeCalnNote.Substring(0, 4000)
                End If

                If Not String.IsNullOrEmpty(calnProcedure.AfterCalnNote) AndAlso
                   calnProcedure.AfterCalnNote.Length > 4000 Then
                    calnProcedure.AfterCalnNote = calnProcedure.AfterCalnNote.Substring(0, 4000)
                End If

            End If

            ' The before and adjustment notes share one update command. If either has non-blank
            ' text, both are written; otherwise the update still runs with both set to null, so
            ' the update is issued for every new row.
            If (calnProcedure.BeforeCalnNote IsNot Nothing AndAlso Trim(calnProcedure.BeforeCalnNote).Length > 0) _
                Or (calnProcedure.AdjustmentNote IsNot Nothing AndAlso Trim(calnProcedure.AdjustmentNote).Length > 0) Then

                With cmdUpdateProcedureNote

                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("CODE").Value = newCode
                    ' This test checks the raw length, not the trimmed length. With BeforeCalnNote
                    ' of three spaces and an AdjustmentNote holding text, the outer test passes on
                    ' the adjustment note, and BEFORENOTE receives the trimmed spaces, an empty
                    ' string rather than null.
                    If calnProcedure.BeforeCalnNote IsNot Nothing AndAlso calnProcedure.BeforeCalnNote.Length > 0 Then
                        .Parameters("BEFORENOTE").Value = Trim(calnProcedure.BeforeCalnNote)
                    Else
                        .Parameters("BEFORENOTE").Value = DBNull.Value
                    End If
                    If calnProcedure.AdjustmentNote IsNot Nothing AndAlso calnProcedure.AdjustmentNote.Length > 0 Then
                        .Parameters("ADJUSTNOTE").Value = Trim(calnProcedure.AdjustmentNote)
                    Else
                        .Parameters("ADJUSTNOTE").Value = DBNull.Value
                    End If

                    .ExecuteNonQuery()

                End With

            Else
                ' Neither note has non-blank text, so both columns are written as null for the new
                ' code.
                With cmdUpdateProcedureNote
                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("CODE").Value = newCode
                    .Parameters("BEFORENOTE").Value = DBNull.Value
                    .Parameters("ADJUSTNOTE").Value = DBNull.Value

                    .ExecuteNonQuery()
                End With
            End If

            ' The after note uses its own command with the same pattern: trimmed text when
            ' non-blank, otherwise an explicit null update.
            If calnProcedure.AfterCalnNote IsNot Nothing AndAlso Trim(calnProcedure.AfterCalnNote).Length > 0 Then

                With cmdUpdateAfterNote

                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("CODE").Value = newCode
                    .Parameters("AFTERNOTE").Value = Trim(calnProcedure.AfterCalnNote)

                    .ExecuteNonQuery()

                End With

            Else
                With cmdUpdateAfterNote
                    .Connection = connection
                    .Transaction = transaction

                    .Parameters("CODE").Value = newCode
                    .Parameters("AFTERNOTE").Value = DBNull.Value

                    .ExecuteNonQuery()
                End With
            End If
        Catch ex As Exception
            Throw
        End Try

#End Region

#Region "Insert the Calibration Points"

        ' Transmitters save one point list, checklists save their groups, and scales save up to
        ' four lists; switches and any other type save no points in this method.
        If TypeOf calnProcedure Is ValtaRa.CalnProcedureXmtr Then

            'if scale by process range insert the scaled cal points
            Dim calPoints As CalnPointsList
            ' A scalable procedure's points are converted with ToStd against the range of the side
            ' named by CalnPointsRef: the input range for Input, the output range for any other
            ' role. Non-scalable points are saved as they are, so InstruFunction and the chosen
            ' side's Range must be set only when scalable.
            If CType(calnProcedure, ValtaRa.CalnProcedureXmtr).Scalability = ValtaRa.Constants.ScalabilityModes.Scalable Then

                If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then
                    calPoints = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).CalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                Else
                    calPoints = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).CalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                End If

            Else
                calPoints = CType(calnProcedure, ValtaRa.CalnProcedureXmtr).CalnPoints
            End If

            ' Transmitter points are always saved under the Linearity repeat type, with the new
            ' code as parent.
            SaveCalPointsListByProcCode(newCode, calPoints, ValtaRa.Constants.RepeatTypes.Linearity, connection, transaction, Nothing)

        ElseIf TypeOf calnProcedure Is ValtaRa.CalnProcedureCheckList Then
            ' Checklist groups are saved through SaveCheckListByProcCode under the new code.
            SaveCheckListByProcCode(newCode, CType(calnProcedure, ValtaRa.CalnProcedureCheckList).CheckListGroups, connection, transaction)
        ElseIf TypeOf calnProcedure Is ValtaRa.CalnProcedureScale Then

            'Save Scale Calnpoints
            Dim linearityCalnPoints, eccentricityCalnPoints, repeatabilityCalnPoints, minimumWeightcalnPoints As ValtaRa.CalnPointsList

            ' An exception while converting scale points is passed on to the caller, and no scale
            ' lists are saved.
            Try
                'if scale by process range insert the scaled cal points
                'The Repeatability needs to be saved back to level 1 as this behaves like level 2 in the scale.

                If CType(calnProcedure, ValtaRa.CalnProcedureScale).Scalability = ValtaRa.Constants.ScalabilityModes.Scalable Then
                    ' Each of the four scale lists is converted only when present; a missing list
                    ' stays Nothing and is skipped when saving.
                    If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).LinearityCalnPoints Is Nothing Then
                            linearityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).LinearityCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                        End If
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).EccentricityCalnPoints Is Nothing Then
                            eccentricityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).EccentricityCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                        End If
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).RepeatabilityCalnPoints Is Nothing Then
                            repeatabilityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).RepeatabilityCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                        End If
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).MinimumWeightCalnPoints Is Nothing Then
                            minimumWeightcalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).MinimumWeightCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                        End If
                    Else
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).LinearityCalnPoints Is Nothing Then
                            linearityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).LinearityCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                        End If
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).EccentricityCalnPoints Is Nothing Then
                            eccentricityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).EccentricityCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                        End If
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).RepeatabilityCalnPoints Is Nothing Then
                            repeatabilityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).RepeatabilityCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                        End If
                        If Not CType(calnProcedure, ValtaRa.CalnProcedureScale).MinimumWeightCalnPoints Is Nothing Then
                            minimumWeightcalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).MinimumWeightCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                        End If
                    End If
                Else
                    ' Without scalability the lists are taken as they are, and any of them may be
                    ' Nothing.
                    linearityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).LinearityCalnPoints
                    eccentricityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).EccentricityCalnPoints
                    repeatabilityCalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).RepeatabilityCalnPoints
                    minimumWeightcalnPoints = CType(calnProcedure, ValtaRa.CalnProcedureScale).MinimumWeightCalnPoints
                End If
            Catch
                Throw
            End Try


            ' Scale lists are saved in this order: eccentricity, repeatability, linearity, then
            ' minimum weight. Null lists are skipped. An exception is passed on to the caller and
            ' stops the lists after it.
            Try
                ' repeatabilityCalnPoints is getting stored here
                If Not eccentricityCalnPoints Is Nothing Then
                    ' Each list is saved under its own repeat type: Eccentricity, Repeatability,
                    ' Linearity or MinimumWeight.
                    SaveCalPointsListByProcCode(newCode, eccentricityCalnPoints, ValtaRa.Constants.RepeatTypes.Eccentricity, connection, transaction, Nothing)
                End If
                If Not repeatabilityCalnPoints Is Nothing Then
                    SaveCalPointsListByProcCode(newCode, repeatabilityCalnPoints, ValtaRa.Constants.RepeatTypes.Repeatability, connection, transaction, Nothing)
                End If
                If Not linearityCalnPoints Is Nothing Then
                    SaveCalPointsListByProcCode(newCode, linearityCalnPoints, ValtaRa.Constants.RepeatTypes.Linearity, connection, transaction, Nothing)
                End If
                If Not minimumWeightcalnPoints Is Nothing Then
                    SaveCalPointsListByProcCode(newCode, minimumWeightcalnPoints, ValtaRa.Constants.RepeatTypes.MinimumWeight, connection, transaction, Nothing)
                End If

            Catch
                Throw
            End Try


        End If

#End Region

#Region "Insert Recommended Calibrators"
        ' Calibrator rows are inserted one by one. An exception is passed on to the caller and
        ' stops the remaining entries, while rows already inserted stay in the transaction.
        Try


            ' A null or empty list skips this step entirely.
            If Not recommendedCalibrators Is Nothing AndAlso recommendedCalibrators.Count > 0 Then
                Dim recommendedCalrData As Object = Nothing
                For Each recommendedCalrData In recommendedCalibrators
                    ' Only Calibrator and CalrModel entries produce rows; any other object in the
                    ' ArrayList is skipped without error.
                    If TypeOf recommendedCalrData Is ValtaRa.Calibrator Or TypeOf recommendedCalrData Is ValtaRa.CalrModel Then
                        With Me.cmdInsertRecommendedCalibrators
                            ' The same command object is reused for each entry, with its
                            ' connection, transaction and all three parameters set again on every
                            ' pass.
                            .Connection = connection
                            .Transaction = transaction

                            ' set parameters
                            .Parameters("PROCEDURECODE").Value = newCode

                            ' Each row names exactly one of the two: a calibrator fills
                            ' CALIBRATORCODE and nulls the model code, a model does the reverse.
                            If TypeOf recommendedCalrData Is ValtaRa.Calibrator Then
                                .Parameters("CALIBRATORCODE").Value = CType(recommendedCalrData, ValtaRa.Calibrator).DbCalrCode
                                .Parameters("CALIBRATORMODELCODE").Value = DBNull.Value
                            ElseIf TypeOf recommendedCalrData Is ValtaRa.CalrModel Then
                                .Parameters("CALIBRATORCODE").Value = DBNull.Value
                                .Parameters("CALIBRATORMODELCODE").Value = CType(recommendedCalrData, ValtaRa.CalrModel).DbModelCode
                            End If

                            ' execute command 
                            .ExecuteNonQuery()
                        End With
                    End If
                Next
            End If
        Catch
            Throw
        End Try
#End Region

    End Sub


#End Region 'Instance Methods (CRUD for main objects)

End Class

#Region "Internal Helper Classes"

#End Region 'Internal Helper Classes
