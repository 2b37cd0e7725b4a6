' Writes one calibration procedure object back to the database as a chain of OleDb statements that
' all run inside the connection and transaction the caller passes in. UpdateProcedure first fills
' and runs the shared procedure update, deriving interval modes, error limits, work-order fields
' and per-type delay and count values from the object. It then runs a second update for the Bx
' procedure types. For five save sources it also runs a type-specific update for Xmtr, scale,
' checklist or switch procedures. When the procedure has a nonzero DbCode, it finally replaces its
' stored calibration points or checklist rows. The note and checklist description strings are
' trimmed in place on the object before any statement reads them, so the caller's object changes
' as a side effect.
#Region " Option Statements "

Option Explicit On 
Option Strict On

#End Region

#Region " Imports Statements "

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel
Imports ValtaRa
Imports PrivoTia
Imports AldeNex
Imports TalbedexLang

#End Region

Partial Public Class DbIOCalProcedure
    Inherits Component

#Region " Overloading Methods (Update) "

    ''' <summary>
    ''' The statements run in a fixed order: the shared update, the Bx update, the type-specific
    ''' update, then the point or checklist rows. The order carries weight in two places. The notes
    ''' are trimmed before the type-specific commands read them, and the old point rows are read
    ''' before the delete call replaces them. saveSource decides whether the type-specific update
    ''' runs and whether old points are passed to the point saver. calnProcedure, its InstruFunction
    ''' and ErrLimits, and ErrCalculation for non-checklists are dereferenced without Nothing
    ''' checks. Each command's connection and transaction are cast with CType, which throws
    ''' InvalidCastException for non-OleDb objects.
    ''' </summary>
    Public Sub UpdateProcedure( _
      ByVal saveSource As Constants.SaveSources, _
      ByVal calnProcedure As CalnProcedure, _
      ByVal connection As IDbConnection, _
      ByVal transaction As IDbTransaction)

#Region " Click Data Table "

        ' cmdUpdateProcedure is a reused command object, so its parameters are reset before each
        ' call. Several parameters below are assigned only on some paths. Examples are
        ' CALPOINTDELAY when the delay unit is zero, ACCEPTANCECODE when RdnAcc is zero, INTERVAL
        ' in the unit-only interval case, and the switch and checklist columns for other types.
        ' Those parameters go into the statement in whatever state this call leaves them.
        AldeNex.Helpers.ClearParameters(cmdUpdateProcedure.Parameters)

        With cmdUpdateProcedure

            ' Both casts run on every call, and a connection or transaction from another provider
            ' makes CType throw before anything executes. Every command in this method receives
            ' the same pair. All of its statements therefore belong to the caller's transaction,
            ' and the caller decides whether they commit or roll back together.
            .Connection = CType(connection, OleDbConnection)

            .Transaction = CType(transaction, OleDbTransaction)

            ' Code
            .Parameters("CODE").Value = calnProcedure.DbCode

            ' Oracle and other databases trim the three notes differently. Under Oracle, each note
            ' goes through _dbIOGeneral.TruncateStringToByteLimit with a limit of 4000. The Else
            ' branch counts characters instead. Both paths write the result back onto
            ' calnProcedure, and the type-specific updates further down send these trimmed values
            ' as BEFORENOTE, ADJUSTNOTE and AFTERNOTE. This block has to stay ahead of those
            ' commands.
            If ValleRo.Helpers.IsOracle Then

                calnProcedure.AdjustmentNote = _dbIOGeneral.TruncateStringToByteLimit(calnProcedure.AdjustmentNote, 4000)
                calnProcedure.BeforeCalnNote = _dbIOGeneral.TruncateStringToByteLimit(calnProcedure.BeforeCalnNote, 4000)
                calnProcedure.AfterCalnNote = _dbIOGeneral.TruncateStringToByteLimit(calnProcedure.AfterCalnNote, 4000)

            Else

                ' This is the character-count cut for non-Oracle databases. A 4500-character note
                ' keeps its first 4000 characters. A note of exactly 4000 is left alone because
                ' the test is strictly greater than. Nothing or an empty string is skipped by the
                ' AndAlso before Length or Substring is touched.
                If Not String.IsNullOrEmpty(calnProcedure.AdjustmentNote) AndAlso calnProcedure.AdjustmentNote.Length > 4000 Then
                    calnProcedure.AdjustmentNote = calnProcedure.AdjustmentNote.Substring(0, 4000)
                End If

                ' The before-calibration note follows the same 4000-character rule, checked on its
                ' own, so one note can be cut while the others stay whole.
                If Not String.IsNullOrEmpty(calnProcedure.BeforeCalnNote) AndAlso calnProcedure.BeforeCalnNote.Length > 4000 Then
                    calnProcedure.BeforeCalnNote = calnProcedure.BeforeCalnNote.Substring(0, 4000)
                End If

                ' The after-calibration note is the third and last string trimmed here. Other
                ' free-text fields, such as the five user texts, the name and the classification,
                ' are not length-limited anywhere in this method.
                If Not String.IsNullOrEmpty(calnProcedure.AfterCalnNote) AndAlso calnProcedure.AfterCalnNote.Length > 4000 Then
                    calnProcedure.AfterCalnNote = calnProcedure.AfterCalnNote.Substring(0, 4000)
                End If

            End If

            ' Due Date Mode, Start Date Mode, Interval Mode
            If Not calnProcedure.CalnIntrvl Is Nothing Then

                ' A DueDateMode of 0 counts as unset and is replaced by
                ' Constants.DueDateModes.Uninitalized. The column receives that code rather than
                ' 0, and a nonzero mode is stored as its integer value.
                If calnProcedure.CalnIntrvl.DueDateMode <> 0 Then
                    .Parameters("DUEDATEMODECODE").Value = CInt(calnProcedure.CalnIntrvl.DueDateMode)
                Else
                    .Parameters("DUEDATEMODECODE").Value = Constants.DueDateModes.Uninitalized
                End If

                ' The start mode has three outcomes. A nonzero mode is written as its integer
                ' value. A zero mode with saveSource Undefined writes NULL. A zero mode from any
                ' other source falls back to Constants.StartDateModes.LastCaln, so a zero mode
                ' saved from CommonInterface stores the LastCaln code.
                If calnProcedure.CalnIntrvl.StartDateMode <> 0 Then
                    .Parameters("STARTDATEMODECODE").Value = CInt(calnProcedure.CalnIntrvl.StartDateMode)
                ElseIf saveSource = Constants.SaveSources.Undefined Then
                    ' Hypothetical case at this time, needed in case a user has no interval modes and is using IntervalNone
                    .Parameters("STARTDATEMODECODE").Value = DBNull.Value
                Else
                    .Parameters("STARTDATEMODECODE").Value = Constants.StartDateModes.LastCaln
                End If

                ' The interval mode code comes from the runtime type of CalnIntrvl, not from a
                ' stored field. CalnIntrvlNone maps to CalnIntervalModes.None, CalnIntrvlEmpty
                ' maps to NULL, and any other interval object maps to Fixed. A new interval class
                ' would therefore be stored as Fixed unless it gets its own branch here.
                If TypeOf calnProcedure.CalnIntrvl Is CalnIntrvlNone Then
                    .Parameters("INTERVALMODECODE").Value = Constants.CalnIntervalModes.None
                ElseIf TypeOf calnProcedure.CalnIntrvl Is CalnIntrvlEmpty Then
                    .Parameters("INTERVALMODECODE").Value = DBNull.Value
                Else
                    .Parameters("INTERVALMODECODE").Value = Constants.CalnIntervalModes.Fixed
                End If

            Else  ' calnProcedure.CalnIntrvl Is Nothing

                ' With no interval object at all, the due date mode is Uninitalized whatever the
                ' source. Only the start and interval modes below depend on saveSource.
                .Parameters("DUEDATEMODECODE").Value = Constants.DueDateModes.Uninitalized

                ' An Undefined source leaves both the start and interval modes NULL. Every other
                ' source stores LastCaln and None, which is what a CalnIntrvlNone object with a
                ' zero start mode would also produce above.
                If saveSource = Constants.SaveSources.Undefined Then
                    ' Hypothetical case at this time, needed in case a user has no interval modes and is using IntervalNone
                    .Parameters("STARTDATEMODECODE").Value = DBNull.Value
                    .Parameters("INTERVALMODECODE").Value = DBNull.Value
                Else
                    .Parameters("STARTDATEMODECODE").Value = Constants.StartDateModes.LastCaln
                    .Parameters("INTERVALMODECODE").Value = Constants.CalnIntervalModes.None
                End If

            End If

            ' Reject If Base Error
            If calnProcedure.InstruFunction.IsCheckList OrElse _
              calnProcedure.ErrLimits.RejectIfConstant.IsIllegalValue Then
                ' REJECTIFBASEERROR falls back to 0, not NULL, in three cases: a checklist
                ' procedure, an illegal RejectIfConstant value, or a display error type of
                ' InstrumentError or PrecisionError. RejectIfConstant itself is written only when
                ' none of these applies. Because the first test uses OrElse, ErrLimits is not read
                ' for checklists.
                .Parameters("REJECTIFBASEERROR").Value = 0
            ElseIf (Constants.MeasErrorTypes.InstrumentError = calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType _
              Or Constants.MeasErrorTypes.PrecisionError = calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType) Then
                ' This second test looks only at the display error type. A procedure with
                ' InstrumentError or PrecisionError stores 0 for the base limit even when its
                ' RejectIfConstant value is legal.
                .Parameters("REJECTIFBASEERROR").Value = 0
            Else
                .Parameters("REJECTIFBASEERROR").Value = calnProcedure.ErrLimits.RejectIfConstant
            End If

            ' Reject If Relative Error
            If calnProcedure.InstruFunction.IsCheckList OrElse calnProcedure.ErrLimits.RejectIfRelative.IsIllegalValue Then
                ' The relative limit starts with the same guard as the base limit. Checklists and
                ' an illegal RejectIfRelative store 0.
                .Parameters("REJECTIFRELATIVEERROR").Value = 0
            ElseIf TypeOf calnProcedure Is CalnProcedureSwitch Then
                ' Switch procedures keep the relative limit only when the display error type is
                ' InstrumentError, the reverse of the base-limit rule, where InstrumentError
                ' forces 0. A switch with InstrumentError therefore stores 0 for the base limit
                ' and its RejectIfRelative value for the relative limit. A switch with any other
                ' display error type stores 0 for the relative limit.
                If Constants.MeasErrorTypes.InstrumentError <> calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType Then
                    .Parameters("REJECTIFRELATIVEERROR").Value = 0
                Else
                    .Parameters("REJECTIFRELATIVEERROR").Value = calnProcedure.ErrLimits.RejectIfRelative
                End If
            Else
                ' Non-switch procedures store RejectIfRelative whenever it is legal and the
                ' procedure is not a checklist, whatever the display error type.
                .Parameters("REJECTIFRELATIVEERROR").Value = calnProcedure.ErrLimits.RejectIfRelative
            End If

            ' Adjust If Error
            If calnProcedure.InstruFunction.IsCheckList OrElse calnProcedure.ErrLimits.AdjustIf.IsIllegalValue Then
                ' The two reject limits above fall back to 0. The adjust, don't-adjust, adjust-to
                ' and exception-trigger limits instead fall back to NULL for checklists and for
                ' illegal values, so an absent limit here is stored as NULL rather than as a zero
                ' limit.
                .Parameters("ADJUSTIFERROR").Value = DBNull.Value
            Else
                .Parameters("ADJUSTIFERROR").Value = calnProcedure.ErrLimits.AdjustIf
            End If

            ' Do Not Adjust If Error
            If calnProcedure.InstruFunction.IsCheckList OrElse calnProcedure.ErrLimits.DoNotAdjustIf.IsIllegalValue Then
                .Parameters("DONTADJUSTIFERROR").Value = DBNull.Value
            Else
                .Parameters("DONTADJUSTIFERROR").Value = calnProcedure.ErrLimits.DoNotAdjustIf
            End If

            ' Adjust To Error
            If calnProcedure.InstruFunction.IsCheckList OrElse calnProcedure.ErrLimits.AdjustTo.IsIllegalValue Then
                ' Each adjust-related limit is checked on its own. For example, AdjustTo can be
                ' stored while AdjustIf is NULL because AdjustIf alone is illegal.
                .Parameters("ADJUSTTOERROR").Value = DBNull.Value
            Else
                .Parameters("ADJUSTTOERROR").Value = calnProcedure.ErrLimits.AdjustTo
            End If

            ' Exception Trigger Error
            If calnProcedure.InstruFunction.IsCheckList OrElse calnProcedure.ErrLimits.ExceptionTrigger.IsIllegalValue Then
                ' The exception trigger follows the same NULL fallback. This is the last limit
                ' written as the ErrLimits member object rather than a converted number.
                .Parameters("EXCEPTIONTRIGGERERROR").Value = DBNull.Value
            Else
                .Parameters("EXCEPTIONTRIGGERERROR").Value = calnProcedure.ErrLimits.ExceptionTrigger
            End If

            ' Error Type
            ' Error Resolution
            ' Reference Side
            If calnProcedure.InstruFunction.IsCheckList Then
                ' For checklist procedures the error type, resolution and reference side are all
                ' NULL. Nothing in this block reads ErrCalculation or ErrLimits.Resolution for
                ' them.
                .Parameters("ERRORTYPECODE").Value = DBNull.Value
                .Parameters("ERRORRESOLUTION").Value = DBNull.Value
                .Parameters("REFERENCESIDECODE").Value = DBNull.Value
            Else
                ' The display error type is stored as its integer code. ERRORRESOLUTION takes
                ' ErrLimits.Resolution as it stands, with no illegal-value test.
                .Parameters("ERRORTYPECODE").Value = CInt(calnProcedure.InstruFunction.ErrCalculation.DisplayErrorType)
                .Parameters("ERRORRESOLUTION").Value = calnProcedure.ErrLimits.Resolution
                If calnProcedure.InstruFunction.IsSwitch Then
                    ' The test uses InstruFunction.IsSwitch, not the procedure's runtime type.
                    ' Those instrument functions store the fixed reference side code 1 and ignore
                    ' ErrCalculation.ReferenceSide. Every other function stores its own
                    ' ReferenceSide as an integer.
                    .Parameters("REFERENCESIDECODE").Value = 1
                Else
                    .Parameters("REFERENCESIDECODE").Value = CInt(calnProcedure.InstruFunction.ErrCalculation.ReferenceSide)
                End If
            End If

            ' Work Order Number
            .Parameters("WORKORDERNUMBER").Value = calnProcedure.WorkOrderNumber

            ' Work Order Status
            If calnProcedure.WorkOrderStatus <> 0 Then
                ' A zero work order status is replaced by Constants.WorkOrderStatuses.Pending. A
                ' nonzero status is stored as its integer code.
                .Parameters("WORKORDERSTATUSCODE").Value = CInt(calnProcedure.WorkOrderStatus)
            Else
                .Parameters("WORKORDERSTATUSCODE").Value = Constants.WorkOrderStatuses.Pending
            End If

            ' Work Order Start Date
            If calnProcedure.WorkOrderStartDate = CDate(Nothing) Then
                ' CDate(Nothing) is the default Date value and serves here as the "no date"
                ' marker. A start date equal to it is stored as NULL.
                .Parameters("WORKORDERSTARTDATE").Value = DBNull.Value
            Else
                ' ToShortDateString followed by CDate formats the date in the current culture and
                ' parses it back, which drops the time of day. A start carrying an afternoon time
                ' is stored at midnight of the same day. Both conversions use the current culture,
                ' so they read each other's format.
                .Parameters("WORKORDERSTARTDATE").Value = CDate(calnProcedure.WorkOrderStartDate.ToShortDateString)
            End If

            ' Work Order End Date
            If calnProcedure.WorkOrderEndDate = CDate(Nothing) Then
                ' The end date gets the same default-Date test and time stripping as the start
                ' date. Start and end are handled independently, so one can be NULL while the
                ' other is set.
                .Parameters("WORKORDERENDDATE").Value = DBNull.Value
            Else
                .Parameters("WORKORDERENDDATE").Value = CDate(calnProcedure.WorkOrderEndDate.ToShortDateString)
            End If

            ' Delay times, repeat counts, and rdn accpt
            If TypeOf calnProcedure Is CalnProcedureXmtr Then

                ' The Xmtr delay is written only when its display unit is nonzero, and the value
                ' comes from DelayTime.GetActualValue in that unit. The switch delays further down
                ' store DispValue instead. With a zero unit, neither CALPOINTDELAY nor
                ' DELAYUNITCODE is assigned by this branch.
                If CType(calnProcedure, CalnProcedureXmtr).DelayTime.DispUnit <> 0 Then
                    ' if disp unit is >0 then we have a matching disp value as well
                    .Parameters("CALPOINTDELAY").Value = CType(calnProcedure, CalnProcedureXmtr).DelayTime.GetActualValue(CType(calnProcedure, CalnProcedureXmtr).DelayTime.DispUnit)
                    .Parameters("DELAYUNITCODE").Value = CInt(CType(calnProcedure, CalnProcedureXmtr).DelayTime.DispUnit)
                End If

                ' The Xmtr repeat counts are written as they stand, with no range or zero check.
                .Parameters("ASFOUNDCNT").Value = CType(calnProcedure, CalnProcedureXmtr).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = CType(calnProcedure, CalnProcedureXmtr).AsLeftRepeatCount

                ' A zero RdnAcc leaves ACCEPTANCECODE unassigned by this branch rather than
                ' storing 0. A nonzero value is stored without conversion.
                If CType(calnProcedure, CalnProcedureXmtr).RdnAcc <> 0 Then
                    .Parameters("ACCEPTANCECODE").Value = CType(calnProcedure, CalnProcedureXmtr).RdnAcc
                End If

                ' switch will fill in rest of delay values.....
                .Parameters("SWAUTOTESTING").Value = False

