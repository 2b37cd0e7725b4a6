' Shows calibration points in an editable grid and lets the user fill it from preset point sets or
' a generator dialog, for the Linearity, Eccentricity, MinimumWeight and Repeatability repeat
' types. Points assigned through the Points property are written into the grid, and
' ReadCalPointGrid turns the grid back into a span-valued list. Preset and generated fractions
' pass through ConvertPointGrid, which uses the FunctionCore input or output range selected by the
' Output check box, so FunctionCore must be set before points are loaded or converted. Setting
' BxRepeatType rebuilds the preset list. Grid edits are normalized cell by cell, and each edit
' also updates the combo selection to match the grid content.
Imports TalbedexLang

Public Class CalPointsView
    Inherits RenmeNia.DtViewBase


    ''' <summary>
    ''' Grid columns created once in the constructor; every method that fills or reads the grid
    ''' reaches rows through these fields, and row i of each column belongs to the same point.
    ''' </summary>
    Private colNr As NorroRio.Column
    Private colValue As NorroRio.Column
    Private colPointResolution As NorroRio.Column
    Private colMaxDevt As NorroRio.Column
    Private colInstruction As NorroRio.Column
    ''' <summary>
    ''' Label of the last combo entry, which opens the generator dialog. cboPointChanged compares
    ''' the selected item with this exact string instance, so AddItemsToCombo adds the same instance
    ''' it stores here; it keeps its initial text until BxRepeatType is set.
    ''' </summary>
    Private strCustomized As String = "NotImplemented"

    ''' <summary>
    ''' Localized words cached in the constructor and joined into the Linearity preset names, such
    ''' as "5 " followed by the Up word.
    ''' </summary>
    Private langUp As String
    Private langDown As String

#Region " New "

    ''' <summary>
    ''' Builds the five columns with localized captions and fixed widths and attaches them to the
    ''' grid inside one BeginUpdate/EndUpdate pair; the grid shows a single row until points are
    ''' loaded.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        langUp = LangMan.GetuniversalText("Up", "Up")
        langDown = LangMan.GetuniversalText("Down", "Down")

        '-- create columns
        '----------------------------------------------------------------------------------------------
        colNr = New NorroRio.Column(LangMan.GetuniversalText("Nr", "Nr."), 24)
        ' The running number is written by the fill methods, so users cannot edit it; the grey
        ' background marks it as read-only.
        colNr.ReadOnly = True
        colNr.BackColor = Color.WhiteSmoke
        colValue = New NorroRio.Column(LangMan.GetuniversalText("Value", "Value"), 80)
        colPointResolution = New NorroRio.Column(LangMan.GetuniversalText("Resolution", "Resolution"), 80)
        colMaxDevt = New NorroRio.Column(LangMan.GetuniversalText("Max_deviation_and_Unit", "Max Deviation [% of span]"), 80)
        colInstruction = New NorroRio.Column(LangMan.GetuniversalText("Instruction", "Instruction"), 120)
        ' Remarks can be long; truncated cells are flagged, and a double click on them is handled
        ' in GridControl1_LongTextDoubleClickedEvent.
        colInstruction.IndicateTruncatedContent = True

        '-- setup grid
        '-----------------------------------------------------------------------------------------------
        GridControl1.BeginUpdate()
        GridControl1.CurrentRowCount = 1
        ' The tall caption leaves room for the two-line Value caption that updateSpanUnit builds
        ' with a line break, and it is part of the height sum in setGridHeight.
        GridControl1.CaptionHeight = 40
        GridControl1.Columns.AddRange(New NorroRio.Column() {colNr, colValue, colPointResolution, colMaxDevt, colInstruction})
        GridControl1.EndUpdate()
    End Sub

#End Region

#Region " CalnPointsProviders "
    Private _FunctionCore As ValleRo.BxData.FunctionCore
    ''' <summary>
    ''' Supplies the input and output ranges read by ConvertPointGrid, CreatePointsFromCombo and
    ''' ReadCalPointGrid; they use it without a Nothing check, so it must be assigned before points
    ''' are loaded or the combo is used.
    ''' </summary>
    Public Property FunctionCore As ValleRo.BxData.FunctionCore
        Set(ByVal value As ValleRo.BxData.FunctionCore)
            _FunctionCore = value
        End Set
        Get
            Return _FunctionCore
        End Get
    End Property

    Private _Points As ValtaRa.CalnPointsList
    ''' <summary>
    ''' Setting the list redraws the whole grid through UpdateUIWithPointsList, so it must not be
    ''' Nothing, and FunctionCore must already be set when Fixed is cleared because the list is then
    ''' converted.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Points() As ValtaRa.CalnPointsList
        Get
            Return _Points
        End Get
        Set(ByVal value As ValtaRa.CalnPointsList)
            _Points = value
            UpdateUIWithPointsList()
        End Set
    End Property

    ''' <summary>
    ''' Maps the Fixed check box to a scalability mode: checked reads as Fixed and cleared reads as
    ''' Scalable. The setter changes the box only for those two values and ignores any other
    ''' integer.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property RefSide() As Integer
        Get
            If chkFixed.Checked Then
                Return ValtaRa.Constants.ScalabilityModes.Fixed

            ElseIf chkFixed.Checked = False Then
                Return ValtaRa.Constants.ScalabilityModes.Scalable
            End If

        End Get
        Set(ByVal Value As Integer)
            If Value = ValtaRa.Constants.ScalabilityModes.Fixed Then
                chkFixed.Checked = True
            ElseIf Value = ValtaRa.Constants.ScalabilityModes.Scalable Then
                chkFixed.Checked = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each edit transition calls the base view first and then sets grid editing to match: creating
    ''' or beginning an edit enables it, and cancelling or ending an edit disables it.
    ''' </summary>
    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        GridControl1.EditingEnabled = True
    End Sub


    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        GridControl1.EditingEnabled = True
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        GridControl1.EditingEnabled = False
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        GridControl1.EditingEnabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from _Points in two passes. The first pass writes all five columns,
    ''' reformatting each value to its own resolution. CreatePoints then overwrites the number,
    ''' value, resolution and deviation cells but does not write Instruction, so the remarks from
    ''' the first pass stay. When Fixed is cleared, the list is converted with ConvertPointGrid
    ''' before display.
    ''' </summary>
    Private Sub UpdateUIWithPointsList()
        GridControl1.ClearData()
        GridControl1.CurrentRowCount = _Points.Count
        For i As Integer = 0 To Me._Points.Count - 1
            colNr.Rows(i).Value = i + 1
            ' The value is turned into a Value, back into a string and through Double.Parse before
            ' FormatByResolution applies the point's own resolution with away-from-zero rounding.
            colValue.Rows(i).Value = _
            ValtaRa.Value.FormatByResolution( _
             Double.Parse((New ValtaRa.Value(Me._Points.Item(i).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToString)), _
             Me._Points.Item(i).Value.Resolution, ValtaRa.Value.UseAwayFromZeroRounding)
            colPointResolution.Rows(i).Value = _
            Me._Points.Item(i).Value.ToPrecisionString
            colMaxDevt.Rows(i).Value = _
            Me._Points.Item(i).MaxDeviation.ToString
            colInstruction.Rows(i).Value = _
            Me._Points.Item(i).Remark
        Next i

        ' Runs before the conversion below, so the preset comparison sees the list exactly as it
        ' was assigned.
        SelectComboItem(Points)

        If chkFixed.Checked = True Then
            CreatePoints(_Points)
        ElseIf chkFixed.Checked = False Then
            ' With toStd False and no role swap, ConvertPointGrid calls ToSpan with the range of
            ' the role chosen by the Output box and returns the same list object it received.
            CreatePoints(ConvertPointGrid(Me._Points, False, False))
        End If

        ' The caption and the size are refreshed last, after the row count is final.
        updateSpanUnit()
        setGridHeight(False)
    End Sub


    ''' <summary>
    ''' Selects the preset whose fractions equal the list element by element, using
    ''' CalPointSet.Equals against ToArray. A non-empty list with no match falls back to the
    ''' Customized entry, and an empty list clears the selection. Example: a Linearity list 0, 0.5,
    ''' 1 selects the 3 Up entry.
    ''' </summary>
    Private Sub SelectComboItem(ByVal xPoint As ValtaRa.CalnPointsList)
        If xPoint.Count = 0 Then
            cboPoints.SelectedItem = Nothing
        Else
            cboPoints.SelectedItem = strCustomized
            For Each o As Object In cboPoints.Items
                If TypeOf o Is CalPointSet Then
                    If o.Equals((xPoint).ToArray()) Then
                        cboPoints.SelectedItem = o
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Loads preset or generated fractions into the grid. The fractions become a standardized list
    ''' and are passed to ToSpan with the range of the current role. All points then share one
    ''' resolution, taken from the largest-magnitude point padded to at least five significant
    ''' numbers and replaced by 4 when it exceeds 6. Deviation cells are reset to "0", and
    ''' Instruction cells are left as they were.
    ''' </summary>
    Private Sub CreatePointsFromCombo(ByVal points() As Double)
        Dim entmax As Double
        Dim entmin As Double
        Dim outmax As Double
        Dim outmin As Double
        Dim calpo As ValtaRa.CalnPointsList = New ValtaRa.CalnPointsList(points, ValtaRa.Constants.CalPointsStd.STANDARDIZED)
        Dim ScalMode As ValtaRa.Constants.ScalabilityModes
        Dim ScalType As ValtaRa.Constants.CalnPlanScales
        If chkFixed.Checked = True Then
            ScalMode = ValtaRa.Constants.ScalabilityModes.Fixed
        Else
            ScalMode = ValtaRa.Constants.ScalabilityModes.Scalable
        End If

        ' The scale type is set to range units here, so only the ToSpan branch below is taken.
        ScalType = ValtaRa.Constants.CalnPlanScales.RangeUnits
        Dim Role As ValtaRa.Constants.EntityRoles
        If chkOutput.Checked = True Then
            Role = ValtaRa.Constants.EntityRoles.Output
        Else
            Role = ValtaRa.Constants.EntityRoles.Input
        End If

        entmin = FunctionCore.Input.Min
        entmax = FunctionCore.Input.Max
        outmin = FunctionCore.Output.Min
        outmax = FunctionCore.Output.Max

        'convert grid input points

        If ScalMode = ValtaRa.Constants.ScalabilityModes.Fixed Then
            'Convert fixed.
            ConvertPointGrid(calpo, True, False)

        End If

        If ScalType = ValtaRa.Constants.CalnPlanScales.RangeUnits Then

            If Role = ValtaRa.Constants.EntityRoles.Input Then
                calpo.ToSpan(entmin, entmax)

            ElseIf Role = ValtaRa.Constants.EntityRoles.Output Then
                calpo.ToSpan(outmin, outmax)

            End If

        ElseIf ScalType = ValtaRa.Constants.CalnPlanScales.PercentOfSpan Then

            If Role = ValtaRa.Constants.EntityRoles.Input Then
                calpo.ToPerCent(entmin, entmax)

            ElseIf Role = ValtaRa.Constants.EntityRoles.Output Then
                calpo.ToPerCent(outmin, outmax)

            End If

        End If

        Dim principalpointr As Integer = 0

        Dim principalpointorg As ValtaRa.Value = New ValtaRa.Value(0, 0, ValtaRa.Value.UseAwayFromZeroRounding)
        Dim i As Integer
        ' Example: for points 0, 50 and 100, the point 100 has the largest magnitude, and its
        ' Value, padded to five significant numbers, supplies the resolution used by every row.
        For i = 0 To points.Length - 1

            ' The comparison is strictly greater, so among points of equal magnitude the first one
            ' is kept.
            If Math.Abs(calpo.Item(i).Value.RawReading) > Math.Abs(principalpointorg.RawReading) Then
                principalpointorg = New ValtaRa.Value(CStr(calpo.Item(i).Value.RawReading), ValtaRa.Value.UseAwayFromZeroRounding)
                If principalpointorg.SignificantNumbers < 5 Then
                    principalpointorg.SignificantNumbers = 5
                End If
            End If

        Next

        principalpointr = principalpointorg.Resolution
        If principalpointr > 6 Then
            principalpointr = 4
        End If
        GridControl1.CurrentRowCount = calpo.Count
        ' Both loops index by the length of the input array, so the list built from it is expected
        ' to hold exactly that many points.
        For i = 0 To points.Length - 1
            Dim v As ValtaRa.Value = calpo.Item(i).Value
            v.Resolution = principalpointr
            ' The point is rebuilt from the old point and the re-resolved Value and written back
            ' into the list before its cells are read.
            calpo.Item(i) = New ValtaRa.CalnPoint(calpo.Item(i), v)
            colNr.Rows(i).Value = i + 1
            colValue.Rows(i).Value = calpo.Item(i).Value.ToString
            colPointResolution.Rows(i).Value = calpo.Item(i).Value.ToPrecisionString
            colMaxDevt.Rows(i).Value = "0"
        Next

    End Sub

