' Draws a device's calibration or setting history trend as three line charts and returns them as
' EMF metafiles for printing. It first walks the history from newest to oldest to find the latest
' valid repeat, and that repeat's error type code then decides which repeats are plotted. Next it
' reads each repeat's field/value records into running locals and adds one point per series for
' every valid repeat of that error type. The event class of the last repeat code chooses the
' series, colours and axis units for all three charts. Along the way it writes class-level fields
' (error type, resolution code, last valid index, units, reference side) that keep their values
' after the call returns.
Imports ValleRo
Imports FenlaTec

Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

#Region "History Trend"

    '***************************************************************************************
    '*   Function: CreateHistoryGraphs
    '*
    '*   Purpose: Create chart for Calibration Error, Calibration Summary and Setting Errors
    '*
    '*   Created : November 21, 2007
    '*   Modified: April 16, 2008
    '*
    '***************************************************************************************
    Private Function CreateHistoryGraphs(allHistoryData As ArrayList, bDummy As Boolean, lastRepeatCode As Integer) As ArrayList

        'Initialize History chart controls
        Dim ChartHist As New BxChartControlLibrary.BxChartControl
        ' The three charts are created fresh on each call and are not added to any form here. They
        ' only render off screen until their metafiles are captured and they are disposed at the
        ' end.
        Dim ChartHistSetError As New BxChartControlLibrary.BxChartControl
        Dim ChartHistSummary As New BxChartControlLibrary.BxChartControl

        ' All three charts get the same 800 by 250 size and the same axis and grid settings, so
        ' the captured metafiles match each other.
        ChartHist.Width = 800
        ChartHist.Height = 250
        ChartHist.HeaderVisible = False
        ChartHist.BottomAxisVisible = True
        ChartHist.BottomGridLinesVisible = True
        ChartHistSetError.Width = 800
        ChartHistSetError.Height = 250
        ChartHistSetError.HeaderVisible = False
        ChartHistSetError.BottomAxisVisible = True
        ChartHistSetError.BottomGridLinesVisible = True
        ChartHistSummary.Width = 800
        ChartHistSummary.Height = 250
        ChartHistSummary.HeaderVisible = False
        ChartHistSummary.BottomAxisVisible = True
        ChartHistSummary.BottomGridLinesVisible = True

        ' Because the charts are new, clearing their series collections only ensures that the
        ' series added further down are the only ones plotted.
        ChartHist.SeriesCollection.DeleteAll()
        ChartHistSetError.SeriesCollection.DeleteAll()
        ChartHistSummary.SeriesCollection.DeleteAll()

        'Initialize History data series
        Dim HistSeriesLimit As New BxChartControlLibrary.BxSeries
        ' Each series collects one point per plotted repeat, but a series is drawn only if it is
        ' later added to a chart collection. The Hist* max-error, limit and summary series are
        ' used outside event class 2; the Sw* series and the dead-band limit series are used in
        ' class 2.
        Dim HistSeriesErrLimit As New BxChartControlLibrary.BxSeries
        Dim HistSeriesErrLimit2 As New BxChartControlLibrary.BxSeries
        Dim HistSeriesHyst As New BxChartControlLibrary.BxSeries
        Dim HistSeriesNonlin As New BxChartControlLibrary.BxSeries
        Dim HistSeriesZero As New BxChartControlLibrary.BxSeries
        Dim HistSeriesSpan As New BxChartControlLibrary.BxSeries
        Dim SeriesSwErrLimit As New BxChartControlLibrary.BxSeries
        Dim SeriesSwErrLimit2 As New BxChartControlLibrary.BxSeries
        Dim SeriesSwMaxPosSetErr As New BxChartControlLibrary.BxSeries
        Dim SeriesSwMaxNegSetErr As New BxChartControlLibrary.BxSeries
        Dim HistSeriesDeadBandLimit As New BxChartControlLibrary.BxSeries
        Dim HistSeriesDeadBandLimit2 As New BxChartControlLibrary.BxSeries
        Dim SeriesSwMaxPosResetErr As New BxChartControlLibrary.BxSeries
        Dim SeriesSwMaxNegResetErr As New BxChartControlLibrary.BxSeries
        Dim SeriesSwMinDeadBand As New BxChartControlLibrary.BxSeries
        Dim SeriesSwMaxDeadBand As New BxChartControlLibrary.BxSeries
        Dim SeriesSwAvgDeadBand As New BxChartControlLibrary.BxSeries
        Dim SeriesSwStdDevDeadband As New BxChartControlLibrary.BxSeries

        Dim ItemData As BxData.RecordObj

        ' These per-repeat values are not reset between repeats. A field that is absent or null in
        ' a repeat, and has no NaN fallback, keeps the value read from an earlier repeat.
        Dim CalDate As Date
        Dim MaxError As Double
        Dim ErrorLimit As Double
        Dim ErrorLimitUser As Double
        Dim Hysteresis As Double
        Dim Nonlinearity As Double
        Dim ZeroError As Double
        Dim SpanError As Double
        Dim ErrorType As Integer
        ' Once any plotted class 1 repeat has a combined error, this flag stays True for the rest
        ' of the loop. The error-limit series are then left off the chart entirely, including the
        ' points collected from earlier repeats.
        Dim bIsRejected As Boolean = False
        Dim iEventClass As Integer

        Dim SwMaxPosSetErr As Double
        Dim SwMaxNegSetErr As Double
        Dim SwMaxPosResetErr As Double
        Dim SwMaxNegResetErr As Double
        Dim SwMinDeadBand As Double
        Dim SwMaxDeadBand As Double
        Dim SwAvgDeadBand As Double
        Dim SwStdDevDeadband As Double
        Dim SwResetErrMultip As Double
        Dim eResolution As Integer
        Dim Index As Integer
        ' Starts False by default. The backwards search below can leave it True, and the main loop
        ' overwrites it only from repeats whose ISVALIDEVENT field is non-null.
        Dim bIsValidEvent As Boolean


        '*** Creates the result collection for the charts
        ChartHist.LeftGridPenDash = Drawing2D.DashStyle.Solid
        ChartHist.LeftGridPenWidth = 1 / 2
        ChartHist.BottomGridPenDash = Drawing2D.DashStyle.Solid
        ChartHist.BottomGridPenWidth = 1 / 2
        ChartHist.LeftZeroLineWidthIncrease = 1
        ChartHistSetError.LeftGridPenDash = Drawing2D.DashStyle.Solid
        ChartHistSetError.LeftGridPenWidth = 1 / 2
        ChartHistSetError.BottomGridPenDash = Drawing2D.DashStyle.Solid
        ChartHistSetError.BottomGridPenWidth = 1 / 2
        ChartHistSetError.LeftZeroLineWidthIncrease = 1
        ChartHistSummary.LeftGridPenDash = Drawing2D.DashStyle.Solid
        ChartHistSummary.LeftGridPenWidth = 1 / 2
        ChartHistSummary.BottomGridPenDash = Drawing2D.DashStyle.Solid
        ChartHistSummary.BottomGridPenWidth = 1 / 2
        ChartHistSummary.LeftZeroLineWidthIncrease = 1

        Dim ArHistoryGraphs As ArrayList

        ' The event class is looked up once, from the last repeat code, and governs the whole run.
        ' Class 2 selects the set-error, reset-error and dead-band series. Class 1 adds error
        ' limits to the max-error chart. Any other class plots the errors with no limit lines.
        iEventClass = reportServices.GetEventClassByRepeatCode(_session, lastRepeatCode)

        '*** Plot History graph data
        If bDummy Then
            '*** Adds history graph with dummy data to the collection
            HistSeriesLimit.AddPoint(Now, 0)
        Else '*** history data was generated & must be plotted
            '*** First, find the most recent valid repeat and its Error Type, from the most recent to the oldest
            Dim iIterations As Integer = 0
            ' Visits entries from the newest (last index) toward the oldest and stops at the first
            ' whose ISVALIDEVENT is True, or once every entry has been checked. Example: with 5
            ' entries where indices 4 and 3 are invalid and 2 is valid, iterations 1, 2 and 3
            ' visit indices 4, 3 and 2, and the loop ends with LastValidRepeatIndex = 2. An empty
            ' list skips the loop and leaves both class fields unchanged.
            Do While Not bIsValidEvent And iIterations < allHistoryData.Count
                iIterations += 1
                ' Every element of allHistoryData must be an ArrayList of RecordObj field/value
                ' pairs. Any other element type makes the cast throw.
                For Each objData As BxData.RecordObj In CType(allHistoryData(allHistoryData.Count - iIterations), ArrayList) '*** accessing from the most recent to the older array of data
                    Select Case objData.Field
                        Case "ERRORTYPECODE"
                            If Not TypeOf objData.Value Is DBNull Then
                                ' A null error type keeps the code read from a newer, invalid
                                ' entry, so CorrectErrorTypeCode holds the latest non-null code
                                ' seen up to the valid entry. That code filters the plotted
                                ' repeats below and picks the left-axis units.
                                CorrectErrorTypeCode = CInt(objData.Value)
                            End If
                        Case "ISVALIDEVENT"
                            If Not TypeOf objData.Value Is DBNull Then
                                bIsValidEvent = CBool(objData.Value)
                                ' This is assigned for every entry with a non-null flag, valid or
                                ' not. If no entry is valid, it ends up holding the index of the
                                ' oldest entry that had a flag.
                                LastValidRepeatIndex = (allHistoryData.Count - iIterations) '*** Retain here the index of the latest valid event
                            End If
                    End Select
                Next
            Loop

            '*** Package them to build the data array for the Graphs -
            ' The history data came by groups of individual events (each entry describing a repeat)
            ' Now it is ready to be plotted, according to each Data series -
            For Each _ArrayList As ArrayList In allHistoryData
                ' Fields are handled in the order they appear within the repeat. MAXERROR and the
                ' four switch error fields are rounded with whatever resolution code is current at
                ' that moment, so ERRORRESOLUTIONCODE must come before them in the record to apply
                ' to the same repeat.
                For Each ItemData In _ArrayList
                    Select Case ItemData.Field
                        Case "ERRORRESOLUTIONCODE"
                            If TypeOf ItemData.Value Is DBNull Then
                                ' The resolution code is kept in a class field rather than a
                                ' local, so it carries over from one repeat to the next and
                                ' remains set after the function returns.
                                CLB_ERRORRESOLUTIONCODE = Nothing    '*** Find and retain the Calibration Error Resolution for the Max & User Allowed Errors
                            Else
                                CLB_ERRORRESOLUTIONCODE = ItemData.Value.ToString    '*** Find and retain the Calibration Error Resolution for the Max & User Allowed Errors
                            End If

                        Case "MAXERROR"                     '*** Find and format the Max. Error value using the Calibration Error Resolution
                            If Not TypeOf ItemData.Value Is DBNull Then
                                ' With a resolution code, the raw error is rounded to that
                                ' resolution using the form's round-away-from-zero setting, and
                                ' the formatted result is converted back to a Double. Without a
                                ' code, the raw value is used as is.
                                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                    MaxError = CDbl(ValtaRa.Value.FormatByResolution(CDbl(ItemData.Value), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero))
                                Else
                                    MaxError = CDbl(ItemData.Value)
                                End If
                            Else
                                ' A null maximum error becomes NaN rather than keeping the
                                ' previous repeat's value, so a missing reading is not silently
                                ' replaced by an older number.
                                MaxError = Double.NaN
                            End If

                        Case "EVENTTIME"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                CalDate = CType(ItemData.Value, Date)
                            End If

                        Case "REJECTIFBASEERROR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                ' A zero or null limit is ignored, so an earlier repeat's limit
                                ' carries forward. For example, limits of 0.5, 0 and 0.25 in three
                                ' repeats are plotted as 0.5, 0.5 and 0.25. The relative limit
                                ' below follows the same rule.
                                If Not CDbl(ItemData.Value) = 0 Then
                                    ErrorLimit = CDbl(ItemData.Value)  '*** Value sent to Reports for Base Error Limit 
                                End If
                            End If

                        Case "REJECTIFRELATIVEERROR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                If Not CDbl(ItemData.Value) = 0 Then
                                    ErrorLimitUser = CDbl(ItemData.Value) '*** Value sent to Reports for Relative Error Limit 
                                End If
                            End If

                        Case "MAXIMUMHYSTERESIS"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                ' As with the maximum error, the four summary values fall back to
                                ' NaN when null, so they never repeat an older reading.
                                Hysteresis = CDbl(ItemData.Value)
                            Else
                                Hysteresis = Double.NaN
                            End If

                        Case "MAXIMUMNONLINEARITY"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                Nonlinearity = CDbl(ItemData.Value)
                            Else
                                Nonlinearity = Double.NaN
                            End If

                        Case "AVERAGEZEROERROR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                ZeroError = CDbl(ItemData.Value)
                            Else
                                ZeroError = Double.NaN
                            End If

                        Case "AVERAGESPANERROR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                SpanError = CDbl(ItemData.Value)
                            Else
                                SpanError = Double.NaN
                            End If

                        Case "ERRORTYPECODE"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                ErrorType = CInt(ItemData.Value)
                            End If

                        Case "REFERENCESIDECODE"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                ' Reference side and both range units are written to class fields,
                                ' so the last repeat that carries them wins. In class 2,
                                ' CalInputUnit labels the dead-band chart's left axis.
                                CalReferenceSideOut = CInt(ItemData.Value)
                            End If

                        Case "IN_RANGEUNIT"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                CalInputUnit = CStr(ItemData.Value)
                            End If

                        Case "OUT_RANGEUNIT"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                CalOutputUnit = CStr(ItemData.Value)
                            End If

                        Case "SWMAXPOSSETERR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                    SwMaxPosSetErr = CDbl(ValtaRa.Value.FormatByResolution(CDbl(ItemData.Value), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero))
                                Else
                                    SwMaxPosSetErr = CDbl(ItemData.Value)
                                End If
                            Else
                                SwMaxPosSetErr = Double.NaN
                            End If

                        Case "SWMAXNEGSETERR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                    SwMaxNegSetErr = CDbl(ValtaRa.Value.FormatByResolution(CDbl(ItemData.Value), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero))
                                Else
                                    SwMaxNegSetErr = CDbl(ItemData.Value)
                                End If
                            Else
                                SwMaxNegSetErr = Double.NaN
                            End If

                        Case "SWMAXPOSRESETERR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                    SwMaxPosResetErr = CDbl(ValtaRa.Value.FormatByResolution(CDbl(ItemData.Value), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero))
                                Else
                                    SwMaxPosResetErr = CDbl(ItemData.Value)
                                End If
                            Else
                                SwMaxPosResetErr = Double.NaN
                            End If

                        Case "SWMAXNEGRESETERR"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                    SwMaxNegResetErr = CDbl(ValtaRa.Value.FormatByResolution(CDbl(ItemData.Value), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero))
                                Else
                                    SwMaxNegResetErr = CDbl(ItemData.Value)
                                End If
                            Else
                                SwMaxNegResetErr = Double.NaN
                            End If
                        ' Unlike the set and reset errors, the dead-band statistics and the reset
                        ' multiplier have no NaN fallback. A null value here keeps the previous
                        ' repeat's number.
                        Case "SWMINIMUMDEADBAND"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                SwMinDeadBand = CDbl(ItemData.Value)
                            End If

                        Case "SWMAXIMUMDEADBAND"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                SwMaxDeadBand = CDbl(ItemData.Value)
                            End If
                        Case "SWAVERAGEDEADBAND"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                SwAvgDeadBand = CDbl(ItemData.Value)
                            End If
                        Case "SWSTDDEVDEADBAND"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                SwStdDevDeadband = CDbl(ItemData.Value)
                            End If
                        Case "SWRESETERRMULTIP"
                            If Not TypeOf ItemData.Value Is DBNull Then
                                SwResetErrMultip = CDbl(ItemData.Value)
                            End If
                        Case "ISVALIDEVENT"
                            ' In this loop a null flag leaves the previous repeat's value, so such
                            ' a repeat is plotted or skipped according to its predecessor. For the
                            ' first entry, the result of the backwards search decides.
                            If Not TypeOf ItemData.Value Is DBNull Then
                                bIsValidEvent = CBool(ItemData.Value)
                            End If

                    End Select
                Next


                '*** Default Resolution = 3
                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                    ' This is recomputed after every repeat, whether or not that repeat is
                    ' plotted. Without a retained resolution code, 3 is used.
                    eResolution = CInt(CLB_ERRORRESOLUTIONCODE)
                Else
                    eResolution = 3
                End If

                ' Only the max-error chart follows the resolution code; the other two always use
                ' resolution 3. Because this runs inside the loop, the last repeat in the list
                ' decides the format. In dummy mode the loop never runs, so these format strings
                ' are not set at all.
                ChartHist.LeftFormatString = SetFormatString(New ValtaRa.Value(1, eResolution, _bRoundAwayFromZero))
                ChartHistSetError.LeftFormatString = SetFormatString(New ValtaRa.Value(1, 3, _bRoundAwayFromZero))
                ChartHistSummary.LeftFormatString = SetFormatString(New ValtaRa.Value(1, 3, _bRoundAwayFromZero))

                '*** Plot History graph data only for valid events
                If bIsValidEvent Then
                    ' A repeat is plotted only if it is valid and its error type equals the code
                    ' picked by the backwards search. Valid repeats with any other error type are
                    ' skipped in both branches.
                    If iEventClass = 2 Then
                        '*** Only the events with the current Error Type are plotted -
                        If ErrorType = CorrectErrorTypeCode Then

                            ' The Error Type decides which error limit is plotted -
                            If ErrorType = -202 Or ErrorType = -203 Then
                                ' Limits from relative error -
                                SeriesSwErrLimit.AddPoint(CalDate, ErrorLimitUser)
                                ' The negative limit mirrors the positive one to form a symmetric
                                ' band: a limit of 0.5 gives points at +0.5 and -0.5 on the same
                                ' date.
                                SeriesSwErrLimit2.AddPoint(CalDate, -ErrorLimitUser)

                                ' The reset band is the chosen limit scaled by the reset
                                ' multiplier: a limit of 0.5 with a multiplier of 2 plots at +1.0
                                ' and -1.0 on the second chart, next to the reset errors. Error
                                ' types outside -200 to -203 add no limit points, but the measured
                                ' values below are still plotted.
                                HistSeriesDeadBandLimit.AddPoint(CalDate, ErrorLimitUser * SwResetErrMultip)
                                HistSeriesDeadBandLimit2.AddPoint(CalDate, -ErrorLimitUser * SwResetErrMultip)
                            ElseIf ErrorType = -200 Or ErrorType = -201 Then
                                ' Limits from base error were observed -
                                SeriesSwErrLimit.AddPoint(CalDate, ErrorLimit)
                                SeriesSwErrLimit2.AddPoint(CalDate, -ErrorLimit)

                                HistSeriesDeadBandLimit.AddPoint(CalDate, ErrorLimit * SwResetErrMultip)
                                HistSeriesDeadBandLimit2.AddPoint(CalDate, -ErrorLimit * SwResetErrMultip)

                            End If

                            ' All eight switch values get a point on every plotted repeat,
                            ' whichever limit branch ran, so their series stay aligned by date.
                            SeriesSwMaxPosSetErr.AddPoint(CalDate, SwMaxPosSetErr)
                            SeriesSwMaxNegSetErr.AddPoint(CalDate, SwMaxNegSetErr)
                            SeriesSwMaxPosResetErr.AddPoint(CalDate, SwMaxPosResetErr)
                            SeriesSwMaxNegResetErr.AddPoint(CalDate, SwMaxNegResetErr)
                            SeriesSwMinDeadBand.AddPoint(CalDate, SwMinDeadBand)
                            SeriesSwAvgDeadBand.AddPoint(CalDate, SwAvgDeadBand)
                            SeriesSwStdDevDeadband.AddPoint(CalDate, SwStdDevDeadband)
                            SeriesSwMaxDeadBand.AddPoint(CalDate, SwMaxDeadBand)
                        End If

                    Else '*** Event Class other than 2
                        If ErrorType = CorrectErrorTypeCode Then
                            ' The max error, already rounded when it was read, is wrapped again
                            ' with the current resolution, and its Reading is what gets plotted.
                            HistSeriesLimit.AddPoint(CalDate, (New ValtaRa.Value(MaxError, eResolution, _bRoundAwayFromZero)).Reading)
                            '*** Add Max. Hyst, Max. Nonlin, Avg Zero Err & Avg. Span Err for Cal Error
                            If iEventClass = 1 Then
                                ' Both limits go to IsCombinedError. When it returns True, this
                                ' repeat adds no limit point and the sticky bIsRejected flag is
                                ' raised.
                                If Not IsCombinedError(ErrorLimitUser, ErrorLimit) Then
                                    If ErrorType = -202 Or ErrorType = -203 Then
                                        HistSeriesErrLimit.AddPoint(CalDate, ErrorLimitUser)
                                        HistSeriesErrLimit2.AddPoint(CalDate, -ErrorLimitUser)
                                    ElseIf ErrorType = -200 Or ErrorType = -201 Then
                                        HistSeriesErrLimit.AddPoint(CalDate, ErrorLimit)
                                        HistSeriesErrLimit2.AddPoint(CalDate, -ErrorLimit)
                                    End If
                                Else
                                    'no error limit is displayed for a combined error
                                    bIsRejected = True
                                End If
                            End If

                            '*** by formatting with a fixed resolution, round off errors like 0.8500000000000001 are also cleared.
                            HistSeriesNonlin.AddPoint(CalDate, CDbl(New ValtaRa.Value(Nonlinearity, 3, _bRoundAwayFromZero)))
                            ' Hysteresis and nonlinearity are shown on the second chart, and zero
                            ' and span error on the summary chart, as added further down.
                            HistSeriesHyst.AddPoint(CalDate, CDbl(New ValtaRa.Value(Hysteresis, 3, _bRoundAwayFromZero)))
                            HistSeriesZero.AddPoint(CalDate, CDbl(New ValtaRa.Value(ZeroError, 3, _bRoundAwayFromZero)))
                            HistSeriesSpan.AddPoint(CalDate, CDbl(New ValtaRa.Value(SpanError, 3, _bRoundAwayFromZero)))


                        End If
                    End If
                End If
            Next
        End If

        '*** Define the titleS for each Data Series ***'
        '*************************************************
        '*** Add Calibration or Setting History Graphs ***
        '*************************************************
        ChartHist.BottomAxisLabel = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_CalDate_caption", "Calibration Date")
        ' All three charts plot against each repeat's EVENTTIME, so they share the same date
        ' caption.
        ChartHistSetError.BottomAxisLabel = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_CalDate_caption", "Calibration Date")
        ChartHistSummary.BottomAxisLabel = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_CalDate_caption", "Calibration Date")
        If iEventClass = 2 Then
            SeriesSwErrLimit.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_ErrorLimit_caption", "Error Limit")
            ' The mirrored negative limit series get an empty name, so each band carries its
            ' caption on one series only.
            SeriesSwErrLimit2.SeriesName = ""
            HistSeriesDeadBandLimit.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_ErrorLimit_caption", "Error Limit")
            HistSeriesDeadBandLimit2.SeriesName = ""
            SeriesSwMaxPosSetErr.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_MaxPosSetError_caption", "Max Pos. Set Error")
            SeriesSwMaxNegSetErr.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_MaxNegSetError_caption", "Max Neg. Set Error")
            SeriesSwMaxPosResetErr.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_MaxPosResetError_caption", "Max Pos. Reset Error")
            SeriesSwMaxNegResetErr.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_MaxNegResetError_caption", "Max Neg. Reset Error")
            SeriesSwMaxDeadBand.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_MaxDeadband_caption", "Max Dead Band")
            SeriesSwAvgDeadBand.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_AvgDeadband_caption", "Avg. Dead Band")
            SeriesSwStdDevDeadband.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_StdDevDeadband_caption", "Std. Deviation Dead Band")
            SeriesSwMinDeadBand.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_MinDeadband_caption", "Min Dead Band")
            '***
            SeriesSwErrLimit.LineColor = Color.Blue
            SeriesSwErrLimit2.LineColor = Color.Blue
            HistSeriesDeadBandLimit.LineColor = Color.Blue
            HistSeriesDeadBandLimit2.LineColor = Color.Blue
            SeriesSwMaxPosSetErr.LineColor = Color.Green
            SeriesSwMaxNegSetErr.LineColor = Color.DeepPink
            SeriesSwMaxPosResetErr.LineColor = Color.Green
            SeriesSwMaxNegResetErr.LineColor = Color.DeepPink
            SeriesSwMaxDeadBand.LineColor = Color.Green
            SeriesSwAvgDeadBand.LineColor = Color.DeepPink
            SeriesSwStdDevDeadband.LineColor = Color.Orange
            SeriesSwMinDeadBand.LineColor = Color.Blue

            SeriesSwErrLimit.LineWidth = 1
            SeriesSwErrLimit2.LineWidth = 1
            HistSeriesDeadBandLimit.LineWidth = 1
            HistSeriesDeadBandLimit2.LineWidth = 1
            SeriesSwMaxPosSetErr.LineWidth = 1
            SeriesSwMaxNegSetErr.LineWidth = 1
            SeriesSwMaxPosResetErr.LineWidth = 1
            SeriesSwMaxNegResetErr.LineWidth = 1
            SeriesSwMaxDeadBand.LineWidth = 1
            SeriesSwAvgDeadBand.LineWidth = 1
            SeriesSwStdDevDeadband.LineWidth = 1
            SeriesSwMinDeadBand.LineWidth = 1

            ' Only the measured series have their type set explicitly; the limit series keep
            ' whatever default the library gives them.
            SeriesSwMaxPosSetErr.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            SeriesSwMaxNegSetErr.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            SeriesSwMaxPosResetErr.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            SeriesSwMaxNegResetErr.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            SeriesSwMaxDeadBand.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            SeriesSwAvgDeadBand.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            SeriesSwStdDevDeadband.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            SeriesSwMinDeadBand.SeriesType = BxChartControlLibrary.Series_Type.Undefined

            ' In class 2 the first chart shows the error-limit band with the maximum positive and
            ' negative set errors. The second shows the reset band with the reset errors, and the
            ' third shows the four dead-band statistics.
            ChartHist.SeriesCollection.AddSeries(SeriesSwErrLimit)
            ChartHist.SeriesCollection.AddSeries(SeriesSwErrLimit2)
            ChartHist.SeriesCollection.AddSeries(SeriesSwMaxPosSetErr)
            ChartHist.SeriesCollection.AddSeries(SeriesSwMaxNegSetErr)

            ChartHistSetError.SeriesCollection.AddSeries(HistSeriesDeadBandLimit)
            ChartHistSetError.SeriesCollection.AddSeries(HistSeriesDeadBandLimit2)
            ChartHistSetError.SeriesCollection.AddSeries(SeriesSwMaxPosResetErr)
            ChartHistSetError.SeriesCollection.AddSeries(SeriesSwMaxNegResetErr)

            ChartHistSummary.SeriesCollection.AddSeries(SeriesSwMinDeadBand)
            ChartHistSummary.SeriesCollection.AddSeries(SeriesSwMaxDeadBand)
            ChartHistSummary.SeriesCollection.AddSeries(SeriesSwAvgDeadBand)
            ChartHistSummary.SeriesCollection.AddSeries(SeriesSwStdDevDeadband)

        Else
            ' History Series Collection
            HistSeriesLimit.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_MaxError_caption", "Max. Error")
            HistSeriesErrLimit.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_ErrorLimit_caption", "Error Limit")  'IDS_ERROR_LIMIT
            HistSeriesErrLimit2.SeriesName = ""
            HistSeriesHyst.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_Hysteresis_caption", "Max. Hysteresis")
            HistSeriesNonlin.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_Nonlinearity_caption", "Max. Nonlinearity")
            HistSeriesZero.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_ZeroError_caption", "Avg. Zero Error")
            HistSeriesSpan.SeriesName = TalbedexLang.LangMan.GetuniversalText("HistoryTrend_SpanError_caption", "Avg. Span Error")
            '***
            HistSeriesLimit.LineColor = Color.Green '*** Max Error
            HistSeriesErrLimit.LineColor = Color.Blue '*** Error Limit
            HistSeriesErrLimit2.LineColor = Color.Blue '*** Error Limit
            HistSeriesHyst.LineColor = Color.Green '*** Hysteresis
            HistSeriesNonlin.LineColor = Color.Blue '*** Nonlinearity
            HistSeriesZero.LineColor = Color.Green '*** Avg Zero Err
            HistSeriesSpan.LineColor = Color.Blue '*** Avg Span Err

            HistSeriesLimit.LineWidth = 1
            HistSeriesErrLimit.LineWidth = 1  'IDS_ERROR_LIMIT
            HistSeriesErrLimit2.LineWidth = 1
            HistSeriesHyst.LineWidth = 1
            HistSeriesNonlin.LineWidth = 1
            HistSeriesZero.LineWidth = 1
            HistSeriesSpan.LineWidth = 1

            HistSeriesLimit.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            HistSeriesHyst.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            HistSeriesNonlin.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            HistSeriesZero.SeriesType = BxChartControlLibrary.Series_Type.Undefined
            HistSeriesSpan.SeriesType = BxChartControlLibrary.Series_Type.Undefined

            ' Outside class 2 the max-error series is always added, including in dummy mode, where
            ' it holds the only point (current time, 0). In class 2 this series is never added.
            ChartHist.SeriesCollection.AddSeries(HistSeriesLimit)
            If iEventClass = 1 Then
                If Not bIsRejected Then 'No error limit is displayed for a combined error
                    ChartHist.SeriesCollection.AddSeries(HistSeriesErrLimit)
                    '*** Hide the legend text of the 2nd. error limit series -
                    Index = ChartHist.SeriesCollection.AddSeries(HistSeriesErrLimit2)
                    ChartHist.SetLegendTextVisibility(Index, False)
                End If

            End If

            ChartHistSetError.SeriesCollection.AddSeries(HistSeriesHyst)
            ChartHistSetError.SeriesCollection.AddSeries(HistSeriesNonlin)

            ChartHistSummary.SeriesCollection.AddSeries(HistSeriesZero)
            ChartHistSummary.SeriesCollection.AddSeries(HistSeriesSpan)
        End If

        '*** Use a time/date bottom axis
        ChartHist.BottomTimeDateAxis = True
        ChartHistSetError.BottomTimeDateAxis = True
        ChartHistSummary.BottomTimeDateAxis = True

        '*** Use the Short Date as formatted in the Windows Control Panel - 
        ChartHist.BottomFormatString = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        ChartHistSetError.BottomFormatString = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        ChartHistSummary.BottomFormatString = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

        '*** Units of the left axes
        If iEventClass = 2 Then
            ' In class 2 the first two charts use the unit of the error type picked by the search,
            ' and the dead-band chart uses the input range unit from the last repeat that had one.
            ' Outside class 2 all three charts use the error type unit, and the first also
            ' prefixes the max-error series name.
            ChartHist.LeftAxisLabel = "[" & GetErrTypeUnit(CorrectErrorTypeCode, iEventClass) & "]"
            ChartHistSetError.LeftAxisLabel = "[" & GetErrTypeUnit(CorrectErrorTypeCode, iEventClass) & "]"
            ChartHistSummary.LeftAxisLabel = "[" & CalInputUnit & "]"
        Else
            ChartHist.LeftAxisLabel = HistSeriesLimit.SeriesName & " [" & GetErrTypeUnit(CorrectErrorTypeCode, iEventClass) & "]"
            ChartHistSetError.LeftAxisLabel = "[" & GetErrTypeUnit(CorrectErrorTypeCode, iEventClass) & "]"
            ChartHistSummary.LeftAxisLabel = "[" & GetErrTypeUnit(CorrectErrorTypeCode, iEventClass) & "]"
        End If

        ChartHist.LeftGridCount = 5
        ' One bottom grid division per repeat plus one: 6 repeats give 7. This counts every entry
        ' in the list, including invalid or filtered repeats, and an empty list gives 1.
        ChartHist.BottomGridCount = allHistoryData.Count + 1
        ChartHistSetError.LeftGridCount = 5
        ChartHistSetError.BottomGridCount = allHistoryData.Count + 1
        ChartHistSummary.LeftGridCount = 5
        ChartHistSummary.BottomGridCount = allHistoryData.Count + 1

        ChartHist.Refresh()
        ChartHistSetError.Refresh()
        ChartHistSummary.Refresh()

        '*** Activate the legend
        ChartHist.LegendType = BxChartControlLibrary.Legend_Type.Right
        ChartHistSetError.LegendType = BxChartControlLibrary.Legend_Type.Right
        ChartHistSummary.LegendType = BxChartControlLibrary.Legend_Type.Right

        ArHistoryGraphs = New ArrayList
        ' The result always holds three metafiles in fixed order. First comes the max-error or
        ' set-error chart, then the hysteresis/nonlinearity or reset-error chart, then the
        ' zero/span or dead-band chart.
        ArHistoryGraphs.Add(ChartHist.GetChartToMetafile("", System.Drawing.Imaging.EmfType.EmfOnly))
        ArHistoryGraphs.Add(ChartHistSetError.GetChartToMetafile("", System.Drawing.Imaging.EmfType.EmfOnly))
        ArHistoryGraphs.Add(ChartHistSummary.GetChartToMetafile("", System.Drawing.Imaging.EmfType.EmfOnly))

        ' The charts are disposed only after all three metafiles have been taken from them,
        ' because they exist only for this call.
        ChartHist.Dispose()
        ChartHistSetError.Dispose()
        ChartHistSummary.Dispose()

        '****************************************
        Return ArHistoryGraphs

    End Function
#End Region

End Class