#Region " Click Checklist "

            ElseIf TypeOf calnProcedure Is CalnProcedureCheckList Then

                ' CheckList Description (Oracle rev)
                If ValleRo.Helpers.IsOracle Then
                    ' The checklist description gets the same Oracle-versus-other trimming as the
                    ' notes, applied on the object itself. The empty check just below therefore
                    ' sees the trimmed text.
                    CType(calnProcedure, CalnProcedureCheckList).CheckListDescription = _dbIOGeneral.TruncateStringToByteLimit(CType(calnProcedure, CalnProcedureCheckList).CheckListDescription, 4000)
                Else
                    If Not String.IsNullOrEmpty(CType(calnProcedure, CalnProcedureCheckList).CheckListDescription) AndAlso CType(calnProcedure, CalnProcedureCheckList).CheckListDescription.Length > 4000 Then
                        CType(calnProcedure, CalnProcedureCheckList).CheckListDescription = CType(calnProcedure, CalnProcedureCheckList).CheckListDescription.Substring(0, 4000)
                    End If
                End If

                ' CheckList Description
                If Not String.IsNullOrEmpty(CType(calnProcedure, CalnProcedureCheckList).CheckListDescription) Then
                    ' After trimming, an empty or Nothing description is stored as NULL. A
                    ' 4500-character description on a non-Oracle database arrives here as its
                    ' first 4000 characters.
                    .Parameters("CHECKLISTDESCRIPTION").Value = CType(calnProcedure, CalnProcedureCheckList).CheckListDescription
                Else
                    .Parameters("CHECKLISTDESCRIPTION").Value = DBNull.Value
                End If

                ' RequireResultNote
                .Parameters("REQUIRERESULTNOTE").Value = CType(calnProcedure, CalnProcedureCheckList).RequireResultNote

                ' Checklists still supply both repeat counts. They set no delay or ACCEPTANCECODE
                ' values in this branch.
                .Parameters("ASFOUNDCNT").Value = CType(calnProcedure, CalnProcedureCheckList).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = CType(calnProcedure, CalnProcedureCheckList).AsLeftRepeatCount

                ' switch will fill in delay values..... but no autotesting...
                .Parameters("SWAUTOTESTING").Value = False

