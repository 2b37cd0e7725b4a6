' Shows a calibration history trend for one instrument function as a read-only grid and three line
' charts. BxUpdateFromSource fetches the event list from HistoryTrendData1 and hands it to
' AddHistoryToGraph. AddHistoryToGraph takes the layout and the reference unit from the last
' event, rebuilds the grid columns, and then fills one grid row per event through AddHistoryToGrid
' or AddSwitchHistoryToGrid. The column fields are set by CreateGrid or CreateSwitchGrid and must
' exist before rows are filled. lastDeviceID carries the previous row's device from one row call
' to the next.
Imports NorroRio
Imports ValtaRa
Imports PrivoTia
Imports SytaFen
Imports ValleRo
Imports ValleRo.RenleRo
Imports SelsaRel
Imports BxChartControlLibrary
Imports System.Drawing.Drawing2D
Imports RenmeNia
Imports BrideLia.DataAware
Imports TalbedexLang
Imports System.Windows.Forms

Namespace DataForm
Public Class HistoryView
    Inherits DtViewBase
    ''' <summary>
    ''' Each grid build replaces these columns. Only those of the current layout are in the grid, so
    ''' a row method may write only the columns its matching Create method added.
    ''' </summary>
    Private ColPosition, ColDevice, ColDate, ColUnit, ColConstantError, ColRelativeError, ColMaxError, ColHysteresis, ColNonlinearity, ColZeroError, ColSpanError, ColMaxPosSetError, ColMaxPosResetError, ColMaxNegSetPoint, ColMaxNegResetPoint, ColMinDeadBand, ColMaxDeadBand, ColAvgDeadBand, ColStdDeviationDeadBand, ColAbsUnit As Column
    ''' <summary>
    ''' Device ID of the row written last. The next row compares against it to colour a device
    ''' change.
    ''' </summary>
    Private lastDeviceID As String



    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
        Me.HistoryTrendData1.Session = Talbedex.Session

    End Sub

    ''' <summary>
    ''' Only FuncBase objects reach the base class. Any other kind throws NotSupportedException
    ''' before anything is loaded.
    ''' </summary>
    Public Overrides Sub BxSetObjAndGetData(ByVal renleRo As RenleRo.Base)

        If TypeOf renleRo Is FuncBase Then
            MyBase.BxSetObjAndGetData(renleRo)
        Else
            Throw New NotSupportedException
        End If
    End Sub


    Public Overrides Sub BxUpdateFromSource()
        ' The list holds EventResult items in display order. It may be Nothing or empty, and
        ' AddHistoryToGraph handles both.
        Dim HistoryData As ArrayList = HistoryTrendData1.GetHistoryData()
        AddHistoryToGraph(HistoryData)
    End Sub

    ''' <summary>
    ''' Shows the history trend: one grid row and one point per chart series for each event, in
    ''' the order given, from the event's last repeat. Figures are shown and charted only for
    ''' events whose error unit is that of the last event. Switches chart the set errors, the
    ''' reset errors and the dead bands; other functions the max. error, hysteresis and
    ''' nonlinearity, and zero and span errors.
    ''' </summary>
    Private Sub AddHistoryToGraph(ByVal historyData As ArrayList)
        ' Index c of this array matches index c of captions, figures and series, so chart 0 gets
        ' the first group of each.
        Dim charts() As BxChartControlLibrary.BxChartControl = {BxChartControl1, BxChartControl2, BxChartControl3}
        For Each chart As BxChartControlLibrary.BxChartControl In charts
            ' Old series go away before the empty check, so an empty history leaves the charts
            ' blank instead of showing the previous trend.
            chart.SeriesCollection.DeleteAll()
            chart.BottomAxisLabel = LangMan.GetuniversalText("HistoryTrend_CalDate_caption", "Calibration Date")
        Next
        If historyData Is Nothing OrElse historyData.Count = 0 Then Exit Sub

        ' The last event alone picks the switch or non-switch layout, the scale columns and the
        ' unit that the other events are compared against.
        Dim lastEvent As EventResult = CType(historyData(historyData.Count - 1), EventResult)
        Dim isSwitch As Boolean = lastEvent.InstruFunction.IsSwitch
        Dim currentUnit As String = GetErrTypeUnit(lastEvent.CalnProcedure.InstruFunction)
        ' Per chart the caption ids and default texts of its series.
        Dim captions()() As String
        If isSwitch Then
            CreateSwitchGrid()
            captions = {New String() {"HistoryTrend_MaxPosSetError_caption", "Max Pos. Set Error", "HistoryTrend_MaxNegSetError_caption", "Max Neg. Set Error"},
                        New String() {"HistoryTrend_MaxPosResetError_caption", "Max Pos. Reset Error", "HistoryTrend_MaxNegResetError_caption", "Max Neg. Reset Error"},
                        New String() {"HistoryTrend_MinDeadband_caption", "Min Dead Band", "HistoryTrend_MaxDeadband_caption", "Max Dead Band", "HistoryTrend_AvgDeadband_caption", "Avg. Dead Band"}}
        Else
            CreateGrid(lastEvent.InstruFunction.IsScale)
            captions = {New String() {"HistoryTrend_MaxError_caption", "Max. Error"},
                        New String() {"HistoryTrend_Hysteresis_caption", "Max. Hysteresis", "HistoryTrend_Nonlinearity_caption", "Max. Nonlinearity"},
                        New String() {"HistoryTrend_ZeroError_caption", "Avg. Zero Error", "HistoryTrend_SpanError_caption", "Avg. Span Error"}}
        End If
        Dim colors() As Color = {Color.Green, Color.Blue, Color.DeepPink}
        Dim series As New List(Of BxChartControlLibrary.BxSeries())
        For c As Integer = 0 To 2
            ' Each caption array holds id/default pairs, so it yields Length \ 2 series. For
            ' example, the switch dead-band chart has 6 strings and gets 3 series, and the
            ' non-switch max-error chart has 2 strings and gets 1 series.
            Dim chartSeries(captions(c).Length \ 2 - 1) As BxChartControlLibrary.BxSeries
            For k As Integer = 0 To chartSeries.Length - 1
                chartSeries(k) = New BxChartControlLibrary.BxSeries
                chartSeries(k).SeriesName = LangMan.GetuniversalText(captions(c)(2 * k), captions(c)(2 * k + 1))
                ' The three colors cover k = 0 to 2, which is the most series any chart gets here.
                chartSeries(k).LineColor = colors(k)
                chartSeries(k).LineWidth = 1
                chartSeries(k).SeriesType = BxChartControlLibrary.Series_Type.Undefined
            Next
            series.Add(chartSeries)
        Next

        For i As Integer = 0 To historyData.Count - 1
            Dim eventResult As EventResult = CType(historyData(i), EventResult)
            ' Only the final repeat of an event is shown. Repeats must hold at least one entry, or
            ' index Count - 1 is out of range.
            Dim repeat As CalnRepeatResult = eventResult.Repeats(eventResult.Repeats.Count - 1)
            ' The units are compared as strings. Two events whose error type is not recognized
            ' both give an empty string and so count as matching.
            Dim correctUnit As Boolean = GetErrTypeUnit(eventResult.CalnProcedure.InstruFunction) = currentUnit
            If isSwitch Then
                ' A row is written for every event, even one with a different unit. That row shows
                ' position, device and date with the figures left blank, while the charts skip the
                ' event below.
                AddSwitchHistoryToGrid(eventResult, repeat, i, correctUnit)
            Else
                AddHistoryToGrid(eventResult, repeat, i, correctUnit)
            End If
            If Not correctUnit Then Continue For

            ' Laid out like captions: figures(c)(k) feeds series(c)(k), so the value order here
            ' must match the caption order above.
            Dim figures()() As Value
            If isSwitch Then
                ' The cast follows each event's own function kind, while the grid layout follows
                ' the last event.
                Dim sw As ResultPointsListSwitch = CType(repeat.ResultPoints, ResultPointsListSwitch)
                figures = {New Value() {sw.MaxPositiveSetDeviation, sw.MaxNegativeSetDeviation},
                           New Value() {sw.MaxPositiveResetDeviation, sw.MaxNegativeResetDeviation},
                           New Value() {sw.MinDeadBand, sw.MaxDeadBand, sw.AvgDeadBand}}
            ElseIf eventResult.InstruFunction.IsScale Then
                Dim sc As ResultPointsListScale = CType(repeat.ResultPoints, ResultPointsListScale)
                figures = {New Value() {sc.MaxDispError}, New Value() {sc.MaxHysteresis, sc.MaxNonConformity}, New Value() {sc.ZeroError, sc.SpanError}}
            Else
                Dim xm As ResultPointsListXmtr = CType(repeat.ResultPoints, ResultPointsListXmtr)
                figures = {New Value() {xm.MaxDispError}, New Value() {xm.MaxHysteresis, xm.MaxNonConformity}, New Value() {xm.ZeroError, xm.SpanError}}
            End If
            For c As Integer = 0 To 2
                For k As Integer = 0 To series(c).Length - 1
                    ' Points are placed at the event time. Illegal values leave a gap in that
                    ' series instead of being charted.
                    If Not figures(c)(k).IsIllegalValue Then series(c)(k).AddPoint(eventResult.Time, CDbl(figures(c)(k)))
                Next
            Next
        Next

        ' Series are attached only after all points are added, and each chart is refreshed once.
        For c As Integer = 0 To 2
            For Each s As BxChartControlLibrary.BxSeries In series(c)
                charts(c).SeriesCollection.AddSeries(s)
            Next
            charts(c).Refresh()
        Next
    End Sub

    ''' <summary>
    ''' Builds a fixed-point format from the value's resolution, clamped to 2 to 5 decimals. For
    ''' example, resolution 1 gives "0.00", 3 gives "0.000" and 7 gives "0.00000".
    ''' </summary>
    Public Function SetFormatString(ByVal val As Value) As String
        Dim Resolution As Integer = val.Resolution
        If Resolution < 2 Then Resolution = 2
        If Resolution > 5 Then Resolution = 5
        Dim s As String = "0."
        For iStr = 1 To Resolution
            s = s & "0"
        Next
        Return s
    End Function


    Private Sub AddHistoryToGrid(ByVal eventResult As EventResult, ByVal repeat As CalnRepeatResult, ByVal i As Integer, ByVal correctUnit As Boolean) 'Fügt dem Grid für den Klick im Chart oder die HistoryView die Werte hinzu
        ' Raising the row count first makes row i exist before its cells are written. Row i is the
        ' event's position in the history list.
        gridControl1.CurrentRowCount += 1
        Me.ColPosition.Rows(i).Value = eventResult.InstruFunction.PositionID
        Me.ColDevice.Rows(i).Value = eventResult.InstruFunction.DeviceID

        ' The first row is always black. A later row turns blue when its device differs from the
        ' row before it, which marks a device exchange at that position.
        If i > 0 AndAlso eventResult.InstruFunction.DeviceID <> lastDeviceID Then
            Me.ColDevice.Rows(i).Color = Color.Blue
        Else
            Me.ColDevice.Rows(i).Color = Color.Black
        End If
        Me.ColDate.Rows(i).Value = eventResult.Time.ToShortDateString

        If correctUnit Then 'Stimmt die Einheit der aktuellen Einheit und irgendeiner Einheit des Verlaufs überein?
            If eventResult.InstruFunction.IsScale Then
                ' The max. error is written even when illegal, while the other figures are written
                ' only when legal and otherwise stay blank.
                Me.ColMaxError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListScale).MaxDispError.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListScale).MaxHysteresis.IsIllegalValue Then Me.ColHysteresis.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListScale).MaxHysteresis.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListScale).MaxNonConformity.IsIllegalValue Then Me.ColNonlinearity.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListScale).MaxNonConformity.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListScale).ZeroError.IsIllegalValue Then Me.ColZeroError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListScale).ZeroError.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListScale).SpanError.IsIllegalValue Then Me.ColSpanError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListScale).SpanError.ToString
                Me.ColUnit.Rows(i).Value = GetErrTypeUnit(eventResult.CalnProcedure.InstruFunction)
            Else
                ' Only non-scale functions have these columns. They show the reject limits of the
                ' procedure, not measured results.
                Me.ColRelativeError.Rows(i).Value = eventResult.CalnProcedure.ErrLimits.RejectIfRelative.Reading.ToString
                Me.ColConstantError.Rows(i).Value = eventResult.CalnProcedure.ErrLimits.RejectIfConstant.Reading.ToString
                Me.ColMaxError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListXmtr).MaxDispError.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListXmtr).MaxHysteresis.IsIllegalValue Then Me.ColHysteresis.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListXmtr).MaxHysteresis.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListXmtr).MaxNonConformity.IsIllegalValue Then Me.ColNonlinearity.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListXmtr).MaxNonConformity.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListXmtr).ZeroError.IsIllegalValue Then Me.ColZeroError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListXmtr).ZeroError.ToString
                If Not CType(repeat.ResultPoints, ResultPointsListXmtr).SpanError.IsIllegalValue Then Me.ColSpanError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListXmtr).SpanError.ToString
                Me.ColUnit.Rows(i).Value = GetErrTypeUnit(eventResult.CalnProcedure.InstruFunction)

            End If
        End If


        ' Updated on every row, whether or not the unit matched, so the device comparison always
        ' uses the immediately previous row.
        lastDeviceID = CType(Me.ColDevice.Rows(i).Value, String)

    End Sub

    Private Sub AddSwitchHistoryToGrid(ByVal eventResult As EventResult, ByVal repeat As CalnRepeatResult, ByVal i As Integer, ByVal correctUnit As Boolean) 'Fügt dem Grid für den Klick im Chart oder die HistoryView die Werte hinzu
        ' Same row handling as AddHistoryToGrid. Row i must exist before the switch figures go
        ' into it.
        gridControl1.CurrentRowCount += 1
        Me.ColPosition.Rows(i).Value = eventResult.InstruFunction.PositionID
        Me.ColDevice.Rows(i).Value = eventResult.InstruFunction.DeviceID

        If i > 0 AndAlso eventResult.InstruFunction.DeviceID <> lastDeviceID Then
            Me.ColDevice.Rows(i).Color = Color.Blue
        Else
            Me.ColDevice.Rows(i).Color = Color.Black
        End If
        Me.ColDate.Rows(i).Value = eventResult.Time.ToShortDateString

        If correctUnit Then 'Stimmt die Einheit der aktuellen Einheit und irgendeiner Einheit des Verlaufs überein?
            ' All switch figures are written as they are, without the illegal-value check used for
            ' the other function kinds.
            Me.ColMaxPosSetError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).MaxPositiveSetDeviation.ToString
            Me.ColMaxPosResetError.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).MaxPositiveResetDeviation.ToString
            Me.ColMaxNegSetPoint.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).MaxNegativeSetDeviation.ToString
            Me.ColMaxNegResetPoint.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).MaxNegativeResetDeviation.ToString

            Me.ColMinDeadBand.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).MinDeadBand.ToString
            Me.ColMaxDeadBand.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).MaxDeadBand.ToString
            Me.ColAvgDeadBand.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).AvgDeadBand.ToString
            Me.ColStdDeviationDeadBand.Rows(i).Value = CType(repeat.ResultPoints, ResultPointsListSwitch).StdDevDeadband.ToString

            ' ColUnit gets the unit of the error type, while ColAbsUnit always gets the input unit
            ' symbol. Both columns carry the same "Unit" caption.
            Me.ColUnit.Rows(i).Value = GetErrTypeUnit(eventResult.CalnProcedure.InstruFunction)
            Me.ColAbsUnit.Rows(i).Value = eventResult.CalnProcedure.InstruFunction.Input.Unit.Symbol.ToString

        End If


        lastDeviceID = CType(Me.ColDevice.Rows(i).Value, String)

    End Sub


    Private Sub CreateSwitchGrid()
        ' Removes the previous layout's columns. The rows must be filled only after this, through
        ' AddSwitchHistoryToGrid.
        gridControl1.Columns.Clear()

        Dim strPosition As String = LangMan.GetuniversalText("HistoryTrend_position_caption", "Position")
        Dim strDevice As String = LangMan.GetuniversalText("HistoryTrend_device_caption", "Device")
        Dim strDate As String = LangMan.GetuniversalText("HistoryTrend_date_caption", "Date")
        Dim strMaxPositiveSetPoint As String = LangMan.GetuniversalText("HistoryTrend_MaxPosSetError_caption", "Max Pos. Set Error")
        Dim strMaxPositiveResetPoint As String = LangMan.GetuniversalText("HistoryTrend_MaxPosResetError_caption", "Max Pos. Reset Error")
        Dim strMaxNegativeSetPoint As String = LangMan.GetuniversalText("HistoryTrend_MaxNegSetError_caption", "Max Neg. Set Error")
        Dim strMaxNegativeResetPoint As String = LangMan.GetuniversalText("HistoryTrend_MaxNegResetError_caption", "Max Neg. Reset Error")
        Dim strMinDeadband As String = LangMan.GetuniversalText("HistoryTrend_MinDeadband_caption", "Min Dead Band")
        Dim strMaxDeadband As String = LangMan.GetuniversalText("HistoryTrend_MaxDeadband_caption", "Max Dead Band")
        Dim strAvgDeadband As String = LangMan.GetuniversalText("HistoryTrend_AvgDeadband_caption", "Avg. Dead Band")
        Dim strStdDevDeadband As String = LangMan.GetuniversalText("HistoryTrend_StdDevDeadband_caption", "Std. Deviation Dead Band")


        'Text der Colums holen
        Dim strUnit As String = LangMan.GetuniversalText("HistoryTrend_Unit_caption", "Unit")

        ColPosition = New Column(strPosition, 100)
        ColDevice = New Column(strDevice, 100)
        ColDate = New Column(strDate, 60)
        ColMaxPosSetError = New Column(strMaxPositiveSetPoint, 70)
        ColMaxPosResetError = New Column(strMaxPositiveResetPoint, 70)
        ColMaxNegSetPoint = New Column(strMaxNegativeSetPoint, 70)
        ColMaxNegResetPoint = New Column(strMaxNegativeResetPoint, 70)
        ColUnit = New Column(strUnit, 60)
        ColMinDeadBand = New Column(strMinDeadband, 70)
        ColMaxDeadBand = New Column(strMaxDeadband, 70)
        ColAvgDeadBand = New Column(strAvgDeadband, 70)
        ColStdDeviationDeadBand = New Column(strStdDevDeadband, 80)
        ColAbsUnit = New Column(strUnit, 60)

        'Fügt die Columns ins Grid ein.
        gridControl1.Columns.Add(ColPosition)
        gridControl1.Columns.Add(ColDevice)
        gridControl1.Columns.Add(ColDate)

        gridControl1.Columns.Add(ColMaxPosSetError)
        gridControl1.Columns.Add(ColMaxPosResetError)
        gridControl1.Columns.Add(ColMaxNegSetPoint)
        gridControl1.Columns.Add(ColMaxNegResetPoint)
        gridControl1.Columns.Add(ColUnit)
        gridControl1.Columns.Add(ColMinDeadBand)
        gridControl1.Columns.Add(ColMaxDeadBand)
        gridControl1.Columns.Add(ColAvgDeadBand)
        gridControl1.Columns.Add(ColStdDeviationDeadBand)
        gridControl1.Columns.Add(ColAbsUnit)

        ' Every column becomes read-only with a white background, because the grid only displays
        ' history.
        Dim columnEnum As ColumnCollection.ColumnEnumerator = gridControl1.Columns.GetEnumerator
        Dim gridColumn As Column
        Do While columnEnum.MoveNext
            gridColumn = columnEnum.Current
            gridColumn.ReadOnly = True
            gridColumn.BackColor = Color.White
        Loop

    End Sub
    ''' <summary>
    ''' Builds the non-switch layout. Scale functions get 9 columns; other functions also get the
    ''' constant and relative error limit columns, 11 in all.
    ''' </summary>
    Private Sub CreateGrid(ByVal isScale As Boolean)
        gridControl1.Columns.Clear()

        Dim strPosition As String = LangMan.GetuniversalText("HistoryTrend_position_caption", "Position")
        Dim strDevice As String = LangMan.GetuniversalText("HistoryTrend_device_caption", "Device")
        Dim strDate As String = LangMan.GetuniversalText("HistoryTrend_date_caption", "Date")
        Dim strConstantError As String = LangMan.GetuniversalText("HistoryTrend_ConstantError_caption", "Constant Error")
        Dim strRelativeError As String = LangMan.GetuniversalText("HistoryTrend_RelativeError_caption", "Relative Error")
        Dim strMaxError As String = LangMan.GetuniversalText("HistoryTrend_MaxError_caption", "Max. Error")
        Dim strHysteresis As String = LangMan.GetuniversalText("HistoryTrend_Hysteresis_caption", "Max. Hysteresis")
        Dim strNonlinearity As String = LangMan.GetuniversalText("HistoryTrend_Nonlinearity_caption", "Max. Nonlinearity")
        Dim strZeroError As String = LangMan.GetuniversalText("HistoryTrend_ZeroError_caption", "Avg. Zero Error")
        Dim strSpanError As String = LangMan.GetuniversalText("HistoryTrend_SpanError_caption", "Avg. Span Error")
        'Text der Colums holen 
        Dim strUnit As String = LangMan.GetuniversalText("HistoryTrend_Unit_caption", "Unit")

        ColPosition = New Column(strPosition, 100)
        ColDevice = New Column(strDevice, 100)
        ColDate = New Column(strDate, 60)
        ColConstantError = New Column(strConstantError, 70)
        ColRelativeError = New Column(strRelativeError, 70)
        ColMaxError = New Column(strMaxError, 70)
        ColHysteresis = New Column(strHysteresis, 70)
        ColNonlinearity = New Column(strNonlinearity, 70)
        ColZeroError = New Column(strZeroError, 70)
        ColSpanError = New Column(strSpanError, 70)
        ColUnit = New Column(strUnit, 60)

        'Fügt die Columns ins Grid ein.
        gridControl1.Columns.Add(ColPosition)
        gridControl1.Columns.Add(ColDevice)
        gridControl1.Columns.Add(ColDate)
        ' The two limit columns are created for scales too but stay out of the grid, and
        ' AddHistoryToGrid writes them only for non-scale events.
        If Not isScale Then
            gridControl1.Columns.Add(ColConstantError)
            gridControl1.Columns.Add(ColRelativeError)
        End If
        gridControl1.Columns.Add(ColMaxError)
        gridControl1.Columns.Add(ColHysteresis)
        gridControl1.Columns.Add(ColNonlinearity)
        gridControl1.Columns.Add(ColZeroError)
        gridControl1.Columns.Add(ColSpanError)
        gridControl1.Columns.Add(ColUnit)

        ' Same read-only, white styling as the switch grid.
        Dim columnEnum As ColumnCollection.ColumnEnumerator = gridControl1.Columns.GetEnumerator
        Dim gridColumn As Column
        Do While columnEnum.MoveNext
            gridColumn = columnEnum.Current
            gridColumn.ReadOnly = True
            gridColumn.BackColor = Color.White
        Loop


    End Sub


    ''' <summary>
    ''' The result names the unit the figures are in, and AddHistoryToGraph compares these strings
    ''' to decide which events are shown.
    ''' </summary>
    Public Function GetErrTypeUnit(ByVal InstruFunc As InstrumentFunction) As String 'Returnt die Einheit also MPa, %OLA
        ' DisplayErrorType is matched against these fixed codes, each of which maps to a localized
        ' percent caption.
        Const PercentOfSpan As Integer = -201, PercentOfReading As Integer = -202, PercentOfRate As Integer = -203, PercentOfLoad As Integer = -204, PercentOfAcc As Integer = -205
        Select Case InstruFunc.ErrCalculation.DisplayErrorType
            Case ValtaRa.Constants.MeasErrorTypes.Absolute 'Absoluter Fehler, also in MPa
                ' For absolute errors a switch uses the input unit. Other functions use the output
                ' unit when errors are referenced to the output side, and the input unit
                ' otherwise.
                If InstruFunc.IsSwitch Then
                    Return InstruFunc.Input.Unit.Symbol.ToString
                End If
                If InstruFunc.ErrCalculation.ReferenceSide = ErrCalculation.ReferenceSides.OUTPUT Then
                    Return InstruFunc.Output.Unit.Symbol.ToString
                End If
                Return InstruFunc.Input.Unit.Symbol.ToString
            Case PercentOfSpan
                Return LangMan.GetuniversalText("percent_of_span", "% of span") '% ausgeben
            Case PercentOfReading
                Return LangMan.GetuniversalText("percent_of_reading", "% of reading")
            Case PercentOfRate
                Return LangMan.GetuniversalText("percent_of_rate", "% of rate")
            Case PercentOfLoad
                Return LangMan.GetuniversalText("percent_of_load", "% of load")
            Case PercentOfAcc
                Return LangMan.GetuniversalText("percent_of_accuracy_class_limit", "% of accuracy class limit")
            ' Any other error type gives an empty string, so such events match each other but
            ' never match an event with a known unit.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The localized form caption serves as the display name of this view.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("HistoryView", "History Trend", LangMan.ReturnTextTypes.Caption)
    End Function

    ''' <summary>
    ''' Hides the series type text when the pointer is over a point. The same handler is repeated
    ''' for each of the three charts.
    ''' </summary>
    Private Sub BxChartControl1_MouseTopOfPoint(ByVal sender As Object, ByVal e As BxChartControlLibrary.MouseTopOfPointEventArgs) Handles BxChartControl1.MouseTopOfPoint
        e.HideSeriesTypeText = True
    End Sub
    Private Sub BxChartControl2_MouseTopOfPoint(ByVal sender As Object, ByVal e As BxChartControlLibrary.MouseTopOfPointEventArgs) Handles BxChartControl2.MouseTopOfPoint
        e.HideSeriesTypeText = True
    End Sub
    Private Sub BxChartControl3_MouseTopOfPoint(ByVal sender As Object, ByVal e As BxChartControlLibrary.MouseTopOfPointEventArgs) Handles BxChartControl3.MouseTopOfPoint
        e.HideSeriesTypeText = True
    End Sub


End Class
End Namespace