#Region " Manage Points "

    ''' <summary>
    ''' Writes a list into the Nr, Value, Resolution and Max Deviation columns after harmonizing
    ''' resolutions. In wizard mode every point takes the resolution of the largest-magnitude point,
    ''' padded to five significant numbers. Otherwise the highest resolution in the list is found,
    ''' and only when it exceeds 6 are all points set to 4; in every other case each point keeps its
    ''' own resolution.
    ''' </summary>
    Private Sub CreatePoints(ByVal calnpoints As ValtaRa.CalnPointsList)
        Dim vals() As Double = calnpoints.ToArray
        GridControl1.CurrentRowCount = calnpoints.Count
        Dim resolution As Integer = 0
        Dim principalpointr As Integer = 0
        Dim principalpointorg As ValtaRa.Value = New ValtaRa.Value(0, 0, ValtaRa.Value.UseAwayFromZeroRounding)
        Dim toChange As Boolean
        Dim i As Integer
        For i = 0 To vals.Length - 1

            If ParentInWizardMode Then
                If Math.Abs(calnpoints.Item(i).Value.RawReading) > Math.Abs(principalpointorg.RawReading) Then
                    principalpointorg = New ValtaRa.Value(CStr(calnpoints.Item(i).Value.RawReading), ValtaRa.Value.UseAwayFromZeroRounding)
                    If principalpointorg.SignificantNumbers < 5 Then
                        principalpointorg.SignificantNumbers = 5
                    End If
                End If

            Else  'If not handling with debugger, the resolution changes and Reading is deformed.

                If calnpoints.Item(i).Value.Resolution > resolution Then
                    resolution = calnpoints.Item(i).Value.Resolution
                End If

            End If

        Next
        If ParentInWizardMode Then
            principalpointr = principalpointorg.Resolution
        Else
            If resolution > 6 Then
                toChange = True
                principalpointr = 4
            Else
                toChange = False
            End If

        End If

        ' Example outside wizard mode: resolutions 2, 3 and 8 give a maximum of 8, so all three
        ' rows show resolution 4; resolutions 2 and 3 leave each row unchanged.
        For i = 0 To vals.Length - 1
            Dim v As ValtaRa.Value = calnpoints.Item(i).Value
            If toChange = True Or ParentInWizardMode = True Then
                v.Resolution = principalpointr
            End If
            ' The rebuilt point is stored back into the list, so the caller's list also carries
            ' the new resolutions.
            calnpoints.Item(i) = New ValtaRa.CalnPoint(calnpoints.Item(i), v)
            colNr.Rows(i).Value = i + 1
            colValue.Rows(i).Value = calnpoints.Item(i).Value.ToString
            colPointResolution.Rows(i).Value = calnpoints.Item(i).Value.ToPrecisionString
            colMaxDevt.Rows(i).Value = calnpoints.Item(i).MaxDeviation.ToString
        Next

    End Sub

    ''' <summary>
    ''' Calls ToStd or ToSpan on the given list with the Input or Output range of FunctionCore,
    ''' stamps the current repeat type on every point and returns the same list object. toStd
    ''' chooses ToStd over ToSpan. AsOutputPressed swaps the role given by the Output box, so a
    ''' caller can convert with the range of the role that was active before the box changed.
    ''' </summary>
    Public Function ConvertPointGrid(ByVal calnpoints As ValtaRa.CalnPointsList, ByVal toStd As Boolean, ByVal AsOutputPressed As Boolean) As ValtaRa.CalnPointsList

        Dim entmax As Double
        Dim entmin As Double
        Dim outmax As Double
        Dim outmin As Double
        Dim ScalMode As ValtaRa.Constants.ScalabilityModes
        Dim ScalType As ValtaRa.Constants.CalnPlanScales
        Dim Role As ValtaRa.Constants.EntityRoles


        If chkFixed.Checked Then
            ScalMode = ValtaRa.Constants.ScalabilityModes.Fixed

        ElseIf Not chkFixed.Checked Then
            ScalMode = ValtaRa.Constants.ScalabilityModes.Scalable

        End If

        ScalType = ValtaRa.Constants.CalnPlanScales.RangeUnits

        If chkOutput.Checked = True Then
            Role = ValtaRa.Constants.EntityRoles.Output

        Else

            Role = ValtaRa.Constants.EntityRoles.Input

        End If


        entmin = Me.FunctionCore.Input.Min
        entmax = Me.FunctionCore.Input.Max
        outmin = Me.FunctionCore.Output.Min
        outmax = Me.FunctionCore.Output.Max

        If ScalType = ValtaRa.Constants.CalnPlanScales.RangeUnits Then

            ' chkOutput_CheckedChanged passes True here because the box already shows the new role
            ' by the time that handler runs.
            If AsOutputPressed Then
                If Role = ValtaRa.Constants.EntityRoles.Output Then
                    Role = ValtaRa.Constants.EntityRoles.Input
                Else
                    Role = ValtaRa.Constants.EntityRoles.Output
                End If
            End If


            If Role = ValtaRa.Constants.EntityRoles.Input Then
                If toStd Then
                    calnpoints.ToStd(entmin, entmax)
                Else
                    calnpoints.ToSpan(entmin, entmax)
                End If

            ElseIf Role = ValtaRa.Constants.EntityRoles.Output Then
                If toStd Then
                    calnpoints.ToStd(outmin, outmax)
                Else
                    calnpoints.ToSpan(outmin, outmax)
                End If


            End If

        ElseIf ScalType = ValtaRa.Constants.CalnPlanScales.PercentOfSpan Then


            If Role = ValtaRa.Constants.EntityRoles.Input Then
                calnpoints.ToPerCent(entmin, entmax)

            ElseIf Role = ValtaRa.Constants.EntityRoles.Output Then
                calnpoints.ToPerCent(outmin, outmax)

            End If

        End If
        ' Every returned point carries the view's repeat type; ReadCalPointGrid sets it in the
        ' same way.
        For Each obj As ValtaRa.CalnPoint In calnpoints
            obj.RepeatType = Me.BxRepeatType
        Next

        Return calnpoints

    End Function
#End Region

#Region " Event Handler "

    ''' <summary>
    ''' Lets the Instruction column take up the spare width so the columns fill the grid. Example:
    ''' in a 500-wide grid whose columns total 420, Instruction grows by 78; a narrower grid shrinks
    ''' it the same way.
    ''' </summary>
    Private Sub GridControl1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridControl1.SizeChanged

        ' SizeChanged can fire during InitializeComponent, before the constructor has created the
        ' columns.
        If Not Me.colInstruction Is Nothing Then
            With Me.colInstruction
                .Width = .Width + (GridControl1.Size.Width - GridControl1.Columns.TotalWidth) - 2
            End With
        End If

    End Sub