#End Region

            ElseIf TypeOf calnProcedure Is CalnProcedureScale Then

                ' This branch compares DelayTime.DispUnit with Constants.Units.UNDEFINED, where
                ' the Xmtr branch compares with 0. Otherwise the scale delay, count and acceptance
                ' rules match the Xmtr ones.
                If CType(calnProcedure, CalnProcedureScale).DelayTime.DispUnit <> Constants.Units.UNDEFINED Then
                    ' if disp unit is >0 then we have a matching disp value as well
                    .Parameters("CALPOINTDELAY").Value = CType(calnProcedure, CalnProcedureScale).DelayTime.GetActualValue(CType(calnProcedure, CalnProcedureScale).DelayTime.DispUnit)
                    .Parameters("DELAYUNITCODE").Value = CInt(CType(calnProcedure, CalnProcedureScale).DelayTime.DispUnit)
                End If

                .Parameters("ASFOUNDCNT").Value = CType(calnProcedure, CalnProcedureScale).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = CType(calnProcedure, CalnProcedureScale).AsLeftRepeatCount

                ' As for Xmtr, a zero RdnAcc leaves ACCEPTANCECODE unassigned here.
                If CType(calnProcedure, CalnProcedureScale).RdnAcc <> 0 Then
                    .Parameters("ACCEPTANCECODE").Value = CType(calnProcedure, CalnProcedureScale).RdnAcc
                End If

                ' switch will fill in rest of delay values.....
                .Parameters("SWAUTOTESTING").Value = False

#Region " Click Switch "

            Else  ' TypeOf calnProcedure Is CalnProcedureSwitch

                ' This branch is reached by any procedure that is not Xmtr, CheckList or Scale.
                ' Each CType in it assumes a CalnProcedureSwitch and throws InvalidCastException
                ' for any other type. Because of the branch order, a type that passes an earlier
                ' TypeOf test never reaches this one.
                .Parameters("ASFOUNDCNT").Value = _
                  CType(calnProcedure, CalnProcedureSwitch).AsFoundRepeatCount
                .Parameters("ASLEFTCNT").Value = _
                  CType(calnProcedure, CalnProcedureSwitch).AsLeftRepeatCount
                ' Zero error directions count as unset and are stored as NULL. Nonzero directions
                ' are stored as integer codes, and the set and reset directions are decided
                ' independently.
                If CType(calnProcedure, CalnProcedureSwitch).ErrDirecnSet <> 0 Then
                    .Parameters("SWSETERRDIRCODE").Value = _
                      CInt(CType(calnProcedure, CalnProcedureSwitch).ErrDirecnSet)
                Else  ' not CType(calnProcedure, CalnProcedureSwitch).ErrDirecnSet
                    .Parameters("SWSETERRDIRCODE").Value = DBNull.Value
                End If
                If CType(calnProcedure, CalnProcedureSwitch).ErrDirecnReset <> 0 Then
                    .Parameters("SWRESETERRDIRCODE").Value = _
                      CInt(CType(calnProcedure, CalnProcedureSwitch).ErrDirecnReset)
                Else  ' not CType(calnProcedure, CalnProcedureSwitch).ErrDirecnReset
                    .Parameters("SWRESETERRDIRCODE").Value = DBNull.Value
                End If

                ' SWREPEATCOUNT and SWAUTOTESTING come straight from the switch. The other three
                ' branches force SWAUTOTESTING to False and leave SWREPEATCOUNT unassigned.
                .Parameters("SWREPEATCOUNT").Value = CType(calnProcedure, CalnProcedureSwitch).TestRepeatCount
                .Parameters("SWAUTOTESTING").Value = CType(calnProcedure, CalnProcedureSwitch).AutoTest

                ' The prescan delay stores DispValue with its unit when the unit is nonzero. A
                ' zero unit sets both columns to NULL together, so the value and unit are always
                ' written as a pair.
                If CType(calnProcedure, CalnProcedureSwitch).PrescanPntDelay.DispUnit <> 0 Then
                    ' if disp unit is >0 then we have a matching disp value as well
                    .Parameters("SWPRESCANPOINTDELAY").Value = CType(calnProcedure, CalnProcedureSwitch).PrescanPntDelay.DispValue
                    .Parameters("SWPRESCANPOINTDELAYUNITCODE").Value = CInt(CType(calnProcedure, CalnProcedureSwitch).PrescanPntDelay.DispUnit)
                Else
                    .Parameters("SWPRESCANPOINTDELAY").Value = DBNull.Value
                    .Parameters("SWPRESCANPOINTDELAYUNITCODE").Value = DBNull.Value
                End If

                ' NaN is the not-set marker for the scan limits. Each limit is checked separately,
                ' so a low limit can be stored with a NULL high limit.
                If Double.IsNaN(CType(calnProcedure, CalnProcedureSwitch).ScanLowLimit) Then
                    .Parameters("SWSCANLOLIM").Value = DBNull.Value
                Else
                    .Parameters("SWSCANLOLIM").Value = CType(calnProcedure, CalnProcedureSwitch).ScanLowLimit
                End If

                If Double.IsNaN(CType(calnProcedure, CalnProcedureSwitch).ScanHighLimit) Then
                    .Parameters("SWSCANHILIM").Value = DBNull.Value
                Else
                    .Parameters("SWSCANHILIM").Value = CType(calnProcedure, CalnProcedureSwitch).ScanHighLimit
                End If

                ' DisplayManual or DisplayAuto is saved here 
                ' for legacy applications, although switch overrides it in all cases
                If CType(calnProcedure, CalnProcedureSwitch).AutoTest Then
                    ' For switches, ACCEPTANCECODE depends on AutoTest instead of RdnAcc. True
                    ' stores the Automatic code and False stores the Manual code, so every switch
                    ' gets a value here.
                    .Parameters("ACCEPTANCECODE").Value = Constants.RdngAccModes.Automatic ' -1
                Else
                    .Parameters("ACCEPTANCECODE").Value = Constants.RdngAccModes.Manual   ' -2
                End If

#End Region

            End If

#Region " Click Bx Tables for all Procedures "

            ' Bx procedure types take INTERVAL from their own ProcedureCalInterval fields. Every
            ' other type falls through to CalnIntrvl at the end of this chain. For a Bx type,
            ' interval 6 with a nonzero unit stores 6 and the unit. Interval 0 with a nonzero unit
            ' stores only the unit. A zero unit stores NULL for both, even when the interval is 6.
            If TypeOf calnProcedure Is BxCalnProcedureXmtr Then

                If CType(calnProcedure, BxCalnProcedureXmtr).ProcedureCalInterval <> 0 _
                AndAlso CType(calnProcedure, BxCalnProcedureXmtr).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVAL").Value = _
                      CType(calnProcedure, BxCalnProcedureXmtr).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureXmtr).ProcedureCalIntervalUnit
                ElseIf CType(calnProcedure, BxCalnProcedureXmtr).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureXmtr).ProcedureCalIntervalUnit
                Else
                    .Parameters("INTERVAL").Value = DBNull.Value
                    .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                End If

            ElseIf TypeOf calnProcedure Is BxCalnProcedureScale Then

                ' BxCalnProcedureScale follows exactly the same three-way rule. The Bx branches
                ' differ only in which type the fields are read through.
                If CType(calnProcedure, BxCalnProcedureScale).ProcedureCalInterval <> 0 _
                AndAlso CType(calnProcedure, BxCalnProcedureScale).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVAL").Value = _
                      CType(calnProcedure, BxCalnProcedureScale).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureScale).ProcedureCalIntervalUnit
                ElseIf CType(calnProcedure, BxCalnProcedureScale).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureScale).ProcedureCalIntervalUnit
                Else
                    .Parameters("INTERVAL").Value = DBNull.Value
                    .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                End If

            ElseIf TypeOf calnProcedure Is BxCalnProcedureSwitch Then

                ' The Bx switch branch uses the same interval rule. For example, interval 0 with a
                ' nonzero unit again writes only the unit code.
                If CType(calnProcedure, BxCalnProcedureSwitch).ProcedureCalInterval <> 0 _
                AndAlso CType(calnProcedure, BxCalnProcedureSwitch).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVAL").Value = _
                      CType(calnProcedure, BxCalnProcedureSwitch).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureSwitch).ProcedureCalIntervalUnit
                ElseIf CType(calnProcedure, BxCalnProcedureSwitch).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureSwitch).ProcedureCalIntervalUnit
                Else
                    .Parameters("INTERVAL").Value = DBNull.Value
                    .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                End If

            ElseIf TypeOf calnProcedure Is BxCalnProcedureCheckList Then

                ' The Bx checklist branch is the last Bx case. Anything past it uses the
                ' CalnIntrvl path.
                If CType(calnProcedure, BxCalnProcedureCheckList).ProcedureCalInterval <> 0 _
                AndAlso CType(calnProcedure, BxCalnProcedureCheckList).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVAL").Value = _
                      CType(calnProcedure, BxCalnProcedureCheckList).ProcedureCalInterval
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureCheckList).ProcedureCalIntervalUnit
                ElseIf CType(calnProcedure, BxCalnProcedureCheckList).ProcedureCalIntervalUnit <> 0 Then
                    .Parameters("INTERVALUNITCODE").Value = _
                      CType(calnProcedure, BxCalnProcedureCheckList).ProcedureCalIntervalUnit
                Else
                    .Parameters("INTERVAL").Value = DBNull.Value
                    .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                End If

            ElseIf Not calnProcedure.CalnIntrvl Is Nothing Then

                ' Non-Bx procedures with an interval object store CalnIntrvl.DispValue whatever
                ' its value, and NULL for the unit when IntervalUnit is 0. DispValue 12 with unit
                ' 0 therefore stores 12 and a NULL unit, unlike the Bx rule above, where a zero
                ' unit sets both columns to NULL.
                .Parameters("INTERVAL").Value = calnProcedure.CalnIntrvl.DispValue
                If calnProcedure.CalnIntrvl.IntervalUnit <> 0 Then
                    .Parameters("INTERVALUNITCODE").Value = _
                      CInt(calnProcedure.CalnIntrvl.IntervalUnit)
                Else
                    .Parameters("INTERVALUNITCODE").Value = DBNull.Value
                End If

            Else  ' calnProcedure.CalnIntrvl is Nothing

                ' With no interval object on a non-Bx procedure, both interval columns are NULL.
                .Parameters("INTERVAL").Value = DBNull.Value
                .Parameters("INTERVALUNITCODE").Value = DBNull.Value
            End If

#End Region

            ' Execute
            .ExecuteNonQuery()

        End With

#End Region

