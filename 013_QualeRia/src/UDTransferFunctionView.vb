' A grid view for entering user-defined transfer function points, where each row pairs an input
' value and its resolution with an output value and its resolution. UpdateUIWithPointsList writes
' the shared _UserTransferFunctionPoints list into the grid. Cell edits are normalised in
' ValidateEditEvent and then read back into that same list by RecreateUserDefinedPoints, which
' also compares it with the snapshot taken in BeginEdit to set the edited flag. IsValidPoints
' rebuilds the list, sorts it in place along the direction of the FunctionCore input range, and
' checks the end points and the output order. FunctionCore must be set before validation, and the
' list must be assigned before Points, because the Points setter redraws from the list.
Option Explicit On
Option Strict On
Imports System.Windows.Forms
Imports TalbedexLang

Partial Public Class UDTransferFunctionView

    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' The constructor creates these columns, and the order passed to AddRange there fixes their
    ''' left-to-right order in the grid.
    ''' </summary>
    Private WithEvents colNr As NorroRio.Column
    Private WithEvents colValue As NorroRio.Column
    Private WithEvents colPointResolution As NorroRio.Column
    Private WithEvents colOutputValue As NorroRio.Column
    Private WithEvents colOutputPointResolution As NorroRio.Column

    ''' <summary>
    ''' A named array of doubles; ToString returns only the name.
    ''' </summary>
    Private Class CalPointSet
        Private _sName As String
        Private _points() As Double
        Public Sub New(ByVal sName As String, ByVal points() As Double)
            _sName = sName
            _points = points
        End Sub
        Public ReadOnly Property Points() As Double()
            Get
                Return _points
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return _sName
        End Function

        ''' <summary>
        ''' Against a Double() the arrays are compared element by element, so {1,2} equals {1,2} but
        ''' not {1,2,3}. Against another CalPointSet the base comparison applies, and any other type
        ''' gives False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim i As Integer
            If TypeOf obj Is Double() Then
                Dim d() As Double = CType(obj, Double())
                If _points.Length = d.Length Then
                    For i = 0 To d.Length - 1
                        If d(i) <> _points(i) Then Return False
                    Next
                    Return True
                End If
            ElseIf TypeOf obj Is CalPointSet Then
                ' The base Object comparison is by reference, so two separate instances holding
                ' the same points are unequal.
                Return MyBase.Equals(obj)
            End If
            Return False
        End Function
    End Class

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' InitializeComponent has already run, so the grid exists before these columns are built
        ' and added. Captions come from LangMan with the second argument as fallback text, and
        ' both resolution columns share the "Resolution" key.
        colNr = New NorroRio.Column(LangMan.GetuniversalText("Nr", "Nr."), 24)
        colNr.ReadOnly = True
        colNr.BackColor = Color.WhiteSmoke
        colValue = New NorroRio.Column(LangMan.GetuniversalText("Value", "Value"), 80)
        colPointResolution = New NorroRio.Column(LangMan.GetuniversalText("Resolution", "Resolution"), 80)
        colOutputValue = New NorroRio.Column(LangMan.GetuniversalText("Output_Value", "Output Value"), 80)
        colOutputPointResolution = New NorroRio.Column(LangMan.GetuniversalText("Resolution", "Resolution"), 80)

        ' BeginUpdate and EndUpdate bracket the setup. A caption height of 40 leaves room for the
        ' two-line captions that updateSpanUnit builds with CrLf.
        With GridControl1
            .BeginUpdate()
            .CurrentRowCount = 1
            .CaptionHeight = 40

            .Columns.AddRange(New NorroRio.Column() { _
                                    colNr, colValue, colPointResolution, colOutputValue, _
                                    colOutputPointResolution})
            .EndUpdate()
        End With
    End Sub

    Private _FunctionCore As ValleRo.BxData.FunctionCore
    Public Property FunctionCore() As ValleRo.BxData.FunctionCore
        Get
            Return _FunctionCore
        End Get
        Set(ByVal Value As ValleRo.BxData.FunctionCore)
            _FunctionCore = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds ResultPointXmtr items and stays Nothing until it is assigned or UpdateUIWithPointsList
    ''' fills it with ten blank points. Hidden from designer serialization because it is runtime
    ''' data.
    ''' </summary>
    Private _UserTransferFunctionPoints As ArrayList = Nothing
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property UserTransferFunctionPoints() As ArrayList
        Get
            Return _UserTransferFunctionPoints
        End Get
        Set(ByVal Value As ArrayList)
            _UserTransferFunctionPoints = Value
        End Set
    End Property

    Private _Points As ValtaRa.CalnPointsList
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Points() As ValtaRa.CalnPointsList
        Get
            Return _Points
        End Get
        Set(ByVal Value As ValtaRa.CalnPointsList)
            ' The grid is redrawn right away, but UpdateUIWithPointsList renders
            ' _UserTransferFunctionPoints rather than this value.
            _Points = Value
            UpdateUIWithPointsList()
        End Set
    End Property

    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        ' A new item starts with the grid editable.
        GridControl1.EditingEnabled = True
    End Sub

    ''' <summary>
    ''' New ArrayList(collection) copies only references, so the snapshot holds the same point
    ''' objects. Nothing means no snapshot, which is also the case when the list was empty at
    ''' BeginEdit.
    ''' </summary>
    Private _orgPoints As ArrayList = Nothing
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        GridControl1.EditingEnabled = True
        If (Not _UserTransferFunctionPoints Is Nothing) AndAlso (_UserTransferFunctionPoints.Count > 0) Then
            _orgPoints = New ArrayList(_UserTransferFunctionPoints)
        Else
            _orgPoints = Nothing
        End If
    End Sub
    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        ' Cancel and End both only lock the grid; the point list keeps whatever the last rebuild
        ' produced.
        GridControl1.EditingEnabled = False
    End Sub
    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        GridControl1.EditingEnabled = False
    End Sub

    ''' <summary>
    ''' Cleared at the start of every rebuild, so it reflects only the latest comparison with the
    ''' BeginEdit snapshot.
    ''' </summary>
    Private _UserDefinedEdited As Boolean = False
    Public Function UserDefinedEdited() As Boolean
        Return _UserDefinedEdited
    End Function
    ''' <summary>
    ''' Rebuilds the point list from the grid rows in grid order. Rows with an empty input or output
    ''' cell are skipped, and the first row with a given input value wins, so inputs 4→0 and 4→5
    ''' keep only 4→0. The existing ArrayList is cleared and refilled rather than replaced, so
    ''' holders of the reference see the new contents. With no grid rows, the list and the flag stay
    ''' as they were.
    ''' </summary>
    Private Sub RecreateUserDefinedPoints()
        _UserDefinedEdited = False
        If colValue.Rows.Count > 0 Then
            If _UserTransferFunctionPoints Is Nothing Then
                _UserTransferFunctionPoints = New ArrayList()
            Else
                _UserTransferFunctionPoints.Clear()
            End If

            Dim newUDFP As ValtaRa.ResultPointXmtr
            Dim i As Integer
            For i = 0 To colValue.Rows.Count - 1
                If Not colValue.Rows(i).Value Is Nothing AndAlso _
                    Not colOutputValue.Rows(i).Value Is Nothing Then
                    If colValue.Rows(i).Value.ToString.Trim.Length > 0 AndAlso _
                        colOutputValue.Rows(i).Value.ToString.Trim.Length > 0 Then
                        Dim exists As Boolean = False
                        ' Duplicate test: the typed input, parsed to a double, is compared with
                        ' the RawReading of each point already added.
                        For Each newUDFP In _UserTransferFunctionPoints
                            If New ValtaRa.Value(CStr(Me.colValue.Rows(i).Value), ValtaRa.Value.UseAwayFromZeroRounding).ToDouble = newUDFP.InputVar.Value.RawReading Then
                                exists = True
                                Exit For
                            End If
                        Next

                        If Not exists Then
                            newUDFP = New ValtaRa.ResultPointXmtr()
                            newUDFP.InputVar = New ValtaRa.Variable()
                            newUDFP.OutputVar = New ValtaRa.Variable()

                            ' The number comes from the value cell and the resolution from the
                            ' matching resolution cell, both parsed with away-from-zero rounding.
                            newUDFP.InputVar.Value = New ValtaRa.Value( _
                                                        New ValtaRa.Value(CStr(Me.colValue.Rows(i).Value), ValtaRa.Value.UseAwayFromZeroRounding).ToDouble, _
                                                        New ValtaRa.Value(CStr(Me.colPointResolution.Rows(i).Value), ValtaRa.Value.UseAwayFromZeroRounding).Resolution, _
                                                        ValtaRa.Value.UseAwayFromZeroRounding)
                            newUDFP.OutputVar.Value = New ValtaRa.Value( _
                                                        New ValtaRa.Value(CStr(Me.colOutputValue.Rows(i).Value), ValtaRa.Value.UseAwayFromZeroRounding).ToDouble, _
                                                        New ValtaRa.Value(CStr(Me.colOutputPointResolution.Rows(i).Value), ValtaRa.Value.UseAwayFromZeroRounding).Resolution, _
                                                        ValtaRa.Value.UseAwayFromZeroRounding)
                            _UserTransferFunctionPoints.Add(newUDFP)
                        End If
                    End If
                End If
            Next

            ' Any change in the number of points against the snapshot from BeginEdit counts
            ' as an edit. With no snapshot, any point now present counts as one. With no
            ' snapshot and no points, nothing is edited.
            If ((Not _orgPoints Is Nothing) AndAlso (Not _UserTransferFunctionPoints Is Nothing) AndAlso _
                 (_orgPoints.Count <> _UserTransferFunctionPoints.Count)) Or _
                ((_orgPoints Is Nothing) AndAlso (Not _UserTransferFunctionPoints Is Nothing) AndAlso (_UserTransferFunctionPoints.Count <> 0)) Or _
                ((Not _orgPoints Is Nothing) AndAlso (_orgPoints.Count <> 0) AndAlso (_UserTransferFunctionPoints Is Nothing)) Then
                _UserDefinedEdited = True
            Else
                'get array index of edited value
                If (Not _orgPoints Is Nothing) AndAlso (Not _UserTransferFunctionPoints Is Nothing) Then
                    For i = 0 To (_UserTransferFunctionPoints.Count - 1)
                        If _orgPoints.Count >= i Then
                            If CType(UserTransferFunctionPoints.Item(i), ValtaRa.ResultPointXmtr).InputVar.Value.Equals(DirectCast(_orgPoints.Item(i), ValtaRa.ResultPointXmtr).InputVar.Value) = False Or _
                            CType(UserTransferFunctionPoints.Item(i), ValtaRa.ResultPointXmtr).OutputVar.Value.Equals(DirectCast(_orgPoints.Item(i), ValtaRa.ResultPointXmtr).OutputVar.Value) = False Or _
                            CType(UserTransferFunctionPoints.Item(i), ValtaRa.ResultPointXmtr).InputVar.Value.Resolution.Equals(DirectCast(_orgPoints.Item(i), ValtaRa.ResultPointXmtr).InputVar.Value.Resolution) = False Or _
                            CType(UserTransferFunctionPoints.Item(i), ValtaRa.ResultPointXmtr).OutputVar.Value.Resolution.Equals(DirectCast(_orgPoints.Item(i), ValtaRa.ResultPointXmtr).OutputVar.Value.Resolution) = False Then
                                _UserDefinedEdited = True
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds first so that grid edits are included. The list is the stored property object, so
    ''' the sort below reorders the stored points too. A range with Min &gt; Max makes that axis
    ''' descending.
    ''' </summary>
    Public Function IsValidPoints() As Boolean
        RecreateUserDefinedPoints()

        Dim list As ArrayList = UserTransferFunctionPoints
        Dim inputAscending As Boolean = True
        Dim outputAscending As Boolean = True

        If FunctionCore.Input.Min > FunctionCore.Input.Max Then
            inputAscending = False
        End If

        If FunctionCore.Output.Min > FunctionCore.Output.Max Then
            outputAscending = False
        End If

        'order the array
        Dim j As Integer = 0
        Dim finisch As Boolean = False
        ' Each pass swaps the first adjacent pair that is out of order and then starts again. For
        ' ascending readings 10,0,5 this gives 0,10,5, then 0,5,10, then a pass with no swap ends
        ' the loop. Equal readings are never swapped.
        Do Until finisch
            finisch = True
            For j = 1 To (list.Count - 1)
                If (inputAscending AndAlso CType(list(j), ValtaRa.ResultPointXmtr).InputVar.Value.Reading < CType(list(j - 1), ValtaRa.ResultPointXmtr).InputVar.Value.Reading) _
                    OrElse (Not inputAscending AndAlso CType(list(j), ValtaRa.ResultPointXmtr).InputVar.Value.Reading > CType(list(j - 1), ValtaRa.ResultPointXmtr).InputVar.Value.Reading) Then
                    Dim variable As Object = CType(list(j), ValtaRa.ResultPointXmtr)
                    list(j) = CType(list(j - 1), ValtaRa.ResultPointXmtr)
                    list(j - 1) = CType(variable, ValtaRa.ResultPointXmtr)
                    finisch = False
                    Exit For
                End If
            Next
        Loop

        ' The first point must equal Min exactly on both axes, and the last must reach Max or go
        ' beyond it in the range direction. For an input range of 0..100, a last input of 90 fails
        ' while 100 or 110 passes. For 100..0, the last input must be at most 0.
        If list.Count > 0 Then
            If CType(list(0), ValtaRa.ResultPointXmtr).InputVar.Value.Reading <> FunctionCore.Input.Min Then
                Return False
            End If
            If CType(list(0), ValtaRa.ResultPointXmtr).OutputVar.Value.Reading <> FunctionCore.Output.Min Then
                Return False
            End If

            If ((inputAscending AndAlso CType(list(list.Count - 1), ValtaRa.ResultPointXmtr).InputVar.Value.Reading < FunctionCore.Input.Max) OrElse _
                (Not inputAscending AndAlso CType(list(list.Count - 1), ValtaRa.ResultPointXmtr).InputVar.Value.Reading > FunctionCore.Input.Max)) Then
                Return False
            End If

            If ((outputAscending AndAlso CType(list(list.Count - 1), ValtaRa.ResultPointXmtr).OutputVar.Value.Reading < FunctionCore.Output.Max) OrElse _
                (Not outputAscending AndAlso CType(list(list.Count - 1), ValtaRa.ResultPointXmtr).OutputVar.Value.Reading > FunctionCore.Output.Max)) Then
                Return False
            End If
        ElseIf list.Count = 0 Then
            ' An empty list is never valid.
            Return False
        End If

        Dim valid As Boolean = False
        Dim reverted As Boolean = False
        ' Outputs are checked in the output range's own direction, which can differ from the input
        ' direction. Equal neighbours are allowed. Outputs 4, 12, 8 on an ascending range fail at
        ' 8. A single point skips this check and is valid if it passed the end-point checks.
        If list.Count >= 2 Then
            'Rule No. 2; Output values must be in increasing or decreasing order
            Dim i As Integer = 0
            For i = 1 To (list.Count - 1)
                If (outputAscending AndAlso CType(list(i), ValtaRa.ResultPointXmtr).OutputVar.Value.Reading < CType(list(i - 1), ValtaRa.ResultPointXmtr).OutputVar.Value.Reading) OrElse _
                    (Not outputAscending AndAlso CType(list(i), ValtaRa.ResultPointXmtr).OutputVar.Value.Reading > CType(list(i - 1), ValtaRa.ResultPointXmtr).OutputVar.Value.Reading) Then
                    reverted = True
                    Exit For
                End If
            Next
        End If
        valid = Not (reverted)

        Return valid
    End Function

    ''' <summary>
    ''' When there is no list, ten placeholder points with NaN values are created, so the grid opens
    ''' with ten rows. The row count then follows the list. Points whose value reports
    ''' IsIllegalValue show as blank cells; other values are formatted to their own resolution, with
    ''' ToPrecisionString in the resolution column.
    ''' </summary>
    Public Sub UpdateUIWithPointsList()
        GridControl1.ClearData()
        If _UserTransferFunctionPoints Is Nothing Then
            Dim UserTransferFunctionPoint As New ValtaRa.ResultPointXmtr()
            _UserTransferFunctionPoints = New ArrayList
            For i As Integer = 0 To 9
                UserTransferFunctionPoint = New ValtaRa.ResultPointXmtr()
                UserTransferFunctionPoint.InputVar = New ValtaRa.Variable()
                UserTransferFunctionPoint.OutputVar = New ValtaRa.Variable()
                UserTransferFunctionPoint.InputVar.Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                UserTransferFunctionPoint.OutputVar.Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)

                _UserTransferFunctionPoints.Add(UserTransferFunctionPoint)
            Next i
        End If
        ' Set before the loop so that Rows(i) exists for every index written below.
        GridControl1.CurrentRowCount = _UserTransferFunctionPoints.Count


        For i As Integer = 0 To _UserTransferFunctionPoints.Count - 1
            colNr.Rows(i).Value = i + 1
            If CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).InputVar.Value.IsIllegalValue Then
                colValue.Rows(i).Value = ""
                colPointResolution.Rows(i).Value = ""
            Else
                colValue.Rows(i).Value = ValtaRa.Value.FormatByResolution(Double.Parse(New ValtaRa.Value(CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).InputVar.Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToString), CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).InputVar.Value.Resolution, ValtaRa.Value.UseAwayFromZeroRounding)
                colPointResolution.Rows(i).Value = CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).InputVar.Value.ToPrecisionString
            End If
            If CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).OutputVar.Value.IsIllegalValue Then
                colOutputValue.Rows(i).Value = ""
                colOutputPointResolution.Rows(i).Value = ""
            Else
                colOutputValue.Rows(i).Value = ValtaRa.Value.FormatByResolution(Double.Parse(New ValtaRa.Value(CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).OutputVar.Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToString), CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).OutputVar.Value.Resolution, ValtaRa.Value.UseAwayFromZeroRounding)
                colOutputPointResolution.Rows(i).Value = CType(_UserTransferFunctionPoints(i), ValtaRa.ResultPointXmtr).OutputVar.Value.ToPrecisionString
            End If
        Next

        ' Captions are refreshed and the grid height is fitted to the new row count.
        updateSpanUnit()
        setGridHeight(False)
    End Sub

    ''' <summary>
    ''' The last column absorbs any width difference so the columns fill the grid, less 2 pixels.
    ''' With a grid 400 wide and columns totalling 348, it grows by 50; a negative difference
    ''' shrinks it. The Nothing check covers resizes that happen during InitializeComponent, before
    ''' the constructor creates the columns.
    ''' </summary>
    Private Sub GridControl1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridControl1.SizeChanged
        If Me.colOutputPointResolution Is Nothing = False Then
            Dim tempColumn As NorroRio.Column
            tempColumn = colOutputPointResolution
            tempColumn.Width = tempColumn.Width + (GridControl1.Size.Width - GridControl1.Columns.TotalWidth - 2)
        End If
    End Sub

    ''' <summary>
    ''' Puts the unit in brackets on a second caption line, for example "Input Value" CrLf "[mA]"
    ''' with fallback text. A unit that is Nothing leaves the caption as it is.
    ''' </summary>
    Public Sub updateSpanUnit()
        If spanUnitInput Is Nothing = False Then
            colValue.Caption = LangMan.GetuniversalText("Input_Value", "Input Value") & ControlChars.CrLf & "[" & spanUnitInput & "]"
        End If
        If spanUnitOutput Is Nothing = False Then
            colOutputValue.Caption = LangMan.GetuniversalText("Output_Value", "Output Value") & ControlChars.CrLf & "[" & spanUnitOutput & "]"
        End If
        Me.GridControl1.Refresh()
    End Sub

    ''' <summary>
    ''' A value edit re-derives its resolution cell from the typed text. A resolution edit reformats
    ''' the value to that resolution, then re-derives the resolution cell from the reformatted
    ''' value.
    ''' </summary>
    Private Sub GridControl1_ValidateEditEvent(ByVal sender As Object, ByVal e As NorroRio.ValidateEditEventArgs) Handles GridControl1.ValidateEditEvent
        Try
            If e.Row.Column Is colValue Then
                If Me.colValue.Rows(e.Row.Index).Value.ToString.Trim.Length > 0 Then
                    colPointResolution.Rows(e.Row.Index).Value = New ValtaRa.Value(Me.colValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToPrecisionString
                Else
                    colPointResolution.Rows(e.Row.Index).Value = ""
                End If
            ElseIf e.Row.Column Is colPointResolution Then
                If Not Me.colValue.Rows(e.Row.Index).Value Is Nothing AndAlso Me.colValue.Rows(e.Row.Index).Value.ToString.Trim.Length > 0 Then
                    colValue.Rows(e.Row.Index).Value = ValtaRa.Value.FormatByResolution(Double.Parse(New ValtaRa.Value(Me.colValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToString), Integer.Parse(New ValtaRa.Value(Me.colPointResolution.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).Resolution.ToString), ValtaRa.Value.UseAwayFromZeroRounding)
                    colPointResolution.Rows(e.Row.Index).Value = New ValtaRa.Value(Me.colValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToPrecisionString
                Else
                    colValue.Rows(e.Row.Index).Value = ""
                End If
            ElseIf e.Row.Column Is colOutputValue Then
                If Not colOutputValue.Rows(e.Row.Index).Value Is Nothing Then
                    If Me.colOutputValue.Rows(e.Row.Index).Value.ToString.Trim.Length > 0 Then
                        colOutputPointResolution.Rows(e.Row.Index).Value = New ValtaRa.Value(Me.colOutputValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToPrecisionString
                    Else
                        colOutputPointResolution.Rows(e.Row.Index).Value = ""
                    End If
                End If
            ElseIf e.Row.Column Is colOutputPointResolution Then

                If Not colOutputValue.Rows(e.Row.Index).Value Is Nothing Then
                    If Me.colOutputValue.Rows(e.Row.Index).Value.ToString.Trim.Length > 0 Then
                        colOutputValue.Rows(e.Row.Index).Value = ValtaRa.Value.FormatByResolution(Double.Parse(New ValtaRa.Value(Me.colOutputValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToString), Integer.Parse(New ValtaRa.Value(Me.colOutputPointResolution.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).Resolution.ToString), ValtaRa.Value.UseAwayFromZeroRounding)
                        colOutputPointResolution.Rows(e.Row.Index).Value = New ValtaRa.Value(Me.colOutputValue.Rows(e.Row.Index).Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding).ToPrecisionString
                    Else
                        colOutputValue.Rows(e.Row.Index).Value = ""
                    End If
                End If
            End If
            ' The list is rebuilt after each handled edit so that it and UserDefinedEdited follow
            ' the grid.
            If Not Me.colValue.Rows(e.Row.Index).Value Is "" And Not colOutputValue.Rows(e.Row.Index).Value Is "" Then
                Me.RecreateUserDefinedPoints()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If e.Row.Column Is colValue Then
                colValue.Rows(e.Row.Index).Value = ""
            ElseIf e.Row.Column Is colPointResolution Then
                colPointResolution.Rows(e.Row.Index).Value = ""
            ElseIf e.Row.Column Is colOutputValue Then
                colOutputValue.Rows(e.Row.Index).Value = ""
            ElseIf e.Row.Column Is colOutputPointResolution Then
                colOutputPointResolution.Rows(e.Row.Index).Value = ""
            End If
        End Try
    End Sub

    Public Overrides Function toString() As String
        ' The localized text doubles as the tab header for this view.
        Return LangMan.GetFormText("CalPoints1", "Calibration Points", TalbedexLang.LangMan.ReturnTextTypes.TabHeader)
    End Function

    ''' <summary>
    ''' Height is rows × row height + caption height + 3; for example, 10 rows of 20 with a caption
    ''' of 40 gives 243. The control is then sized to the grid's bottom edge before the base layout
    ''' is rebuilt.
    ''' </summary>
    Private Sub setGridHeight(ByVal bRunReCreateLayout As Boolean)
        Me.GridControl1.Height = (Me.GridControl1.CurrentRowCount * GridControl1.RowHeight) + GridControl1.CaptionHeight + 3
        Me.Height = Me.GridControl1.Top + GridControl1.Height
        MyBase.BxReCreateLayout()
    End Sub
    Friend Property ParentInWizardMode() As Boolean
    ''' <summary>
    ''' Captions change only when updateSpanUnit runs, directly or through UpdateUIWithPointsList,
    ''' and not when these are set.
    ''' </summary>
    Public Property spanUnitInput() As String
    Public Property spanUnitOutput() As String

    ''' <summary>
    ''' Appends a NaN placeholder to the list and redraws, which adds one grid row. The rebuild that
    ''' follows drops rows with empty cells, so the list again holds only filled rows while the new
    ''' grid row stays. The list must not be Nothing here.
    ''' </summary>
    Private Sub GridControl1_BeforeAddNewRowEvent(ByVal sender As Object, ByVal e As NorroRio.AddNewRowEventArgs) Handles GridControl1.BeforeAddNewRowEvent
        If Not Me.colValue.Rows(e.Row.Index).Value Is "" And Not colOutputValue.Rows(e.Row.Index).Value Is "" Then

            Dim newUDFP As New ValtaRa.ResultPointXmtr()
            newUDFP.InputVar = New ValtaRa.Variable()
            newUDFP.OutputVar = New ValtaRa.Variable()

            newUDFP.InputVar.Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
            newUDFP.OutputVar.Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
            _UserTransferFunctionPoints.Add(newUDFP)

            UpdateUIWithPointsList()
            RecreateUserDefinedPoints()

        End If
    End Sub

End Class