#Region "cmbPointPlan"
    ''' <summary>
    ''' Remembers the selection on focus so that a cancelled Customized dialog can restore it.
    ''' </summary>
    Private Sub cboPoints_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPoints.Enter

        previousSelectedPoints = cboPoints.SelectedItem

    End Sub

    Private previousSelectedPoints As Object
    Private Sub cboPoints_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cboPoints.SelectionChangeCommitted


        cboPointChanged(True)

        ' The selection is stored again after each commit, so the next cancel returns to the
        ' latest confirmed choice rather than the one from focus.
        previousSelectedPoints = cboPoints.SelectedItem

    End Sub

    ''' <summary>
    ''' Applies the combo choice. A preset is drawn at once. The Customized entry opens the
    ''' generator dialog: on OK its points are drawn, and on cancel the previous item is restored.
    ''' Any other item only resizes the grid. bRunReCreateLayout is handed on to setGridHeight.
    ''' </summary>
    Private Sub cboPointChanged(ByVal bRunReCreateLayout As Boolean)
        If TypeOf cboPoints.SelectedItem Is CalPointSet Then

            GridControl1.ClearData()

            CreatePointsFromCombo(CType(cboPoints.SelectedItem, CalPointSet).Points)

        ElseIf cboPoints.SelectedItem Is strCustomized Then
            Dim fCP As New CalPointsGenerator
            Dim frmCP As New frmShowView(fCP, LangMan.GetFormText("CalPoints1", "Calibration Points", LangMan.ReturnTextTypes.Normal))
            If frmCP.ShowDialog(Me) = DialogResult.OK Then
                GridControl1.ClearData()
                ' The value passed to GetPoints depends on the repeat type: 0.5 for eccentricity
                ' and repeatability, 0.001 for minimum weight, and the default otherwise.
                If BxRepeatType = ValtaRa.Constants.RepeatTypes.Eccentricity Or BxRepeatType = ValtaRa.Constants.RepeatTypes.Repeatability Then
                    CreatePointsFromCombo(fCP.GetPoints(0.5))
                ElseIf BxRepeatType = ValtaRa.Constants.RepeatTypes.MinimumWeight Then
                    CreatePointsFromCombo(fCP.GetPoints(0.001))
                Else
                    CreatePointsFromCombo(fCP.GetPoints)
                End If
                ' The Customized entry is set again as the shown selection after the grid has been
                ' refilled.
                cboPoints.SelectedItem = strCustomized

            Else
                cboPoints.SelectedItem = previousSelectedPoints
            End If
        End If

        setGridHeight(bRunReCreateLayout)

    End Sub

    ''' <summary>
    ''' Re-expresses the grid when the user switches between input and output. The current rows are
    ''' converted to standardized form with the range of the previous role through the role swap,
    ''' then to span form with the range of the new role. They are then rebuilt with one shared
    ''' resolution from the largest-magnitude point, with values above 6 replaced by 4. The rebuilt
    ''' points carry only the raw reading and the resolution, and Instruction cells stay as they
    ''' are.
    ''' </summary>
    Private Sub chkOutput_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOutput.CheckedChanged
        ' CheckedChanged can fire before a FunctionCore is assigned, when there is no range to
        ' convert with.
        If Me._FunctionCore Is Nothing Then Exit Sub

        Dim i As Integer

        Dim calnpOrg As ValtaRa.CalnPointsList = ReadCalPointGrid()
        Dim calnpSpan As ValtaRa.CalnPointsList = New ValtaRa.CalnPointsList(Nothing, ValtaRa.Constants.CalPointsStd.SPANVALUES)
        Dim calnp As ValtaRa.CalnPointsList
        For i = 0 To calnpOrg.Count - 1
            calnpSpan.Add(calnpOrg.Item(i)) 'save in Span current value
        Next

        'Swtich according Output checkbox
        calnpOrg = ConvertPointGrid(calnpOrg, True, True) 'Convert
        ' The returned list is the same object as calnpOrg, so the span values are read from
        ' calnpOrg below.
        ConvertPointGrid(calnpOrg, False, False) ' Update Grid 

        calnp = New ValtaRa.CalnPointsList(Nothing, ValtaRa.Constants.CalPointsStd.SPANVALUES)
        Dim resolution As Integer = 0
        Dim principalpoint As ValtaRa.Value = New ValtaRa.Value(0, 0, ValtaRa.Value.UseAwayFromZeroRounding)
        For i = 0 To calnpOrg.Count - 1

            If Math.Abs(calnpOrg.Item(i).Value.RawReading) > Math.Abs(principalpoint.RawReading) Then
                principalpoint = New ValtaRa.Value(CStr(calnpOrg.Item(i).Value.RawReading), ValtaRa.Value.UseAwayFromZeroRounding)
                If principalpoint.SignificantNumbers < 5 Then
                    principalpoint.SignificantNumbers = 5
                End If
            End If

        Next
        resolution = principalpoint.Resolution
        If resolution > 6 Then
            resolution = 4
        End If

        For i = 0 To calnpOrg.Count - 1
            calnp.Add(New ValtaRa.CalnPoint(calnpOrg.Item(i).Value.RawReading, resolution))


        Next
        CreatePoints(calnp)


        GridControl1.CancelEdit()

        updateSpanUnit()


    End Sub