#Region " Click Module Tables (Now Only Procedure Xmtr and Scale Bx tables) for Xmtr and Scale "

        ' Bx procedures also update a second table through cmdUpdateBxProcedure, keyed by the same
        ' DbCode. Non-Bx procedures skip this step. This command is not cleared first, but each of
        ' its four parameters is assigned on every Bx path, so all of its values come from the
        ' current procedure.
        If TypeOf calnProcedure Is BxCalnProcedureXmtr Then

            With cmdUpdateBxProcedure

                .Connection = CType(connection, OleDbConnection)

                .Transaction = CType(transaction, OleDbTransaction)

                ' Code
                .Parameters("CODE").Value = calnProcedure.DbCode

                ' The active flag is sent only by this Bx update. The shared update above has no
                ' active parameter.
                .Parameters("ISACTIVE").Value = calnProcedure.Active

                .Parameters("FIELDCAL").Value = _
                  CType(calnProcedure, BxCalnProcedureXmtr).ProcedureFieldCal

                ' NaN marks an unknown work time and is stored as NULL. Any other double,
                ' including 0, is stored as it stands.
                If Not Double.IsNaN(CType(calnProcedure, BxCalnProcedureXmtr).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = _
                      CType(calnProcedure, BxCalnProcedureXmtr).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                ' Execute
                .ExecuteNonQuery()

            End With ' cmdUpdateBxProcedure


        ElseIf TypeOf calnProcedure Is BxCalnProcedureScale Then

            ' The scale Bx update sends the same four parameters. Only the cast used to read
            ' ProcedureFieldCal and WorkTimeNeeded differs.
            With cmdUpdateBxProcedure

                .Connection = CType(connection, OleDbConnection)

                .Transaction = CType(transaction, OleDbTransaction)

                ' Code
                .Parameters("CODE").Value = calnProcedure.DbCode

                .Parameters("ISACTIVE").Value = calnProcedure.Active

                .Parameters("FIELDCAL").Value = _
                  CType(calnProcedure, BxCalnProcedureScale).ProcedureFieldCal

                If Not Double.IsNaN(CType(calnProcedure, BxCalnProcedureScale).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = _
                      CType(calnProcedure, BxCalnProcedureScale).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                ' Execute
                .ExecuteNonQuery()

            End With ' cmdUpdateBxProcedure


        ElseIf TypeOf calnProcedure Is BxCalnProcedureCheckList Then

            ' The checklist Bx update repeats the pattern, again with a NaN work time stored as
            ' NULL.
            With cmdUpdateBxProcedure

                .Connection = CType(connection, OleDbConnection)

                .Transaction = CType(transaction, OleDbTransaction)

                ' Code
                .Parameters("CODE").Value = calnProcedure.DbCode

                .Parameters("ISACTIVE").Value = calnProcedure.Active

                .Parameters("FIELDCAL").Value = _
                  CType(calnProcedure, BxCalnProcedureCheckList).ProcedureFieldCal

                If Not Double.IsNaN(CType(calnProcedure, BxCalnProcedureCheckList).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = _
                      CType(calnProcedure, BxCalnProcedureCheckList).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                ' Execute
                .ExecuteNonQuery()

            End With ' cmdUpdateBxProcedure

        ElseIf TypeOf calnProcedure Is BxCalnProcedureSwitch Then

            ' The switch Bx update closes the chain. A procedure that is none of the four Bx types
            ' runs no second statement here.
            With cmdUpdateBxProcedure

                .Connection = CType(connection, OleDbConnection)
                .Transaction = CType(transaction, OleDbTransaction)

                ' Code
                .Parameters("CODE").Value = calnProcedure.DbCode
                .Parameters("ISACTIVE").Value = calnProcedure.Active
                .Parameters("FIELDCAL").Value = _
                  CType(calnProcedure, BxCalnProcedureSwitch).ProcedureFieldCal

                If Not Double.IsNaN(CType(calnProcedure, BxCalnProcedureSwitch).WorkTimeNeeded) Then
                    .Parameters("WORKTIMENEEDED").Value = _
                      CType(calnProcedure, BxCalnProcedureSwitch).WorkTimeNeeded
                Else
                    .Parameters("WORKTIMENEEDED").Value = DBNull.Value
                End If

                ' Execute
                .ExecuteNonQuery()

            End With ' cmdUpdateBxProcedure

        End If

#End Region

#Region " Click Module Tables for Xmtr Procedures "

        ' The type-specific update runs only for these five save sources. Any other saveSource,
        ' PocketPC included, skips straight to the point tables after the shared and Bx updates.
        ' The conditions are enum comparisons joined with Or, so all five are evaluated, with the
        ' same outcome OrElse would give.
        If saveSource = Constants.SaveSources.SS_PDA_CI_Merge _
        Or saveSource = Constants.SaveSources.CommonInterface _
        Or saveSource = Constants.SaveSources.Undefined _
        Or saveSource = Constants.SaveSources.SS_Import _
        Or saveSource = Constants.SaveSources.SS_Import_CI Then

            ' Dispatch is by runtime type: Xmtr first, then Scale, then CheckList. Any other type
            ' is treated as a switch and cast to CalnProcedureSwitch.
            If TypeOf calnProcedure Is CalnProcedureXmtr Then

                ' CODE identifies the row to update. This command is not cleared beforehand, but
                ' every other parameter below is assigned on each pass, with an explicit NULL
                ' wherever a value is absent.
                With cmdUpdateXmtrProcedureFromPDA

                    .Connection = CType(connection, OleDbConnection)

                    .Transaction = CType(transaction, OleDbTransaction)

                    ' Code
                    .Parameters("CODE").Value = calnProcedure.DbCode

                    'Due Date
                    If calnProcedure.DueDate = CDate(Nothing) Then
                        ' A due date equal to the default Date is stored as NULL. Otherwise the
                        ' short-date round trip drops the time of day before the date is stored.
                        .Parameters("DUEDATE").Value = DBNull.Value
                    Else
                        .Parameters("DUEDATE").Value = CDate(calnProcedure.DueDate.ToShortDateString)
                    End If

                    ' Calibration points reference
                    If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then
                        ' Any CalnPointsRef other than Input stores True. The same Input test
                        ' later picks the range used to convert the points.
                        .Parameters("OUTPUTPOINTS").Value = False
                    Else
                        .Parameters("OUTPUTPOINTS").Value = True
                    End If

                    ' Both loop supply values go in as integer codes with no zero check. A zero is
                    ' stored as 0, unlike the many zero-to-NULL columns elsewhere in this method.
                    .Parameters("LOOPSUPPLYCODE").Value = CInt(calnProcedure.LoopSupply)

                    .Parameters("INPUTLOOPSUPPLYCODE").Value = CInt(calnProcedure.LoopSupplyInput)

                    ' A zero scalability is replaced by ScalabilityModes.Undefined. The
                    ' Scalability property also decides, near the end of the method, whether the
                    ' points are converted with ToStd before saving.
                    If CType(calnProcedure, CalnProcedureXmtr).Scalability <> 0 Then
                        .Parameters("SCALABILITYCODE").Value = CType(calnProcedure, CalnProcedureXmtr).Scalability
                    Else
                        .Parameters("SCALABILITYCODE").Value = Constants.ScalabilityModes.Undefined
                    End If

                    ' Before Note
                    If Not calnProcedure.BeforeCalnNote Is Nothing AndAlso calnProcedure.BeforeCalnNote.Length > 0 Then
                        ' The three notes were already trimmed to 4000 at the top of the method.
                        ' Here an empty string and Nothing both become NULL, so the two cases are
                        ' not told apart in storage.
                        .Parameters("BEFORENOTE").Value = calnProcedure.BeforeCalnNote
                    Else
                        .Parameters("BEFORENOTE").Value = DBNull.Value
                    End If

                    ' Adjustment Note
                    If Not calnProcedure.AdjustmentNote Is Nothing AndAlso calnProcedure.AdjustmentNote.Length > 0 Then
                        .Parameters("ADJUSTNOTE").Value = calnProcedure.AdjustmentNote
                    Else
                        .Parameters("ADJUSTNOTE").Value = DBNull.Value
                    End If

                    ' After Note
                    If Not calnProcedure.AfterCalnNote Is Nothing AndAlso calnProcedure.AfterCalnNote.Length > 0 Then
                        .Parameters("AFTERNOTE").Value = calnProcedure.AfterCalnNote
                    Else
                        .Parameters("AFTERNOTE").Value = DBNull.Value
                    End If

                    ' UF Text 1
                    If Not calnProcedure.ProcedureUFText1 Is Nothing AndAlso calnProcedure.ProcedureUFText1.Length > 0 Then
                        ' The five user text fields follow the same empty-or-Nothing-to-NULL rule.
                        ' They are not length-trimmed by this method. The five user check flags
                        ' after them are stored with no test.
                        .Parameters("UFTEXT1").Value = calnProcedure.ProcedureUFText1
                    Else
                        .Parameters("UFTEXT1").Value = DBNull.Value
                    End If

                    ' UF Text 2
                    If Not calnProcedure.ProcedureUFText2 Is Nothing AndAlso calnProcedure.ProcedureUFText2.Length > 0 Then
                        .Parameters("UFTEXT2").Value = calnProcedure.ProcedureUFText2
                    Else
                        .Parameters("UFTEXT2").Value = DBNull.Value
                    End If

                    ' UF Text 3
                    If Not calnProcedure.ProcedureUFText3 Is Nothing AndAlso calnProcedure.ProcedureUFText3.Length > 0 Then
                        .Parameters("UFTEXT3").Value = calnProcedure.ProcedureUFText3
                    Else
                        .Parameters("UFTEXT3").Value = DBNull.Value
                    End If

                    ' UF Text 4
                    If Not calnProcedure.ProcedureUFText4 Is Nothing AndAlso calnProcedure.ProcedureUFText4.Length > 0 Then
                        .Parameters("UFTEXT4").Value = calnProcedure.ProcedureUFText4
                    Else
                        .Parameters("UFTEXT4").Value = DBNull.Value
                    End If

                    ' UF Text 5
                    If Not calnProcedure.ProcedureUFText5 Is Nothing AndAlso calnProcedure.ProcedureUFText5.Length > 0 Then
                        .Parameters("UFTEXT5").Value = calnProcedure.ProcedureUFText5
                    Else
                        .Parameters("UFTEXT5").Value = DBNull.Value
                    End If

                    ' UF Boolean 1
                    .Parameters("UFBOOLEAN1").Value = calnProcedure.ProcedureUFCheck1

                    ' UF Boolean 2
                    .Parameters("UFBOOLEAN2").Value = calnProcedure.ProcedureUFCheck2

                    ' UF Boolean 3
                    .Parameters("UFBOOLEAN3").Value = calnProcedure.ProcedureUFCheck3

                    ' UF Boolean 4
                    .Parameters("UFBOOLEAN4").Value = calnProcedure.ProcedureUFCheck4

                    ' UF Boolean 5
                    .Parameters("UFBOOLEAN5").Value = calnProcedure.ProcedureUFCheck5

                    ' The strategy, name and classification follow the empty-to-NULL rule. QUALITY
                    ' and ENVIRONMENT just after them are passed through with no null check.
                    If Not calnProcedure.CalibrationStrategy Is Nothing AndAlso calnProcedure.CalibrationStrategy.Length > 0 Then
                        .Parameters("CALIBRATIONSTRATEGY").Value = calnProcedure.CalibrationStrategy
                    Else
                        .Parameters("CALIBRATIONSTRATEGY").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Name Is Nothing AndAlso calnProcedure.Name.Length > 0 Then
                        .Parameters("NAME").Value = calnProcedure.Name
                    Else
                        .Parameters("NAME").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Classification Is Nothing AndAlso calnProcedure.Classification.Length > 0 Then
                        .Parameters("CLASSIFICATION").Value = calnProcedure.Classification
                    Else
                        .Parameters("CLASSIFICATION").Value = DBNull.Value
                    End If

                    .Parameters("QUALITY").Value = calnProcedure.QualitySys
                    .Parameters("ENVIRONMENT").Value = calnProcedure.Environment
                    ' The flag for reusing earlier calibration values in manual entry is stored as
                    ' read from the Xmtr procedure.
                    .Parameters("USEPREVIOUSCALIBRATIONPOINTS").Value = CType(calnProcedure, CalnProcedureXmtr).UsePreviousCalibrationValuesInManualEntry

                    ' INITCALDATE comes from the interval's StartDate. It is NULL when there is no
                    ' interval object or when the start is the default Date, and otherwise it is
                    ' the date without its time. The Is Nothing test must come first because the
                    ' ElseIf dereferences CalnIntrvl.
                    If calnProcedure.CalnIntrvl Is Nothing Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    ElseIf calnProcedure.CalnIntrvl.StartDate = CDate(Nothing) Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    Else
                        .Parameters("INITCALDATE").Value = CDate(calnProcedure.CalnIntrvl.StartDate.ToShortDateString)
                    End If

                    ' Both flags are stored unconverted and close the Xmtr-specific parameter
                    ' list.
                    .Parameters("REQUIRESTABLEOUTPUT").Value = CType(calnProcedure, CalnProcedureXmtr).RequireStableOutput
                    .Parameters("REJECTIFCALIBRATOROVERDUE").Value = CType(calnProcedure, CalnProcedureXmtr).RejectIfCalibratorOverdue

                    ' Execute
                    .ExecuteNonQuery()

                End With ' cmdUpdateXmtrProcedureFromPDA


            ElseIf TypeOf calnProcedure Is CalnProcedureScale Then

                ' The scale update repeats the Xmtr fields except the two loop supply codes, which
                ' this command does not receive. It then adds ten reject limits, ten error ranges
                ' with their resolutions, and the scale uncertainty settings.
                With cmdUpdateScaleProcedureFromPDA

                    .Connection = CType(connection, OleDbConnection)

                    .Transaction = CType(transaction, OleDbTransaction)

                    ' Code
                    .Parameters("CODE").Value = calnProcedure.DbCode

                    'Due Date
                    If calnProcedure.DueDate = CDate(Nothing) Then
                        .Parameters("DUEDATE").Value = DBNull.Value
                    Else
                        .Parameters("DUEDATE").Value = CDate(calnProcedure.DueDate.ToShortDateString)
                    End If

                    ' Calibration points reference
                    If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then
                        .Parameters("OUTPUTPOINTS").Value = False
                    Else
                        .Parameters("OUTPUTPOINTS").Value = True
                    End If

                    ' Zero scalability is again stored as ScalabilityModes.Undefined, mirroring
                    ' the Xmtr rule.
                    If CType(calnProcedure, CalnProcedureScale).Scalability <> 0 Then
                        .Parameters("SCALABILITYCODE").Value = CType(calnProcedure, CalnProcedureScale).Scalability
                    Else
                        .Parameters("SCALABILITYCODE").Value = Constants.ScalabilityModes.Undefined
                    End If

                    ' Before Note
                    If Not calnProcedure.BeforeCalnNote Is Nothing AndAlso calnProcedure.BeforeCalnNote.Length > 0 Then
                        .Parameters("BEFORENOTE").Value = calnProcedure.BeforeCalnNote
                    Else
                        .Parameters("BEFORENOTE").Value = DBNull.Value
                    End If

                    ' Adjustment Note
                    If Not calnProcedure.AdjustmentNote Is Nothing AndAlso calnProcedure.AdjustmentNote.Length > 0 Then
                        .Parameters("ADJUSTNOTE").Value = calnProcedure.AdjustmentNote
                    Else
                        .Parameters("ADJUSTNOTE").Value = DBNull.Value
                    End If

                    ' After Note
                    If Not calnProcedure.AfterCalnNote Is Nothing AndAlso calnProcedure.AfterCalnNote.Length > 0 Then
                        .Parameters("AFTERNOTE").Value = calnProcedure.AfterCalnNote
                    Else
                        .Parameters("AFTERNOTE").Value = DBNull.Value
                    End If

                    ' UF Text 1
                    If Not calnProcedure.ProcedureUFText1 Is Nothing AndAlso calnProcedure.ProcedureUFText1.Length > 0 Then
                        .Parameters("UFTEXT1").Value = calnProcedure.ProcedureUFText1
                    Else
                        .Parameters("UFTEXT1").Value = DBNull.Value
                    End If

                    ' UF Text 2
                    If Not calnProcedure.ProcedureUFText2 Is Nothing AndAlso calnProcedure.ProcedureUFText2.Length > 0 Then
                        .Parameters("UFTEXT2").Value = calnProcedure.ProcedureUFText2
                    Else
                        .Parameters("UFTEXT2").Value = DBNull.Value
                    End If

                    ' UF Text 3
                    If Not calnProcedure.ProcedureUFText3 Is Nothing AndAlso calnProcedure.ProcedureUFText3.Length > 0 Then
                        .Parameters("UFTEXT3").Value = calnProcedure.ProcedureUFText3
                    Else
                        .Parameters("UFTEXT3").Value = DBNull.Value
                    End If

                    ' UF Text 4
                    If Not calnProcedure.ProcedureUFText4 Is Nothing AndAlso calnProcedure.ProcedureUFText4.Length > 0 Then
                        .Parameters("UFTEXT4").Value = calnProcedure.ProcedureUFText4
                    Else
                        .Parameters("UFTEXT4").Value = DBNull.Value
                    End If

                    ' UF Text 5
                    If Not calnProcedure.ProcedureUFText5 Is Nothing AndAlso calnProcedure.ProcedureUFText5.Length > 0 Then
                        .Parameters("UFTEXT5").Value = calnProcedure.ProcedureUFText5
                    Else
                        .Parameters("UFTEXT5").Value = DBNull.Value
                    End If

                    ' UF Boolean 1
                    .Parameters("UFBOOLEAN1").Value = calnProcedure.ProcedureUFCheck1

                    ' UF Boolean 2
                    .Parameters("UFBOOLEAN2").Value = calnProcedure.ProcedureUFCheck2

                    ' UF Boolean 3
                    .Parameters("UFBOOLEAN3").Value = calnProcedure.ProcedureUFCheck3

                    ' UF Boolean 4
                    .Parameters("UFBOOLEAN4").Value = calnProcedure.ProcedureUFCheck4

                    ' UF Boolean 5
                    .Parameters("UFBOOLEAN5").Value = calnProcedure.ProcedureUFCheck5

                    If Not calnProcedure.CalibrationStrategy Is Nothing AndAlso calnProcedure.CalibrationStrategy.Length > 0 Then
                        .Parameters("CALIBRATIONSTRATEGY").Value = calnProcedure.CalibrationStrategy
                    Else
                        .Parameters("CALIBRATIONSTRATEGY").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Name Is Nothing AndAlso calnProcedure.Name.Length > 0 Then
                        .Parameters("NAME").Value = calnProcedure.Name
                    Else
                        .Parameters("NAME").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Classification Is Nothing AndAlso calnProcedure.Classification.Length > 0 Then
                        .Parameters("CLASSIFICATION").Value = calnProcedure.Classification
                    Else
                        .Parameters("CLASSIFICATION").Value = DBNull.Value
                    End If

                    .Parameters("QUALITY").Value = calnProcedure.QualitySys
                    .Parameters("ENVIRONMENT").Value = calnProcedure.Environment
                    .Parameters("USEPREVIOUSCALIBRATIONPOINTS").Value = CType(calnProcedure, CalnProcedureScale).UsePreviousCalibrationValuesInManualEntry

                    If calnProcedure.CalnIntrvl Is Nothing Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    ElseIf calnProcedure.CalnIntrvl.StartDate = CDate(Nothing) Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    Else
                        .Parameters("INITCALDATE").Value = CDate(calnProcedure.CalnIntrvl.StartDate.ToShortDateString)
                    End If

                    ' Each of the ten reject limits stores its RawReading when legal and NULL when
                    ' illegal. The shared update instead passes the ErrLimits objects themselves.
                    ' The limits are independent, so any subset of them can be NULL.
                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR1").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR1").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR2").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR2").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR3").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR3").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR4").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR4").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR5").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR5").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR6").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR6").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR7").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR7").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR8").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR8").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR9").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR9").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.RawReading
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.IsIllegalValue Then
                        .Parameters("SCALEREJECTIFERROR10").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERROR10").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.RawReading
                    End If

                    ' NaN marks an unused range. Ranges are checked separately from the reject
                    ' limits, so a range can be stored while its matching limit is NULL.
                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange1) Then
                        .Parameters("SCALEERRORRANGE1").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE1").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange1
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange2) Then
                        .Parameters("SCALEERRORRANGE2").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE2").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange2
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange3) Then
                        .Parameters("SCALEERRORRANGE3").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE3").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange3
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange4) Then
                        .Parameters("SCALEERRORRANGE4").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE4").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange4
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange5) Then
                        .Parameters("SCALEERRORRANGE5").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE5").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange5
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange6) Then
                        .Parameters("SCALEERRORRANGE6").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE6").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange6
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange7) Then
                        .Parameters("SCALEERRORRANGE7").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE7").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange7
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange8) Then
                        .Parameters("SCALEERRORRANGE8").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE8").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange8
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange9) Then
                        .Parameters("SCALEERRORRANGE9").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE9").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange9
                    End If

                    If Double.IsNaN(CType(calnProcedure, CalnProcedureScale).ScaleErrorRange10) Then
                        .Parameters("SCALEERRORRANGE10").Value = DBNull.Value
                    Else
                        .Parameters("SCALEERRORRANGE10").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorRange10
                    End If

                    ' Resolutions are chosen by UndefinedResolution, not IsIllegalValue. A limit
                    ' stored as NULL can therefore still have its resolution stored, and the
                    ' reverse. The first resolution column has no numeric suffix, while the others
                    ' run from 2 to 10.
                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION2").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION3").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION4").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION5").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION6").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION7").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION8").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION9").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.UndefinedResolution Then
                        .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = DBNull.Value
                    Else
                        .Parameters("SCALEREJECTIFERRORRESOLUTION10").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10.Resolution
                    End If

                    ' The service error and accuracy class are written with no zero check. The
                    ' accuracy class enum is converted to Int32, so a zero class is stored as 0.
                    .Parameters("SCALESERVICEERROR").Value = CType(calnProcedure, CalnProcedureScale).ServiceErrors
                    .Parameters("SCALEACCURACYCLASSCODE").Value = CType(CType(calnProcedure, CalnProcedureScale).AccuracyClass, Int32)

                    ' Mass, eccentricity uncertainty, the no-load uncertainty and the no-load
                    ' formula each treat 0 as unset and store NULL. Nonzero values go in as Int32
                    ' codes.
                    If CType(calnProcedure, CalnProcedureScale).Mass <> 0 Then
                        .Parameters("SCALEMASSCODE").Value = CType(CType(calnProcedure, CalnProcedureScale).Mass, Int32)
                    Else
                        .Parameters("SCALEMASSCODE").Value = DBNull.Value
                    End If

                    If CType(calnProcedure, CalnProcedureScale).EccentricityUncertainty <> 0 Then
                        .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = CType(CType(calnProcedure, CalnProcedureScale).EccentricityUncertainty, Int32)
                    Else
                        .Parameters("ECCENTRICITYUNCERTAINTYCODE").Value = DBNull.Value
                    End If

                    If CType(calnProcedure, CalnProcedureScale).UncertaintyAtNoLoadPoint <> 0 Then
                        .Parameters("UNCERTATNOLOADPOINTCODE").Value = CType(CType(calnProcedure, CalnProcedureScale).UncertaintyAtNoLoadPoint, Int32)
                    Else
                        .Parameters("UNCERTATNOLOADPOINTCODE").Value = DBNull.Value
                    End If

                    If CType(calnProcedure, CalnProcedureScale).NoLoadUncertaintyFormula <> 0 Then
                        .Parameters("NOLOADRESOLUNCERTCODE").Value = CType(CType(calnProcedure, CalnProcedureScale).NoLoadUncertaintyFormula, Int32)
                    Else
                        .Parameters("NOLOADRESOLUNCERTCODE").Value = DBNull.Value
                    End If

                    ' The hysteresis-in-uncertainty flag is stored as it stands, independent of
                    ' the uncertainty codes above.
                    .Parameters("HYSTERESISUNCERTAINTYINCLUDED").Value = CType(calnProcedure, CalnProcedureScale).UseHystInUncertCalc

                    ' The repeatability standard-deviation limit stores only its RawReading. This
                    ' command has no resolution column for it.
                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.IsIllegalValue Then
                        .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = DBNull.Value
                    Else
                        .Parameters("SCAREPEATABILITYSTDDEVLIMIT").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.RawReading
                    End If

                    ' The minimum-weight limit and its resolution are set together, both NULL or
                    ' both stored, based on IsIllegalValue alone. The ten reject limits above
                    ' decide their resolutions separately through UndefinedResolution.
                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfMinimumWeightUncertError.IsIllegalValue Then
                        .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = DBNull.Value
                        .Parameters("SCAMINWEIGHTUNCERTLIMITRESOL").Value = DBNull.Value
                    Else
                        .Parameters("SCAMINIMUMWEIGHTUNCERTLIMIT").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfMinimumWeightUncertError.RawReading
                        .Parameters("SCAMINWEIGHTUNCERTLIMITRESOL").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.RejectIfMinimumWeightUncertError.Resolution
                    End If

                    ' The minimum-weight K value is written on every pass, with no illegal-value
                    ' check.
                    .Parameters("SCAMINIMUMWEIGHTKVALUE").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.MinimumWeightKValue

                    ' The repeatability test flag is stored independently of whether the accuracy
                    ' limit below is legal.
                    .Parameters("USP41REPEATABILITY").Value = CType(calnProcedure, CalnProcedureScale).USP41RepeatabilityTest

                    ' The accuracy limit and its resolution are stored or set to NULL as a pair,
                    ' following the minimum-weight pattern.
                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.IsIllegalValue Then
                        .Parameters("SCAREPACCURACYLIMIT").Value = DBNull.Value
                        .Parameters("SCAREPACCURACYLIMITRESOL").Value = DBNull.Value
                    Else
                        .Parameters("SCAREPACCURACYLIMIT").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.RawReading
                        .Parameters("SCAREPACCURACYLIMITRESOL").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.Resolution
                    End If

                    If CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.USP41STDReplacementFactor.IsIllegalValue Then
                        ' An illegal replacement factor is not stored as NULL. This branch writes
                        ' the fixed factor 0.41 with resolution 2 instead, so both columns receive
                        ' numbers on either path.
                        .Parameters("SCASTDREPLACEMENTFACTOR").Value = 0.41
                        .Parameters("SCASTDREPLACEMENTFACTORRESOL").Value = 2
                    Else
                        .Parameters("SCASTDREPLACEMENTFACTOR").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.USP41STDReplacementFactor.RawReading
                        .Parameters("SCASTDREPLACEMENTFACTORRESOL").Value = CType(calnProcedure, CalnProcedureScale).ScaleErrorLimits.USP41STDReplacementFactor.Resolution
                    End If

                    ' These two flags appear in the Xmtr, scale and switch updates but not in the
                    ' checklist update.
                    .Parameters("REQUIRESTABLEOUTPUT").Value = CType(calnProcedure, CalnProcedureScale).RequireStableOutput
                    .Parameters("REJECTIFCALIBRATOROVERDUE").Value = CType(calnProcedure, CalnProcedureScale).RejectIfCalibratorOverdue

                    ' Execute
                    .ExecuteNonQuery()

                End With ' cmdUpdateScaleProcedureFromPDA

            ElseIf TypeOf calnProcedure Is CalnProcedureCheckList Then

                ' The checklist command runs for all five sources accepted above. It stores the
                ' due date, user fields, strategy, name, classification, quality, environment and
                ' start date. It sends no notes, loop supply, scalability or output-point flag.
                With cmdUpdateCheckListProcedureFromCI

                    .Connection = CType(connection, OleDbConnection)

                    .Transaction = CType(transaction, OleDbTransaction)

                    ' Code
                    .Parameters("CODE").Value = calnProcedure.DbCode

                    'Due Date
                    If calnProcedure.DueDate = CDate(Nothing) Then
                        .Parameters("DUEDATE").Value = DBNull.Value
                    Else
                        .Parameters("DUEDATE").Value = CDate(calnProcedure.DueDate.ToShortDateString)
                    End If

                    ' UF Text 1
                    If Not calnProcedure.ProcedureUFText1 Is Nothing AndAlso calnProcedure.ProcedureUFText1.Length > 0 Then
                        .Parameters("UFTEXT1").Value = calnProcedure.ProcedureUFText1
                    Else
                        .Parameters("UFTEXT1").Value = DBNull.Value
                    End If

                    ' UF Text 2
                    If Not calnProcedure.ProcedureUFText2 Is Nothing AndAlso calnProcedure.ProcedureUFText2.Length > 0 Then
                        .Parameters("UFTEXT2").Value = calnProcedure.ProcedureUFText2
                    Else
                        .Parameters("UFTEXT2").Value = DBNull.Value
                    End If

                    ' UF Text 3
                    If Not calnProcedure.ProcedureUFText3 Is Nothing AndAlso calnProcedure.ProcedureUFText3.Length > 0 Then
                        .Parameters("UFTEXT3").Value = calnProcedure.ProcedureUFText3
                    Else
                        .Parameters("UFTEXT3").Value = DBNull.Value
                    End If

                    ' UF Text 4
                    If Not calnProcedure.ProcedureUFText4 Is Nothing AndAlso calnProcedure.ProcedureUFText4.Length > 0 Then
                        .Parameters("UFTEXT4").Value = calnProcedure.ProcedureUFText4
                    Else
                        .Parameters("UFTEXT4").Value = DBNull.Value
                    End If

                    ' UF Text 5
                    If Not calnProcedure.ProcedureUFText5 Is Nothing AndAlso calnProcedure.ProcedureUFText5.Length > 0 Then
                        .Parameters("UFTEXT5").Value = calnProcedure.ProcedureUFText5
                    Else
                        .Parameters("UFTEXT5").Value = DBNull.Value
                    End If

                    ' UF Boolean 1
                    .Parameters("UFBOOLEAN1").Value = calnProcedure.ProcedureUFCheck1

                    ' UF Boolean 2
                    .Parameters("UFBOOLEAN2").Value = calnProcedure.ProcedureUFCheck2

                    ' UF Boolean 3
                    .Parameters("UFBOOLEAN3").Value = calnProcedure.ProcedureUFCheck3

                    ' UF Boolean 4
                    .Parameters("UFBOOLEAN4").Value = calnProcedure.ProcedureUFCheck4

                    ' UF Boolean 5
                    .Parameters("UFBOOLEAN5").Value = calnProcedure.ProcedureUFCheck5

                    If Not calnProcedure.CalibrationStrategy Is Nothing AndAlso calnProcedure.CalibrationStrategy.Length > 0 Then
                        .Parameters("CALIBRATIONSTRATEGY").Value = calnProcedure.CalibrationStrategy
                    Else
                        .Parameters("CALIBRATIONSTRATEGY").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Name Is Nothing AndAlso calnProcedure.Name.Length > 0 Then
                        .Parameters("NAME").Value = calnProcedure.Name
                    Else
                        .Parameters("NAME").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Classification Is Nothing AndAlso calnProcedure.Classification.Length > 0 Then
                        .Parameters("CLASSIFICATION").Value = calnProcedure.Classification
                    Else
                        .Parameters("CLASSIFICATION").Value = DBNull.Value
                    End If

                    .Parameters("QUALITY").Value = calnProcedure.QualitySys
                    .Parameters("ENVIRONMENT").Value = calnProcedure.Environment
                    ' The start date follows the same rule as for Xmtr, with the Nothing check on
                    ' CalnIntrvl ahead of its dereference.
                    If calnProcedure.CalnIntrvl Is Nothing Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    ElseIf calnProcedure.CalnIntrvl.StartDate = CDate(Nothing) Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    Else
                        .Parameters("INITCALDATE").Value = CDate(calnProcedure.CalnIntrvl.StartDate.ToShortDateString)
                    End If

                    ' Execute
                    .ExecuteNonQuery()

                End With ' cmdUpdateCheckListProcedureFromCI


            Else  ' Switch

                ' Any procedure not matched above lands here and is cast to CalnProcedureSwitch,
                ' and a different type throws InvalidCastException at the first CType below.
                ' Switches store prescanning, loop supply codes and notes as Xmtr does, but no
                ' scalability or output-point flag. They add travel time, final ramp delay and the
                ' reset error multiplier.
                With cmdUpdateSwitchProcedureFromPDA

                    .Connection = CType(connection, OleDbConnection)

                    .Transaction = CType(transaction, OleDbTransaction)

                    ' Code
                    .Parameters("CODE").Value = calnProcedure.DbCode

                    'Due Date
                    If calnProcedure.DueDate = CDate(Nothing) Then
                        .Parameters("DUEDATE").Value = DBNull.Value
                    Else
                        .Parameters("DUEDATE").Value = CDate(calnProcedure.DueDate.ToShortDateString)
                    End If

                    ' Pre-scanning enabled
                    .Parameters("SWPRESCANNING").Value = CType(calnProcedure, CalnProcedureSwitch).Prescanning

                    ' The loop supply codes are stored with no zero check, as in the Xmtr update.
                    .Parameters("LOOPSUPPLYCODE").Value = CInt(calnProcedure.LoopSupply)

                    .Parameters("INPUTLOOPSUPPLYCODE").Value = CInt(calnProcedure.LoopSupplyInput)

                    ' Before Note
                    If Not calnProcedure.BeforeCalnNote Is Nothing AndAlso calnProcedure.BeforeCalnNote.Length > 0 Then
                        .Parameters("BEFORENOTE").Value = calnProcedure.BeforeCalnNote
                    Else
                        .Parameters("BEFORENOTE").Value = DBNull.Value
                    End If

                    ' Adjustment Note
                    If Not calnProcedure.AdjustmentNote Is Nothing AndAlso calnProcedure.AdjustmentNote.Length > 0 Then
                        .Parameters("ADJUSTNOTE").Value = calnProcedure.AdjustmentNote
                    Else
                        .Parameters("ADJUSTNOTE").Value = DBNull.Value
                    End If

                    ' After Note
                    If Not calnProcedure.AfterCalnNote Is Nothing AndAlso calnProcedure.AfterCalnNote.Length > 0 Then
                        .Parameters("AFTERNOTE").Value = calnProcedure.AfterCalnNote
                    Else
                        .Parameters("AFTERNOTE").Value = DBNull.Value
                    End If

                    ' UF Text 1
                    If Not calnProcedure.ProcedureUFText1 Is Nothing AndAlso calnProcedure.ProcedureUFText1.Length > 0 Then
                        .Parameters("UFTEXT1").Value = calnProcedure.ProcedureUFText1
                    Else
                        .Parameters("UFTEXT1").Value = DBNull.Value
                    End If

                    ' UF Text 2
                    If Not calnProcedure.ProcedureUFText2 Is Nothing AndAlso calnProcedure.ProcedureUFText2.Length > 0 Then
                        .Parameters("UFTEXT2").Value = calnProcedure.ProcedureUFText2
                    Else
                        .Parameters("UFTEXT2").Value = DBNull.Value
                    End If

                    ' UF Text 3
                    If Not calnProcedure.ProcedureUFText3 Is Nothing AndAlso calnProcedure.ProcedureUFText3.Length > 0 Then
                        .Parameters("UFTEXT3").Value = calnProcedure.ProcedureUFText3
                    Else
                        .Parameters("UFTEXT3").Value = DBNull.Value
                    End If

                    ' UF Text 4
                    If Not calnProcedure.ProcedureUFText4 Is Nothing AndAlso calnProcedure.ProcedureUFText4.Length > 0 Then
                        .Parameters("UFTEXT4").Value = calnProcedure.ProcedureUFText4
                    Else
                        .Parameters("UFTEXT4").Value = DBNull.Value
                    End If

                    ' UF Text 5
                    If Not calnProcedure.ProcedureUFText5 Is Nothing AndAlso calnProcedure.ProcedureUFText5.Length > 0 Then
                        .Parameters("UFTEXT5").Value = calnProcedure.ProcedureUFText5
                    Else
                        .Parameters("UFTEXT5").Value = DBNull.Value
                    End If

                    ' UF Boolean 1
                    .Parameters("UFBOOLEAN1").Value = calnProcedure.ProcedureUFCheck1

                    ' UF Boolean 2
                    .Parameters("UFBOOLEAN2").Value = calnProcedure.ProcedureUFCheck2

                    ' UF Boolean 3
                    .Parameters("UFBOOLEAN3").Value = calnProcedure.ProcedureUFCheck3

                    ' UF Boolean 4
                    .Parameters("UFBOOLEAN4").Value = calnProcedure.ProcedureUFCheck4

                    ' UF Boolean 5
                    .Parameters("UFBOOLEAN5").Value = calnProcedure.ProcedureUFCheck5

                    If Not calnProcedure.CalibrationStrategy Is Nothing AndAlso calnProcedure.CalibrationStrategy.Length > 0 Then
                        .Parameters("CALIBRATIONSTRATEGY").Value = calnProcedure.CalibrationStrategy
                    Else
                        .Parameters("CALIBRATIONSTRATEGY").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Name Is Nothing AndAlso calnProcedure.Name.Length > 0 Then
                        .Parameters("NAME").Value = calnProcedure.Name
                    Else
                        .Parameters("NAME").Value = DBNull.Value
                    End If

                    If Not calnProcedure.Classification Is Nothing AndAlso calnProcedure.Classification.Length > 0 Then
                        .Parameters("CLASSIFICATION").Value = calnProcedure.Classification
                    Else
                        .Parameters("CLASSIFICATION").Value = DBNull.Value
                    End If

                    .Parameters("QUALITY").Value = calnProcedure.QualitySys
                    .Parameters("ENVIRONMENT").Value = calnProcedure.Environment
                    .Parameters("USEPREVIOUSCALIBRATIONPOINTS").Value = CType(calnProcedure, CalnProcedureSwitch).UsePreviousCalibrationValuesInManualEntry

                    If calnProcedure.CalnIntrvl Is Nothing Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    ElseIf calnProcedure.CalnIntrvl.StartDate = CDate(Nothing) Then
                        .Parameters("INITCALDATE").Value = DBNull.Value
                    Else
                        .Parameters("INITCALDATE").Value = CDate(calnProcedure.CalnIntrvl.StartDate.ToShortDateString)
                    End If

                    ' The travel time stores DispValue with its unit when the unit is nonzero.
                    ' Otherwise both columns are set to NULL together, so the value and unit stay
                    ' paired.
                    If CType(calnProcedure, CalnProcedureSwitch).TravelTime.DispUnit <> 0 Then
                        ' if disp unit is >0 then we have a matching disp value as well
                        .Parameters("SWTRAVELTIME").Value = CType(calnProcedure, CalnProcedureSwitch).TravelTime.DispValue
                        .Parameters("SWTRAVELTIMEUNITCODE").Value = CInt(CType(calnProcedure, CalnProcedureSwitch).TravelTime.DispUnit)
                    Else
                        .Parameters("SWTRAVELTIME").Value = DBNull.Value
                        .Parameters("SWTRAVELTIMEUNITCODE").Value = DBNull.Value
                    End If

                    ' The final ramp delay uses the same paired rule as the travel time.
                    If CType(calnProcedure, CalnProcedureSwitch).FinalRampDelay.DispUnit <> 0 Then
                        ' if disp unit is >0 then we have a matching disp value as well
                        .Parameters("SWFINALRAMPDELAY").Value = CType(calnProcedure, CalnProcedureSwitch).FinalRampDelay.DispValue
                        .Parameters("SWFINALRAMPDELAYUNITCODE").Value = CInt(CType(calnProcedure, CalnProcedureSwitch).FinalRampDelay.DispUnit)
                    Else
                        .Parameters("SWFINALRAMPDELAY").Value = DBNull.Value
                        .Parameters("SWFINALRAMPDELAYUNITCODE").Value = DBNull.Value
                    End If

                    ' A NaN reset error multiplier is stored as NULL. Any other double, including
                    ' 0, is stored as it stands.
                    If Not Double.IsNaN(CType(calnProcedure, CalnProcedureSwitch).ResetErrMult) Then
                        .Parameters("SWRESETERRMULTIP").Value = CType(calnProcedure, CalnProcedureSwitch).ResetErrMult
                    Else
                        .Parameters("SWRESETERRMULTIP").Value = DBNull.Value
                    End If

                    ' These are the last switch parameters before the statement runs.
                    .Parameters("REQUIRESTABLEOUTPUT").Value = CType(calnProcedure, CalnProcedureSwitch).RequireStableOutput
                    .Parameters("REJECTIFCALIBRATOROVERDUE").Value = CType(calnProcedure, CalnProcedureSwitch).RejectIfCalibratorOverdue

                    ' Execute
                    .ExecuteNonQuery()

                End With 'cmdUpdateSwitchProcedureFromPDA

            End If

        End If

