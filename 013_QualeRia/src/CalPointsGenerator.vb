Imports TalbedexLang

Partial Public Class CalPointsGenerator
    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' Even spaces the points linearly; Tchebyshev uses cosine nodes rescaled so the first and last
    ''' are exactly 0 and 1, which packs points closer near both ends.
    ''' </summary>
    Public Enum CalnPntsDistribs
        Even
        Tchebyshev
    End Enum

    ''' <summary>
    ''' Binding the enum names lets GetPoints parse the combo's Text back into a CalnPntsDistribs.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        cboCalnPntsDistr.DataSource = [Enum].GetNames(GetType(CalnPntsDistribs))
    End Sub

    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("CalPointsGenerator", "Generate calibration points", LangMan.ReturnTextTypes.Caption)
    End Function

    Public Function GetPoints() As Double()
        Dim PointsDistr As CalnPntsDistribs
        ' The combo Text must be one of the bound enum names, or Enum.Parse throws.
        PointsDistr = CInt([Enum].Parse(GetType(CalnPntsDistribs), cboCalnPntsDistr.Text))
        Return Generate(CInt(nbrPoints.Text), CInt(nbrRunsUp.Text), CInt(nbrRunsDwn.Text), PointsDistr)
    End Function

    Public Function GetPoints(ByVal percentOfRange As Double) As Double()
        ' Passing a Double selects the overload that repeats percentOfRange at every point.
        Return Generate(CInt(nbrPoints.Text), CInt(nbrRunsUp.Text), CInt(nbrRunsDwn.Text), percentOfRange)
    End Function

    Public Function Generate(ByVal npRange As Integer, ByVal nrUp As Integer, ByVal nrDown As Integer, ByVal pntsDistr As CalnPntsDistribs) As Double()

        'Calculation module
        'npRange: number of points in a run
        'percent: array of points from 0 to 1 <-> 0 to 100
        'direction: 1 -> ascendant; -1 -> descendant

        Dim j As Integer
        Dim i As Integer
        Dim percent(), p As Double
        Dim x As Double, y0 As Double
        Dim direction As Integer = 1
        Dim size As Integer 'dimension
        Dim percentStartDown As Double()

        'Size calculation
        If npRange = 0 Then
            size = 0
        ElseIf nrUp = 0 Or nrDown = 0 Then
            ' With one direction only, every run restarts from its first point and keeps both
            ' ends, so each run adds npRange points.
            If nrUp = 0 Then size = npRange * nrDown Else If nrDown = 0 Then size = npRange * nrUp Else size = 0
        Else
            ' Turning points are shared between an up run and the next down run, so they count
            ' once, e.g. 5 points, 1 up, 1 down: 1 + 4 * 2 = 9.
            size = 1 + (npRange - 1) * (nrUp + nrDown)
        End If
        ' A size of 0 gives an empty array, since the bounds become 0 To -1.
        ReDim percent(0 To size - 1)
        ReDim percentStartDown(0 To npRange - 1)
        Select Case pntsDistr
            Case CalnPntsDistribs.Even
                'Even distribution en ascending order (step 1) : p = j/(npRange-1) , j = 0, 1, ... npRange-1
                If npRange > 1 Then
                    ' With a single point p stays 0, so that point is 0.
                    p = 1 / (npRange - 1) 'step
                End If

                For j = 0 To npRange - 1
                    percentStartDown(j) = j * p
                Next
            Case CalnPntsDistribs.Tchebyshev
                'Conversions
                'phi(j) -> [0, pi/2]
                'Tchebyshev root for Legendre polynoms on [-1, +1]
                'Tchebyshev = Cos( phi(j) )
                'Conversion to [0, 1]
                'p = [Cos( phi(j) ) + 1]/2

                'Using descending order and conversion of phi(j) into j order from 0 to (npRange-1)
                'phi(j) = (2*j + 1)*(Pi/2)/npRange , j = 0, 1, ... npRange-1
                x = (Math.PI / 2) / npRange
                ' The rescale maps node j = 0 to 0 and node j = npRange - 1 to (p + 1 - 1 + p) / 2
                ' / p = 1, e.g. 4 points give 0, 0.293, 0.707, 1.
                p = Math.Cos(x)
                y0 = (1 - p) / 2 'p(j = (npRange - 1)), y0 >= 0
                If npRange > 0 Then percentStartDown(0) = 0 'First value in 0
                For j = 1 To npRange - 2
                    percentStartDown(j) = ((1 - Math.Cos(x * (2 * j + 1))) / 2 - y0) / p 'whole order is done from 1 to (npRange-1)
                Next
                ' After the loop j equals npRange - 1 (2 or more points), so this sets the last
                ' entry.
                If npRange > 1 Then percentStartDown(j) = 1 'End in 1
            Case Else
                ' Only reached for a value outside the enum; the result is all zeros of the
                ' computed size.
                For i = 0 To size - 1
                    percent(i) = 0
                Next
                Return percent
        End Select
        'directions
        If chkDown.Checked Then 'then start with downs
            'first value
            If nrUp = 0 Or nrDown = 0 Then
                ' The one-direction branches are the same under both settings of chkDown, so the
                ' check box only matters when both run counts are non-zero.
                If nrUp = 0 Then
                    j = npRange - 1 'table last value
                    direction = -1
                    For i = 0 To size - 1
                        percent(i) = percentStartDown(j)
                        j = j + direction
                        If j = -1 Then j = npRange - 1 'go to the last value if the table goes down and reaches its 1st position.
                    Next
                Else
                    If nrDown = 0 Then
                        j = 0
                        direction = 1
                        For i = 0 To size - 1
                            percent(i) = percentStartDown(j)
                            j = j + direction
                            ' Wrapping to 0 repeats each up run whole, e.g. 3 points, 2 runs: 0,
                            ' 0.5, 1, 0, 0.5, 1.
                            If j = npRange Then j = 0 'change direction as soon as the most up value is reached
                        Next
                    End If
                End If
            Else
                j = npRange - 1 'table last value
                direction = -1
                For i = 0 To size - 1
                    percent(i) = percentStartDown(j)
                    j = j + direction
                    'change direction as soon as the most down or the most up value is reached
                    If j = -1 Or j = npRange Then
                        direction = -direction 'direction change
                        ' j has gone one past the end; stepping back two moves to the neighbour so
                        ' the turning point is not written twice, e.g. 3 points: 1, 0.5, 0, 0.5,
                        ' 1.
                        j = j + 2 * direction
                    End If
                Next
            End If
        Else 'start with ups
            If nrUp = 0 Or nrDown = 0 Then
                If nrUp = 0 Then
                    j = npRange - 1 'table last value
                    direction = -1
                    For i = 0 To size - 1
                        percent(i) = percentStartDown(j)
                        j = j + direction
                        If j = -1 Then j = npRange - 1 'go to the last value if the table goes down and reaches its 1st position.
                    Next
                Else
                    If nrDown = 0 Then
                        j = 0
                        direction = 1
                        For i = 0 To size - 1
                            percent(i) = percentStartDown(j)
                            j = j + direction
                            If j = npRange Then j = 0 'change direction as soon as the most up value is reached
                        Next
                    End If
                End If
            Else
                ' The walk alternates direction on each run regardless of nrUp and nrDown, so
                ' their totals only match the request when the starting direction has as many runs
                ' as the other or one more; the ValueChanged handlers enforce this.
                j = 0
                For i = 0 To size - 1
                    percent(i) = percentStartDown(j)
                    j = j + direction
                    'change direction as soon as the most up and down value is reached
                    If j = -1 Or j = npRange Then
                        direction = -direction 'direction change
                        j = j + 2 * direction
                    End If
                Next
            End If

        End If

        Return (percent)

    End Function
    ''' <summary>
    ''' Every entry equals percentOfRange, so the direction walk only sets how many entries there
    ''' are.
    ''' </summary>
    Public Function Generate(ByVal npRange As Integer, ByVal nrUp As Integer, ByVal nrDown As Integer, ByVal percentOfRange As Double) As Double()

        'Calculation module
        'npRange: number of points in a run
        'percent: array of points from 0 to 1 <-> 0 to 100
        'direction: 1 -> ascendant; -1 -> descendant

        Dim j As Integer
        Dim i As Integer
        Dim percent(), p As Double
        Dim direction As Integer = 1
        Dim size As Integer 'dimension
        Dim percentStartDown As Double()

        'Size calculation
        If npRange = 0 Then
            size = 0
        ElseIf nrUp = 0 Or nrDown = 0 Then
            If nrUp = 0 Then size = npRange * nrDown Else If nrDown = 0 Then size = npRange * nrUp Else size = 0
        Else
            size = 1 + (npRange - 1) * (nrUp + nrDown)
        End If
        ReDim percent(0 To size - 1)
        ReDim percentStartDown(0 To npRange - 1)
        p = percentOfRange

        For j = 0 To npRange - 1
            percentStartDown(j) = p
        Next
        'directions
        If chkDown.Checked Then 'then start with downs
            'first value
            If nrUp = 0 Or nrDown = 0 Then
                If nrUp = 0 Then
                    j = npRange - 1 'table last value
                    direction = -1
                    For i = 0 To size - 1
                        percent(i) = percentStartDown(j)
                        j = j + direction
                        If j = -1 Then j = npRange - 1 'go to the last value if the table goes down and reaches its 1st position.
                    Next
                Else
                    If nrDown = 0 Then
                        j = 0
                        direction = 1
                        For i = 0 To size - 1
                            percent(i) = percentStartDown(j)
                            j = j + direction
                            If j = npRange Then j = 0 'change direction as soon as the most up value is reached
                        Next
                    End If
                End If
            Else
                j = npRange - 1 'table last value
                direction = -1
                For i = 0 To size - 1
                    percent(i) = percentStartDown(j)
                    j = j + direction
                    'change direction as soon as the most down or the most up value is reached
                    If j = -1 Or j = npRange Then
                        direction = -direction 'direction change
                        j = j + 2 * direction
                    End If
                Next
            End If
        Else 'start with ups
            If nrUp = 0 Or nrDown = 0 Then
                If nrUp = 0 Then
                    j = npRange - 1 'table last value
                    direction = -1
                    For i = 0 To size - 1
                        percent(i) = percentStartDown(j)
                        j = j + direction
                        If j = -1 Then j = npRange - 1 'go to the last value if the table goes down and reaches its 1st position.
                    Next
                Else
                    If nrDown = 0 Then
                        j = 0
                        direction = 1
                        For i = 0 To size - 1
                            percent(i) = percentStartDown(j)
                            j = j + direction
                            If j = npRange Then j = 0 'change direction as soon as the most up value is reached
                        Next
                    End If
                End If
            Else
                j = 0
                For i = 0 To size - 1
                    percent(i) = percentStartDown(j)
                    j = j + direction
                    'change direction as soon as the most up and down value is reached
                    If j = -1 Or j = npRange Then
                        direction = -direction 'direction change
                        j = j + 2 * direction
                    End If
                Next
            End If

        End If

        Return (percent)

    End Function

    Private Sub nbrRunsUp_ValueChanged(sender As Object, e As EventArgs) Handles nbrRunsUp.ValueChanged
        Dim rup As Integer = Convert.ToInt32(CType(sender, NumericUpDown).Value)
        Dim rdn As Integer = Convert.ToInt32(nbrRunsDwn.Value)
        Dim diff As Integer
        If chkDown.Checked Then
            'start with down points
            diff = rdn - rup
            ' Valid when down runs equal up runs or exceed them by one, or there are no up runs;
            ' otherwise only the edited box turns red and the parent form's control at index 1 is
            ' disabled.
            If diff = 0 Or diff = 1 Or rup = 0 Then
                nbrRunsDwn.BackColor = SystemColors.Window
                nbrRunsUp.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = True
                End If
            Else
                nbrRunsUp.BackColor = Color.Red
                nbrRunsDwn.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = False
                End If
            End If
        Else
            'start with up points
            diff = rup - rdn
            ' Same rule with up runs leading: equal, one more than down runs, or no down runs.
            If diff = 0 Or diff = 1 Or rdn = 0 Then
                nbrRunsDwn.BackColor = SystemColors.Window
                nbrRunsUp.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = True
                End If
            Else
                nbrRunsUp.BackColor = Color.Red
                nbrRunsDwn.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub nbrRunsDwn_ValueChanged(sender As Object, e As EventArgs) Handles nbrRunsDwn.ValueChanged
        Dim rdn As Integer = Convert.ToInt32(CType(sender, NumericUpDown).Value)
        Dim rup As Integer = Convert.ToInt32(nbrRunsUp.Value)
        Dim diff As Integer
        If chkDown.Checked Then
            'start with down points
            diff = rdn - rup
            If diff = 0 Or diff = 1 Or rup = 0 Then
                nbrRunsDwn.BackColor = SystemColors.Window
                nbrRunsUp.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = True
                End If
            Else
                nbrRunsDwn.BackColor = Color.Red
                nbrRunsUp.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = False
                End If
            End If
        Else
            'start with up points
            diff = rup - rdn
            If diff = 0 Or diff = 1 Or rdn = 0 Then
                nbrRunsDwn.BackColor = SystemColors.Window
                nbrRunsUp.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = True
                End If
            Else
                nbrRunsDwn.BackColor = Color.Red
                nbrRunsUp.BackColor = SystemColors.Window
                If ParentForm IsNot Nothing Then
                    ParentForm.Controls(1).Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub chkDown_CheckedChanged(sender As Object, e As EventArgs) Handles chkDown.CheckedChanged
        ' Equal counts are valid for either starting direction, so resetting both clears a
        ' mismatch left by the previous direction; a box already at 1 raises no ValueChanged.
        nbrRunsUp.Value = 1
        nbrRunsDwn.Value = 1
    End Sub
End Class