#End Region
    ''' <summary>
    ''' Sets the Value column caption to the localized Input or Output label with the unit in
    ''' brackets on a second line, such as Input Value over [bar]. When the unit for the current
    ''' role is Nothing, the caption is left unchanged.
    ''' </summary>
    Public Sub updateSpanUnit()
        'change unit label text

        If chkOutput.Checked Then
            If spanUnitOutput IsNot Nothing Then
                colValue.Caption = LangMan.GetuniversalText("Output_Value", "Output Value") & vbNewLine & "[" & spanUnitOutput & "]"
            End If

        Else
            If spanUnitInput IsNot Nothing Then
                colValue.Caption = LangMan.GetuniversalText("Input_Value", "Input Value") & vbNewLine & "[" & spanUnitInput & "]"
            End If

        End If

        GridControl1.Refresh()

    End Sub

    ''' <summary>
    ''' Turns every grid row into a span-valued point. A blank Value cell gives a NaN point, which
    ''' keeps the row positions. Otherwise the value is parsed through Value, and the resolution
    ''' comes from the text of the Resolution cell. A non-numeric deviation becomes 0, and each
    ''' point receives its remark and the current repeat type.
    ''' </summary>
    Public Function ReadCalPointGrid() As ValtaRa.CalnPointsList
        Dim calnp As ValtaRa.CalnPointsList = New ValtaRa.CalnPointsList(Nothing, ValtaRa.Constants.CalPointsStd.SPANVALUES)
        Dim o As Object
        Dim p As ValtaRa.CalnPoint

        Dim ientmax As Double = FunctionCore.Input.Min
        Dim ientmin As Double = FunctionCore.Input.Max
        Dim ioutmax As Double = FunctionCore.Output.Min
        Dim ioutmin As Double = FunctionCore.Output.Max

        For i As Integer = 0 To colValue.Rows.Count - 1


            If (colValue.Rows(i).Value IsNot Nothing AndAlso CStr(colValue.Rows(i).Value).Trim.Length > 0) Then
                p = New ValtaRa.CalnPoint( _
                (New ValtaRa.Value(CStr(colValue.Rows(i).Value), ValtaRa.Value.UseAwayFromZeroRounding)).ToDouble _
                , (New ValtaRa.Value(CStr(colPointResolution.Rows(i).Value), ValtaRa.Value.UseAwayFromZeroRounding)).Resolution)

            Else
                p = New ValtaRa.CalnPoint(Double.NaN)

            End If
            o = colMaxDevt.Rows(i).Value
            If IsNumeric(o) Then
                p.MaxDeviation = CDbl(o)
            Else
                p.MaxDeviation = 0
            End If
            p.Remark = CStr(colInstruction.Rows(i).Value)

            p.RepeatType = Me.BxRepeatType
            calnp.Add(p)
        Next
        Return calnp


    End Function

    ''' <summary>
    ''' Runs after each cell edit. The whole grid is read and standardized to refresh the combo
    ''' selection, and then the edited column is normalized. A new value recomputes its resolution
    ''' text, a new resolution reformats the value, and a deviation is applied to every row. A parse
    ''' error is shown in a message box and clears the value or resolution cell.
    ''' </summary>
    Private Sub GridControl1_ValidateEditEvent(ByVal sender As Object, ByVal e As NorroRio.ValidateEditEventArgs) Handles GridControl1.ValidateEditEvent

        Try
            Dim calnp As ValtaRa.CalnPointsList = ReadCalPointGrid()

            ' toStd is True so that the grid is compared with the preset fractions in
            ' SelectComboItem in standardized form.
            SelectComboItem(ConvertPointGrid(calnp, True, False))
            If e.Row.Column Is colValue Then
                If colValue.Rows(e.Row.Index).Value.ToString.Trim.Length > 0 Then

                    colPointResolution.Rows(e.Row.Index).Value = (New ValtaRa.Value(colValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding)).ToPrecisionString

                Else
                    colPointResolution.Rows(e.Row.Index).Value = ""
                End If
            ElseIf e.Row.Column Is colPointResolution Then
                If colValue.Rows(e.Row.Index).Value.ToString.Trim.Length > 0 Then
                    ' The value is reparsed and reformatted with the resolution read from the
                    ' edited cell; the resolution cell is then rewritten from the new value so
                    ' both cells agree.
                    colValue.Rows(e.Row.Index).Value = ValtaRa.Value.FormatByResolution(Double.Parse((New ValtaRa.Value(colValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding)).ToString), Integer.Parse((New ValtaRa.Value(colPointResolution.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding)).Resolution.ToString), ValtaRa.Value.UseAwayFromZeroRounding)
                    colPointResolution.Rows(e.Row.Index).Value = (New ValtaRa.Value(colValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding)).ToPrecisionString
                Else
                    colValue.Rows(e.Row.Index).Value = ""
                End If

            ElseIf e.Row.Column Is colMaxDevt Then

                If colMaxDevt.Rows(e.Row.Index).Value.ToString.Trim.Length > 0 Then
                    ' A deviation typed into one row is copied to all rows as a Double. Example:
                    ' entering 0.5 in row 3 of a five-row grid sets all five rows to 0.5.
                    Dim ack As Integer = e.Row.Index
                    Dim mdl As NorroRio.RowCollection.RowEnumerator = Me.colMaxDevt.Rows.GetEnumerator
                    While mdl.MoveNext
                        With mdl.Current
                            .Value = Double.Parse(colMaxDevt.Rows(e.Row.Index).Value.ToString)
                        End With
                    End While
                    colMaxDevt.Rows(ack).Value = Double.Parse(colMaxDevt.Rows(ack).Value.ToString)
                Else
                    ' An empty deviation cell becomes 0, and only in the edited row.
                    colMaxDevt.Rows(e.Row.Index).Value = 0
                End If
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Only value and resolution cells are cleared; a failing deviation entry stays as it
            ' was typed.
            If e.Row.Column Is colValue Then

                colValue.Rows(e.Row.Index).Value = ""
            ElseIf e.Row.Column Is colPointResolution Then

                colPointResolution.Rows(e.Row.Index).Value = ""
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Returns the same localized caption that is used as the Customized dialog title.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("CalPoints1", "Calibration Points", LangMan.ReturnTextTypes.Normal)
    End Function
#End Region

#Region " Construct View "

    ''' <summary>
    ''' Sizes the grid so that every row shows without scrolling, fits the view around it and then
    ''' asks the base view to recreate its layout. Example: 5 rows of height 20 with the 40-high
    ''' caption give 5*20+40+3 = 143.
    ''' </summary>
    Private Sub setGridHeight(ByVal bRunReCreateLayout As Boolean)
        GridControl1.Height = GridControl1.CurrentRowCount * GridControl1.RowHeight + GridControl1.CaptionHeight + 3
        Me.Height = GridControl1.Top + GridControl1.Height

        MyBase.BxReCreateLayout()
    End Sub