#End Region

#Region " Click Calibration Value Tables for Non-Scale Xmtr or Switch "

        ' Point and checklist rows are rewritten only when the procedure has a nonzero DbCode.
        ' With DbCode 0, the updates above still run, but no rows are read, deleted or saved
        ' below.
        If calnProcedure.DbCode <> 0 Then

            ' Xmtr and CheckList are alternatives in this chain. The Scale test below is a
            ' separate If, so a Scale procedure is checked again there independently of this
            ' chain.
            If TypeOf calnProcedure Is CalnProcedureXmtr Then

#Region " Xmtr Procedure Cal Points Table "
                ' Select old Points and save them in a collection which is needed for:
                '   Checking to see whether or not the table needs to be updated before
                '   Merging of CI Procedure with KS 5000 Masters Procedure

                Dim calPointsList As CalnPointsList

                ' Non-scalable procedures convert their points with ToStd against the range of the
                ' side named by CalnPointsRef. Input uses InstruFunction.Input.Range, and any
                ' other value uses Output.Range. Scalable procedures save CalnPoints unchanged.
                ' The conversion runs before the delete call, so an exception from ToStd leaves
                ' the stored points untouched.
                If CType(calnProcedure, CalnProcedureXmtr).Scalability = Constants.ScalabilityModes.Undefined Then

                    ' Get IN UNITS of INPUT
                    If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then
                        calPointsList = CType(calnProcedure, CalnProcedureXmtr).CalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                    Else
                        calPointsList = CType(calnProcedure, CalnProcedureXmtr).CalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                    End If

                Else  ' So scalable

                    calPointsList = CType(calnProcedure, CalnProcedureXmtr).CalnPoints

                End If ' CType(calnProcedure, CalnProcedureXmtr).Scalability = Constants.ScalabilityModes.Undefined

                ' Select Old Calibration Values
                Dim cmdOldPoints As OleDbCommand = New OleDbCommand("SELECT * FROM CALPOINT WHERE CALPROCCODE = ?" & _
                                " ORDER BY CODE", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                ' The old rows are read through a new command on the same connection and
                ' transaction, ordered by CODE. The procedure code binds to the single positional
                ' ? placeholder. OleDb binds parameters by position, so the name given here plays
                ' no part in matching.
                cmdOldPoints.Parameters.AddWithValue("CALPROCCODE", calnProcedure.DbCode)

                Dim oldCalPoints As CalnPointsList = New CalnPointsList

                ' Each row is turned into a point by GetCalPoint. The list is filled before
                ' DeleteCalPointsByProcCode runs below, so it holds the rows as they were before
                ' that call.
                Dim oldPointsReader As IDataReader = cmdOldPoints.ExecuteReader()

                Do While oldPointsReader.Read()
                    oldCalPoints.Add(GetCalPoint(oldPointsReader))
                Loop

                ' The reader is closed before the next command runs. An OleDb connection generally
                ' cannot run another command while a data reader is still open on it.
                If Not oldPointsReader.IsClosed Then
                    oldPointsReader.Close()
                End If

                ' Save Calibration Values
                DeleteCalPointsByProcCode(calnProcedure.DbCode, connection, transaction)

                ' Only PocketPC, CommonInterface and SS_Import pass the old points to
                ' SaveCalPointsListByProcCode. Undefined and every other source pass Nothing.
                ' Every branch saves the same point list with RepeatTypes.Linearity. PocketPC
                ' reaches this step even though the type-specific update above skipped it.
                If saveSource = Constants.SaveSources.PocketPC _
                Or saveSource = Constants.SaveSources.CommonInterface _
                Or saveSource = Constants.SaveSources.SS_Import Then

                    SaveCalPointsListByProcCode(calnProcedure.DbCode, _
                    calPointsList, Constants.RepeatTypes.Linearity, connection, _
                      transaction, oldCalPoints)
                ElseIf saveSource = Constants.SaveSources.Undefined Then

                    SaveCalPointsListByProcCode(calnProcedure.DbCode, _
                      calPointsList, Constants.RepeatTypes.Linearity, connection, _
                      transaction, Nothing)
                Else
                    SaveCalPointsListByProcCode(calnProcedure.DbCode, _
                      calPointsList, Constants.RepeatTypes.Linearity, connection, _
                      transaction, Nothing)
                End If

#End Region


#Region " Click Calibration Value Tables for Check List "

            ElseIf TypeOf calnProcedure Is CalnProcedureCheckList Then

                ' Checklist rows are replaced by a delete call followed by a save of
                ' CheckListGroups. Unlike the Xmtr path, no old rows are read first, and nothing
                ' depends on saveSource.
                DeleteCheckListByProcCode(calnProcedure.DbCode, connection, transaction)

                SaveCheckListByProcCode(calnProcedure.DbCode, _
                  CType(calnProcedure, CalnProcedureCheckList).CheckListGroups, _
                  connection, transaction)

#End Region

            End If

#End Region

#Region " Click Calibration Value Tables for Scale Procedures "

            ' Scale procedures can hold four point lists. Each is converted or copied by reference
            ' into a local, and a local left as Nothing means that list is not saved.
            If TypeOf calnProcedure Is CalnProcedureScale Then

                Dim linCalPoints As CalnPointsList = Nothing
                Dim eccCalPoints As CalnPointsList = Nothing
                Dim repeatCalPoints As CalnPointsList = Nothing
                Dim minimumWtCalPoints As CalnPointsList = Nothing

                Try

                    If CType(calnProcedure, CalnProcedureScale).Scalability = Constants.ScalabilityModes.Undefined Then

                        ' Get IN UNITS of INPUT
                        If calnProcedure.CalnPointsRef = Constants.EntityRoles.Input Then

                            ' In the non-scalable branch, a list that is Nothing on the procedure
                            ' stays Nothing, so ToStd is called only on lists that exist.
                            If Not CType(calnProcedure, CalnProcedureScale).LinearityCalnPoints _
                            Is Nothing Then
                                linCalPoints = CType(calnProcedure, CalnProcedureScale).LinearityCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                            End If

                            If Not CType(calnProcedure, CalnProcedureScale).EccentricityCalnPoints _
                            Is Nothing Then
                                eccCalPoints = CType(calnProcedure, CalnProcedureScale).EccentricityCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                            End If

                            If Not CType(calnProcedure, CalnProcedureScale).RepeatabilityCalnPoints _
                            Is Nothing Then
                                repeatCalPoints = CType(calnProcedure, CalnProcedureScale).RepeatabilityCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                            End If

                            If Not CType(calnProcedure, CalnProcedureScale).MinimumWeightCalnPoints _
                            Is Nothing Then
                                minimumWtCalPoints = CType(calnProcedure, CalnProcedureScale).MinimumWeightCalnPoints.ToStd(calnProcedure.InstruFunction.Input.Range)
                            End If

                        Else  ' Output_SideY

                            ' Any CalnPointsRef other than Input converts the four lists against
                            ' the output range, matching the Xmtr rule.
                            If Not CType(calnProcedure, CalnProcedureScale).LinearityCalnPoints _
                            Is Nothing Then
                                linCalPoints = CType(calnProcedure, CalnProcedureScale).LinearityCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                            End If

                            If Not CType(calnProcedure, CalnProcedureScale).EccentricityCalnPoints _
                            Is Nothing Then
                                eccCalPoints = CType(calnProcedure, CalnProcedureScale).EccentricityCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                            End If

                            If Not CType(calnProcedure, CalnProcedureScale).RepeatabilityCalnPoints _
                            Is Nothing Then
                                repeatCalPoints = CType(calnProcedure, CalnProcedureScale).RepeatabilityCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                            End If

                            If Not CType(calnProcedure, CalnProcedureScale).MinimumWeightCalnPoints _
                            Is Nothing Then
                                minimumWtCalPoints = CType(calnProcedure, CalnProcedureScale).MinimumWeightCalnPoints.ToStd(calnProcedure.InstruFunction.Output.Range)
                            End If

                        End If

                    Else
                        ' Scalable procedures take the four lists unconverted. Any that are
                        ' Nothing are skipped when saving below.
                        linCalPoints = CType(calnProcedure, CalnProcedureScale).LinearityCalnPoints
                        eccCalPoints = CType(calnProcedure, CalnProcedureScale).EccentricityCalnPoints
                        repeatCalPoints = CType(calnProcedure, CalnProcedureScale).RepeatabilityCalnPoints
                        minimumWtCalPoints = CType(calnProcedure, CalnProcedureScale).MinimumWeightCalnPoints
                    End If

                Catch
                    ' Pass the error on before any stored points are deleted
                    Throw
                End Try

                Try
                    ' The delete call runs once for all four lists. The lists are then saved in
                    ' the order eccentricity, repeatability, linearity and minimum weight, each
                    ' tagged with its RepeatTypes value and with Nothing for the old points. If
                    ' every list is Nothing, the delete still runs and no points are written.
                    DeleteCalPointsByProcCode(calnProcedure.DbCode, connection, transaction)
                    If Not eccCalPoints Is Nothing Then

                        SaveCalPointsListByProcCode(calnProcedure.DbCode,
                                                            eccCalPoints, Constants.RepeatTypes.Eccentricity, connection,
                                                            transaction, Nothing)
                    End If
                    If Not repeatCalPoints Is Nothing Then

                        SaveCalPointsListByProcCode(calnProcedure.DbCode,
                                                           repeatCalPoints, Constants.RepeatTypes.Repeatability, connection,
                                                           transaction, Nothing)
                    End If
                    If Not linCalPoints Is Nothing Then

                        SaveCalPointsListByProcCode(calnProcedure.DbCode,
                                                        linCalPoints, Constants.RepeatTypes.Linearity, connection,
                                                        transaction, Nothing)
                    End If
                    ' The minimum-weight points are saved last. An exception from any save here
                    ' leaves the earlier saves in the same transaction.
                    If Not minimumWtCalPoints Is Nothing Then

                        SaveCalPointsListByProcCode(calnProcedure.DbCode,
                                                       minimumWtCalPoints, Constants.RepeatTypes.MinimumWeight, connection,
                                                       transaction, Nothing)
                    End If
                Catch
                    ' Pass the error on so the caller can roll back
                    Throw
                End Try

            End If

#End Region

        End If

    End Sub

#End Region

End Class
