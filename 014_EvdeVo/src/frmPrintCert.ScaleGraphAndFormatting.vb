' Draws stepped plus and minus error-limit lines onto a scale chart, and supplies the number
' formatting, rounding and image lookup used when the certificate is printed.
' AddErrorLimitToScaleGraph walks the ten numbered scale error ranges and reject-if-error limits
' through GetScaleErrorRange and GetRejectIfScaleError. It takes its left-axis label format from
' GetMaxMPEResolution via SetFormatString. The form's Shown handler repaints the form and then
' runs InitializeVariables under a wait cursor.
Imports combit.ListLabel20
Imports EvdeVo.TalbedexLocalFunctions
Imports ValtaRa.Constants
Imports ValtaRa
Imports QualeRia.TalbedexGlobalFunctions.Base
Imports ValleRo

Partial Public Class frmPrintCert
    Inherits frmBase


    ''' <summary>
    ''' Builds two mirrored step lines at plus and minus the reject error divided by divider, with
    ''' one horizontal segment per range and one vertical jump at each range boundary. Divider 2
    ''' draws brown dashed lines of width 1; any other value draws blue dotted lines of width 2. The
    ''' Y axis is then set from the last reject error, undivided, times _dErrorGraphScaling. Example
    ''' with made-up values: if range 2 is 500 and reject error 1 is 0.5, divider 2 gives a first
    ''' segment from Input0 to 500 at plus and minus 0.25.
    ''' </summary>
    Private Sub AddErrorLimitToScaleGraph(BxChartControl1 As BxChartControlLibrary.BxChartControl, divider As Int32)

        'Prozentbalken definieren
        Dim ValueErrorXRejectPlus As New BxChartControlLibrary.BxSeries
        Dim ValueErrorXRejectMinus As New BxChartControlLibrary.BxSeries

        Dim iIndex As Integer
        Dim iIndexStepping As Integer
        Dim dScaleRangeFrom As Double
        Dim dScaleRangeTo As Double
        Dim dRejectError As Double
        Dim bFirstRound As Boolean

        bFirstRound = True

        'asign min and max value for x axes
        BxChartControl1.BottomMinMaxValues(Input0, Input100)

        BxChartControl1.LeftFormatString = SetFormatString(GetMaxMPEResolution)

        ' iIndex selects the reject error and iIndexStepping the upper range bound, one index
        ' ahead of it. So segment n runs from range n to range n+1 at reject error n, except that
        ' the first segment starts at Input0 instead of range 1.
        iIndex = 1
        iIndexStepping = 2

        dScaleRangeFrom = Input0
        dScaleRangeTo = GetScaleErrorRange(iIndexStepping)
        dRejectError = GetRejectIfScaleError(iIndex)

        Dim iaktSeries As Integer, dsLineColor As Color, iLineWidth As Integer, dsLineStyle As System.Drawing.Drawing2D.DashStyle

        If divider = 2 Then
            dsLineStyle = Drawing2D.DashStyle.Dash
            iLineWidth = 1
            dsLineColor = Color.Brown
        Else
            dsLineStyle = Drawing2D.DashStyle.Dot
            iLineWidth = 2
            dsLineColor = Color.Blue
        End If

        Do
            ' From the second pass on, a vertical step is drawn at the previous upper bound, from
            ' the old reject level to the new one, before the next segment's bounds and level are
            ' fetched.
            If Not bFirstRound Then
                Dim dnewRejectError As Double = GetRejectIfScaleError(iIndex)
                ValueErrorXRejectPlus.AddPoint(dScaleRangeTo, dRejectError / divider)
                ValueErrorXRejectPlus.AddPoint(dScaleRangeTo, dnewRejectError / divider)
                ValueErrorXRejectMinus.AddPoint(dScaleRangeTo, -dRejectError / divider)
                ValueErrorXRejectMinus.AddPoint(dScaleRangeTo, -dnewRejectError / divider)
                'plus
                ValueErrorXRejectPlus.LineColor = dsLineColor
                ValueErrorXRejectPlus.LineWidth = iLineWidth
                ValueErrorXRejectPlus.LineStyle = dsLineStyle
                ValueErrorXRejectMinus.LineColor = dsLineColor
                ValueErrorXRejectMinus.LineWidth = iLineWidth
                ValueErrorXRejectMinus.LineStyle = dsLineStyle

                iaktSeries = BxChartControl1.SeriesCollection.AddSeries(ValueErrorXRejectPlus)
                BxChartControl1.SetLegendTextVisibility(iaktSeries, False)
                'minus
                iaktSeries = BxChartControl1.SeriesCollection.AddSeries(ValueErrorXRejectMinus)
                BxChartControl1.SetLegendTextVisibility(iaktSeries, False)

                dScaleRangeFrom = GetScaleErrorRange(iIndexStepping - 1)
                dScaleRangeTo = GetScaleErrorRange(iIndexStepping)
                dRejectError = GetRejectIfScaleError(iIndex)
            End If

            ' Clamps the segment end to Input100. An index above 10 yields Double.MaxValue, so
            ' running out of ranges lands on the axis end and lets the loop finish.
            If dScaleRangeTo > Input100 Or Double.IsNaN(dScaleRangeTo) Then dScaleRangeTo = Input100

            ValueErrorXRejectPlus.AddPoint(dScaleRangeFrom, dRejectError / divider)
            ValueErrorXRejectPlus.AddPoint(dScaleRangeTo, dRejectError / divider)
            ValueErrorXRejectMinus.AddPoint(dScaleRangeFrom, -dRejectError / divider)
            ValueErrorXRejectMinus.AddPoint(dScaleRangeTo, -dRejectError / divider)

            'plus
            ValueErrorXRejectPlus.LineColor = dsLineColor
            ValueErrorXRejectPlus.LineWidth = iLineWidth
            ValueErrorXRejectPlus.LineStyle = dsLineStyle
            'minus
            ValueErrorXRejectMinus.LineColor = dsLineColor
            ValueErrorXRejectMinus.LineWidth = iLineWidth
            ValueErrorXRejectMinus.LineStyle = dsLineStyle

            iaktSeries = BxChartControl1.SeriesCollection.AddSeries(ValueErrorXRejectPlus)
            BxChartControl1.SetLegendTextVisibility(iaktSeries, False)

            iaktSeries = BxChartControl1.SeriesCollection.AddSeries(ValueErrorXRejectMinus)
            BxChartControl1.SetLegendTextVisibility(iaktSeries, False)

            bFirstRound = False

            'New start
            iIndex += 1
            ' The loop stops once the clamped upper bound reaches Input100. Past index 10,
            ' GetRejectIfScaleError returns 0, so a leftover segment would lie on the zero line.
            iIndexStepping += 1
        Loop While dScaleRangeTo < Input100

        'asign min and max value for y axes
        BxChartControl1.LeftMinMaxValues(_dErrorGraphScaling * -dRejectError, _dErrorGraphScaling * dRejectError)

    End Sub

    ''' <summary>
    ''' Returns the highest Resolution among the ten reject-if-error values whose resolution is
    ''' defined, or 2 when none is defined. The result picks the decimal count of the chart's
    ''' left-axis labels.
    ''' </summary>
    Public Function GetMaxMPEResolution() As Integer
        GetMaxMPEResolution = Int32.MinValue
        Dim ListOfResolutions = New List(Of ValtaRa.Value)({ScaleRejectIfError1, ScaleRejectIfError2, ScaleRejectIfError3, ScaleRejectIfError4, ScaleRejectIfError5, ScaleRejectIfError6, ScaleRejectIfError7, ScaleRejectIfError8, ScaleRejectIfError9, ScaleRejectIfError10})
        Dim DefinedResolutions = From x In ListOfResolutions Where Not x.UndefinedResolution
        If DefinedResolutions.Any Then GetMaxMPEResolution = DefinedResolutions.Max(Function(y) y.Resolution)
        If GetMaxMPEResolution = Int32.MinValue Then GetMaxMPEResolution = 2
    End Function

    ''' <summary>
    ''' Maps indexes 1 to 10 onto the numbered reject-if-error values; any other index gives 0.0.
    ''' </summary>
    Private Function GetRejectIfScaleError(index As Integer) As Double
        Select Case index
            Case 1
                Return ScaleRejectIfError1
            Case 2
                Return ScaleRejectIfError2
            Case 3
                Return ScaleRejectIfError3
            Case 4
                Return ScaleRejectIfError4
            Case 5
                Return ScaleRejectIfError5
            Case 6
                Return ScaleRejectIfError6
            Case 7
                Return ScaleRejectIfError7
            Case 8
                Return ScaleRejectIfError8
            Case 9
                Return ScaleRejectIfError9
            Case 10
                Return ScaleRejectIfError10
            Case Else
                Return 0.0
        End Select
    End Function

    ''' <summary>
    ''' Maps indexes 1 to 10 onto the numbered range bounds. Any other index gives Double.MaxValue,
    ''' which the graph loop clamps to Input100 and treats as the end.
    ''' </summary>
    Private Function GetScaleErrorRange(index As Integer) As Double
        Select Case index
            Case 1
                Return ScaleErrorRange1
            Case 2
                Return ScaleErrorRange2
            Case 3
                Return ScaleErrorRange3
            Case 4
                Return ScaleErrorRange4
            Case 5
                Return ScaleErrorRange5
            Case 6
                Return ScaleErrorRange6
            Case 7
                Return ScaleErrorRange7
            Case 8
                Return ScaleErrorRange8
            Case 9
                Return ScaleErrorRange9
            Case 10
                Return ScaleErrorRange10
            Case Else
                Return Double.MaxValue
        End Select
    End Function

    ''' <summary>
    ''' Returns the picture matching NumberOfTestPoints (3, 4, 5, 8 or 10) for eccentricity tests
    ''' only. Other counts or repeat types give Nothing.
    ''' </summary>
    Private Function GetImage() As Image

        If RepeatType <> RepeatTypes.Eccentricity Then Return Nothing

        If NumberOfTestPoints = 3 Then
            Return PictureBox1.Image
        ElseIf NumberOfTestPoints = 4 Then
            Return PictureBox2.Image
        ElseIf NumberOfTestPoints = 5 Then
            Return PictureBox3.Image
        ElseIf NumberOfTestPoints = 8 Then
            Return PictureBox4.Image
        ElseIf NumberOfTestPoints = 10 Then
            Return PictureBox5.Image
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Builds a fixed-point format using the value's Resolution as the decimal count, clamped to
    ''' 2..5. Resolution 3 gives "0.000", 1 gives "0.00", and 7 gives "0.00000".
    ''' </summary>
    Public Function SetFormatString(val As Value) As String
        Dim iNachkommastellen As Int32
        Dim iSchleifenindex As Int32
        Dim rcString As String

        iNachkommastellen = val.Resolution

        '03.08.11 Kurzgefaßt, ab dem 1.01.12 werden folgende Massnahmen umgesetzt:

        If iNachkommastellen < 2 Then iNachkommastellen = 2
        If iNachkommastellen > 5 Then iNachkommastellen = 5

        rcString = "0."

        For iSchleifenindex = 1 To iNachkommastellen - 0
            rcString = rcString & "0"
        Next iSchleifenindex

        Return rcString
    End Function

    ''' <summary>
    ''' Works like the Value overload but takes the decimal count directly, as GetMaxMPEResolution
    ''' supplies it.
    ''' </summary>
    Public Function SetFormatString(val As Int32) As String
        Dim iNachkommastellen As Int32
        Dim iSchleifenindex As Int32
        Dim rcString As String

        iNachkommastellen = val

        '03.08.11 Kurzgefaßt, ab dem 1.01.12 werden folgende Massnahmen umgesetzt:

        If iNachkommastellen < 2 Then iNachkommastellen = 2
        If iNachkommastellen > 5 Then iNachkommastellen = 5

        rcString = "0."

        For iSchleifenindex = 1 To iNachkommastellen - 0
            rcString = rcString & "0"
        Next iSchleifenindex

        Return rcString
    End Function

    ''' <summary>
    ''' Rounds X to the nearest multiple of dValue, with exact halves going to the even multiple. X
    ''' is scaled by 1/dValue, and Fix rounds halves away from zero. The result is pulled back one
    ''' step toward zero when the scaled value sits exactly on a half and the rounded result is odd.
    ''' Example: X=2.5 with dValue=1 gives 3, then 2; X=7.3 with dValue=0.5 scales to 14.6, rounds
    ''' to 15 and returns 7.5.
    ''' </summary>
    Public Function RoundTodvalue(X As Double, dValue As Double) As Double
        Dim dPos As Double, dRound As Double

        dPos = 1 / dValue
        dRound = X * dPos

        RoundTodvalue = Fix(dRound + 0.5 * Math.Sign(X))

        ' Int floors, so for negatives the fraction is still measured upward. For -2.5, minus -3
        ' gives 0.5, so the tie is found; the rounded -3 is odd and moves to -2.
        If dRound - Int(dRound) = 0.5 Then
            If (RoundTodvalue / 2 = Int(RoundTodvalue / 2)) = False Then RoundTodvalue = RoundTodvalue - 1 * Math.Sign(X)
        End If

        RoundTodvalue = RoundTodvalue / dPos

    End Function


    Private Sub frmPrintCert_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Refresh paints the form before the wait cursor is set and InitializeVariables runs, so
        ' the form is not left blank while it loads.
        Me.Refresh()
        Me.Cursor = Cursors.WaitCursor
        InitializeVariables()
        Me.Cursor = Cursors.Default
    End Sub

End Class