#End Region

#Region " Properties & Variables "

    Private _parentInWizardMode As Boolean
    ''' <summary>
    ''' Chooses how CreatePoints picks a common resolution: the largest-magnitude point in wizard
    ''' mode, or the highest resolution with a cap otherwise.
    ''' </summary>
    Friend Property ParentInWizardMode() As Boolean
        Get
            Return Me._parentInWizardMode
        End Get
        Set(ByVal Value As Boolean)
            Me._parentInWizardMode = Value
        End Set
    End Property

    Private _spanUnitInput As String
    ''' <summary>
    ''' Unit texts shown in the Value caption; they take effect only when updateSpanUnit runs, for
    ''' example from UpdateUIWithPointsList or chkOutput_CheckedChanged.
    ''' </summary>
    Public Property spanUnitInput() As String
        Get
            Return _spanUnitInput
        End Get
        Set(ByVal value As String)
            _spanUnitInput = value
        End Set
    End Property

    Private _spanUnitOutput As String
    Public Property spanUnitOutput() As String
        Get
            Return _spanUnitOutput
        End Get
        Set(ByVal value As String)
            _spanUnitOutput = value
        End Set
    End Property

    Private _RepeatType As ValtaRa.Constants.RepeatTypes = ValtaRa.Constants.RepeatTypes.Linearity
    ''' <summary>
    ''' Defaults to Linearity, but the combo is filled only when the setter runs, and each set
    ''' clears and rebuilds it. The value is copied onto the points from ConvertPointGrid and
    ''' ReadCalPointGrid, and it chooses the generator argument in cboPointChanged.
    ''' </summary>
    <System.ComponentModel.Description("The repeattype for the calpointsview."), System.ComponentModel.Browsable(True)>
    Public Property BxRepeatType() As ValtaRa.Constants.RepeatTypes
        Get
            Return Me._RepeatType
        End Get
        Set(ByVal value As ValtaRa.Constants.RepeatTypes)
            Me._RepeatType = value
            AddItemsToCombo()

        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the preset list for the current repeat type and toggles the controls tied to it.
    ''' Each of the four branches ends with the Customized entry, so its index equals the number of
    ''' presets; any other repeat type leaves the combo empty. The eccentricity picture is hidden
    ''' and flattened first and is shown again only for Eccentricity.
    ''' </summary>
    Private Sub AddItemsToCombo()
        picEccentricity.Visible = False
        picEccentricity.Height = 1
        cboPoints.Items.Clear()
        ' The input/output and fixed switches apply only to Linearity tests and are hidden for the
        ' repeatability types.
        If Me.BxRepeatType = ValtaRa.Constants.RepeatTypes.Linearity Then
            chkOutput.Visible = True
            chkFixed.Visible = True
        Else
            chkOutput.Visible = False
            chkFixed.Visible = False

        End If
        ' Linearity presets are fractions of span: ascending, descending, up then down, and
        ' up-down with an extra 1.05 point above full scale. For example, 3 Up-Down + 1 is 0, 0.5,
        ' 1, 1.05, 1, 0.5, 0.
        If Me.BxRepeatType = ValtaRa.Constants.RepeatTypes.Linearity Then
            cboPoints.Items.Add(New CalPointSet("3 " & Me.langUp, New Double() {0.0, 0.5, 1.0}))
            cboPoints.Items.Add(New CalPointSet("5 " & Me.langUp, New Double() {0.0, 0.25, 0.5, 0.75, 1.0}))
            cboPoints.Items.Add(New CalPointSet("6 " & Me.langUp, New Double() {0.0, 0.2, 0.4, 0.6, 0.8, 1.0}))
            cboPoints.Items.Add(New CalPointSet("7 " & Me.langUp, New Double() {0.0, 0.1, 0.25, 0.5, 0.75, 0.9, 1.0}))
            cboPoints.Items.Add(New CalPointSet("11 " & Me.langUp, New Double() {0.0, 0.1, 0.2, 0.3, 0.4, 0.5, 0.6, 0.7, 0.8, 0.9, 1.0}))
            cboPoints.Items.Add(New CalPointSet("3 " & Me.langDown, New Double() {1, 0.5, 0.0}))
            cboPoints.Items.Add(New CalPointSet("5 " & Me.langDown, New Double() {1, 0.75, 0.5, 0.25, 0.0}))
            cboPoints.Items.Add(New CalPointSet("6 " & Me.langDown, New Double() {1, 0.8, 0.6, 0.4, 0.2, 0.0}))
            cboPoints.Items.Add(New CalPointSet("7 " & Me.langDown, New Double() {1, 0.9, 0.75, 0.5, 0.25, 0.1, 0.0}))
            cboPoints.Items.Add(New CalPointSet("11 " & Me.langDown, New Double() {1, 0.9, 0.8, 0.7, 0.6, 0.5, 0.4, 0.3, 0.2, 0.1, 0.0}))
            cboPoints.Items.Add(New CalPointSet("3 " & Me.langUp & "-" & Me.langDown, New Double() {0.0, 0.5, 1, 0.5, 0.0}))
            cboPoints.Items.Add(New CalPointSet("5 " & Me.langUp & "-" & Me.langDown, New Double() {0.0, 0.25, 0.5, 0.75, 1, 0.75, 0.5, 0.25, 0.0}))
            cboPoints.Items.Add(New CalPointSet("6 " & Me.langUp & "-" & Me.langDown, New Double() {0.0, 0.2, 0.4, 0.6, 0.8, 1, 0.8, 0.6, 0.4, 0.2, 0.0}))
            cboPoints.Items.Add(New CalPointSet("7 " & Me.langUp & "-" & Me.langDown, New Double() {0.0, 0.1, 0.25, 0.5, 0.75, 0.9, 1, 0.9, 0.75, 0.5, 0.25, 0.1, 0.0}))
            cboPoints.Items.Add(New CalPointSet("11 " & Me.langUp & "-" & Me.langDown, New Double() {0.0, 0.1, 0.2, 0.3, 0.4, 0.5, 0.6, 0.7, 0.8, 0.9, 1, 0.9, 0.8, 0.7, 0.6, 0.5, 0.4, 0.3, 0.2, 0.1, 0.0}))
            cboPoints.Items.Add(New CalPointSet("3 " & Me.langUp & "-" & Me.langDown & " + 1", New Double() {0.0, 0.5, 1, 1.05, 1, 0.5, 0.0}))
            cboPoints.Items.Add(New CalPointSet("5 " & Me.langUp & "-" & Me.langDown & " + 1", New Double() {0.0, 0.25, 0.5, 0.75, 1, 1.05, 1, 0.75, 0.5, 0.25, 0.0}))
            cboPoints.Items.Add(New CalPointSet("6 " & Me.langUp & "-" & Me.langDown & " + 1", New Double() {0.0, 0.2, 0.4, 0.6, 0.8, 1, 1.05, 1, 0.8, 0.6, 0.4, 0.2, 0.0}))
            cboPoints.Items.Add(New CalPointSet("7 " & Me.langUp & "-" & Me.langDown & " + 1", New Double() {0.0, 0.1, 0.25, 0.5, 0.75, 0.9, 1, 1.05, 1, 0.9, 0.75, 0.5, 0.25, 0.1, 0.0}))
            cboPoints.Items.Add(New CalPointSet("11 " & Me.langUp & "-" & Me.langDown & " + 1", New Double() {0.0, 0.1, 0.2, 0.3, 0.4, 0.5, 0.6, 0.7, 0.8, 0.9, 1, 1.05, 1, 0.9, 0.8, 0.7, 0.6, 0.5, 0.4, 0.3, 0.2, 0.1, 0.0}))

            strCustomized = LangMan.GetuniversalText("Customized", "Customized")
            cboPoints.Items.Add(strCustomized)


        ElseIf Me.BxRepeatType = ValtaRa.Constants.RepeatTypes.Eccentricity Then
            picEccentricity.Visible = True
            picEccentricity.Height = 176
            ' Narrows the grid by the picture width plus a gap of 10 so that the picture fits
            ' beside it.
            GridControl1.Width = GridControl1.Width - picEccentricity.Width - 10
            ' Eccentricity presets repeat the single fraction 0.3 and differ only in count; the
            ' five entries match the five image indexes used in cboPoints_SelectedIndexChanged.
            cboPoints.Items.Add(New CalPointSet("3", New Double() {0.3, 0.3, 0.3}))
            cboPoints.Items.Add(New CalPointSet("4", New Double() {0.3, 0.3, 0.3, 0.3}))
            cboPoints.Items.Add(New CalPointSet("5", New Double() {0.3, 0.3, 0.3, 0.3, 0.3}))
            cboPoints.Items.Add(New CalPointSet("8", New Double() {0.3, 0.3, 0.3, 0.3, 0.3, 0.3, 0.3, 0.3}))
            cboPoints.Items.Add(New CalPointSet("10", New Double() {0.3, 0.3, 0.3, 0.3, 0.3, 0.3, 0.3, 0.3, 0.3, 0.3}))

            strCustomized = LangMan.GetuniversalText("Customized", "Customized")
            cboPoints.Items.Add(strCustomized)

        ElseIf Me.BxRepeatType = ValtaRa.Constants.RepeatTypes.MinimumWeight Then
            ' Minimum weight presets use ten equal points at 0.1, 1 or 5 percent of span, as their
            ' names state.
            cboPoints.Items.Add(New CalPointSet("10 - 0.1%", New Double() {0.001, 0.001, 0.001, 0.001, 0.001, 0.001, 0.001, 0.001, 0.001, 0.001}))
            cboPoints.Items.Add(New CalPointSet("10 - 1%", New Double() {0.01, 0.01, 0.01, 0.01, 0.01, 0.01, 0.01, 0.01, 0.01, 0.01}))
            cboPoints.Items.Add(New CalPointSet("10 - 5%", New Double() {0.05, 0.05, 0.05, 0.05, 0.05, 0.05, 0.05, 0.05, 0.05, 0.05}))

            strCustomized = LangMan.GetuniversalText("Customized", "Customized")
            cboPoints.Items.Add(strCustomized)

        ElseIf Me.BxRepeatType = ValtaRa.Constants.RepeatTypes.Repeatability Then
            ' Repeatability presets repeat 0.5, or split the points between 0.2 and 0.8 for the 3
            ' + 3 and 6 + 6 entries.
            cboPoints.Items.Add(New CalPointSet("3", New Double() {0.5, 0.5, 0.5}))
            cboPoints.Items.Add(New CalPointSet("5", New Double() {0.5, 0.5, 0.5, 0.5, 0.5}))
            cboPoints.Items.Add(New CalPointSet("3 + 3", New Double() {0.2, 0.2, 0.2, 0.8, 0.8, 0.8}))
            cboPoints.Items.Add(New CalPointSet("10", New Double() {0.5, 0.5, 0.5, 0.5, 0.5, 0.5, 0.5, 0.5, 0.5, 0.5}))
            cboPoints.Items.Add(New CalPointSet("6 + 6", New Double() {0.2, 0.2, 0.2, 0.2, 0.2, 0.2, 0.8, 0.8, 0.8, 0.8, 0.8, 0.8}))

            strCustomized = LangMan.GetuniversalText("Customized", "Customized")
            cboPoints.Items.Add(strCustomized)

        End If
    End Sub


    ''' <summary>
    ''' Combo item holding a display name and its fractions. ToString supplies the combo text, and
    ''' Equals lets SelectComboItem match the item against a plain Double array.
    ''' </summary>
    Private Class CalPointSet
        Private _sName As String
        Private _points() As Double


        Public Sub New(ByVal sName As String, ByVal points() As Double)
            _sName = sName
            Me._points = points
        End Sub

        Public ReadOnly Property Points() As Double()
            Get
                Return _points
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Me._sName
        End Function

        ''' <summary>
        ''' Arrays are compared element by element with exact equality, so the lengths must match
        ''' and 0.5 differs from 0.50000001. Another CalPointSet is compared with the base reference
        ''' equality, and anything else is unequal.
        ''' </summary>
        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is Double() Then
                Dim dobjArr() As Double = CType(obj, Double())
                If _points.Length = dobjArr.Length Then
                    For Ix As Integer = 0 To dobjArr.Length - 1
                        If dobjArr(Ix) <> _points(Ix) Then Return False
                    Next
                    Return True
                End If

            ElseIf TypeOf obj Is CalPointSet Then
                Return MyBase.Equals(obj)
            End If

            Return False
        End Function
    End Class

    ''' <summary>
    ''' Shows the eccentricity picture. The five presets sit at indexes 0 to 4 and use the image
    ''' with the same index. Customized, at index 5, picks the image from the current row count 3,
    ''' 4, 5, 8 or 10 and clears the picture for any other count. Other repeat types are ignored.
    ''' </summary>
    Private Sub cboPoints_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPoints.SelectedIndexChanged
        If Me.BxRepeatType = ValtaRa.Constants.RepeatTypes.Eccentricity Then
            If cboPoints.SelectedIndex > 4 Then
                If Me.GridControl1.CurrentRowCount = 3 Then
                    Me.picEccentricity.Image = Me.ImageList1.Images(0)
                ElseIf Me.GridControl1.CurrentRowCount = 4 Then
                    Me.picEccentricity.Image = Me.ImageList1.Images(1)
                ElseIf Me.GridControl1.CurrentRowCount = 5 Then
                    Me.picEccentricity.Image = Me.ImageList1.Images(2)
                ElseIf Me.GridControl1.CurrentRowCount = 8 Then
                    Me.picEccentricity.Image = Me.ImageList1.Images(3)
                ElseIf Me.GridControl1.CurrentRowCount = 10 Then
                    Me.picEccentricity.Image = Me.ImageList1.Images(4)
                Else
                    Me.picEccentricity.Image = Nothing
                End If

            Else
                If Me.cboPoints.SelectedIndex >= 0 Then
                    If Me.ImageList1.Images IsNot Nothing AndAlso Me.cboPoints.SelectedIndex <= Me.ImageList1.Images.Count Then
                        Me.picEccentricity.Image = Me.ImageList1.Images(cboPoints.SelectedIndex)
                    End If
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Only Repeatability is supported. It needs at least 10 points, all with the same
    ''' reading as the first, and each inside [Min + 5% of span, Max]. Example: input 0..200 allows
    ''' 10..200. Blank rows still count toward the ten.
    ''' </summary>
    Public Function ValidateUSP41TestPoints() As Boolean
        Dim retVal As Boolean = True

        If Me.BxRepeatType = ValtaRa.Constants.RepeatTypes.Repeatability Then

            Dim calnpList As ValtaRa.CalnPointsList = ReadCalPointGrid()

            ' -> At least 10 load points

            Dim Scale As Double
            If calnpList.Count < 10 Then
                retVal = False

            Else
                If Me._FunctionCore.Input IsNot Nothing Then
                    Scale = Me._FunctionCore.Input.Max - Me._FunctionCore.Input.Min
                End If
                Dim bfirst As Boolean = True
                Dim cp1 As New ValtaRa.Value(0, ValtaRa.Value.UseAwayFromZeroRounding)
                ' The first point sets the reference reading, and every later point must equal it
                ' exactly. Every point, including the first, is checked against the range, and the
                ' loop stops at the first failure.
                For Each cp2 As ValtaRa.CalnPoint In calnpList
                    If bfirst Then
                        cp1 = cp2.Value
                        bfirst = False
                    ElseIf cp2.Value.Reading <> cp1.Reading Then
                        retVal = False
                        Exit For
                    End If

                    If cp2.Value.Reading > Me._FunctionCore.Input.Max Or cp2.Value.Reading < Me._FunctionCore.Input.Min + Scale * 0.05 Then
                        retVal = False
                        Exit For
                    End If
                Next
            End If

            Return retVal


        Else
            ' Other repeat types raise an exception instead of returning False, so callers check
            ' the repeat type first.
            Throw New ApplicationException(LangMan.GetDialogText("ValidateUSP41TestPoints_message", "ValidateUSP41TestPoints supported only on Repeatability tests."))
        End If
    End Function

    ''' <summary>
    ''' A double click on a truncated cell passes the row's text to DtHelpers.OpenNotepadWithText.
    ''' </summary>
    Private Sub GridControl1_LongTextDoubleClickedEvent(ByVal sender As Object, ByVal e As NorroRio.GridEventArgs) Handles GridControl1.LongTextDoubleClickedEvent
        RenmeNia.DtHelpers.OpenNotepadWithText(e.Row.ToString)
    End Sub
#End Region

End Class
