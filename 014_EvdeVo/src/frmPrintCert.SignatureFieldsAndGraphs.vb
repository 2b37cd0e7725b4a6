' Registers signature records as report fields in the LL DefineFields handler, and renders
' calibration results into BxChartControl graphs returned as metafiles. It also holds
' backing-field properties for the form's units, ranges, limits and switch state. The field
' handler and both graph builders walk flat RecordObj arrays in which each record carries one
' field. They close a logical row whenever a running counter reaches the current record's Index:
' the handler then prints the row, and the graph builders turn it into chart points. Both graph
' builders share _colorIndex and read _bShowExpandedUncertaintyInGraph and _bRoundAwayFromZero;
' CreateSwitchGraph also reads SwitchState, which decides point polarity.
Imports System.Text
Imports combit.ListLabel20
Imports ValleRo
Imports ValtaRa
Imports TalbedexLang
Imports FenlaTec
Imports FenlaTec.List
Imports System.Drawing.Imaging
Imports NorleRen.Helpers
Imports FenlaTec.PostFixSrv
Imports BxChartControlLibrary
Imports System.Math

Partial Public Class frmPrintCert
  Inherits frmBase

    ''' <summary>
    ''' Handles LL.DefineFields. e.UserData must convert with CInt to the key passed to
    ''' GetSignatures. Each record becomes a field named Table.Field, registered with an LL type
    ''' chosen from its FieldType string. In design mode, empty values get placeholders and a
    ''' progress bar runs. Outside design mode, rows are printed as they complete, so records must
    ''' arrive grouped in row order.
    ''' </summary>
    Public Sub LL_DefineFields2(ByVal sender As Object, ByVal e As DefineElementsEventArgs) Handles LL.DefineFields
      Dim ErrStr As String = Nothing
      Dim llRet As Integer
      Dim CertRes() As ValleRo.BxData.RecordObj = Nothing

      CertRes = GetSignatures(CInt(e.UserData), False)

      ' An empty result returns before the label text or progress bar are touched, so nothing has
      ' to be restored on this path.
      If CertRes.Length = 0 Then Exit Sub
      Dim recNo As Integer = 0

      Dim rc As ValleRo.BxData.RecordObj
      Dim OriginalText As String

      ' The label text is saved here and restored after the loop only in design mode, which is the
      ' only mode that changes it.
      OriginalText = LblLayoutDesc.Text
      If e.IsDesignMode = True Then
        ' The bar is sized to the record count because the loop below calls PerformStep once per
        ' record.
        SetProgressBar(CertRes.Length)
        LblLayoutDesc.Text = "Defining Fields"
        LblLayoutDesc.Refresh()
      End If
      Dim currentReadable As String = Nothing
      For i As Integer = 0 To CertRes.Length - 1
        rc = CertRes(i)
        Dim f As New System.Text.StringBuilder
        f.Append(rc.Table)
        f.Append(".")
        f.Append(rc.Field)
        ' A Nothing value stays Nothing. VB treats Nothing = "" as True, so the placeholder checks
        ' below also fire for missing values, not only for empty strings.
        If rc.Value IsNot Nothing Then
          currentReadable = rc.Value.ToString()
        Else
          currentReadable = Nothing
        End If
        If e.IsDesignMode Then
          ' leere Signature Placeholder werden in ListLabel nicht korrekt für die Tabellen berücksichtigt
          ProgressBar1.PerformStep()
          ' The placeholder depends on the type name: numeric types get 123, Boolean and Byte get
          ' 1, DateTime gets 1900-01-01 formatted by CStr in the current culture, and anything
          ' else gets -VALUE-. Non-empty values are left unchanged.
          Select Case rc.FieldType.ToString
            Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
              If currentReadable = "" Then
                currentReadable = "123"
              End If
            Case "System.Boolean", "System.Byte"
              If currentReadable = "" Then
                currentReadable = "1"
              End If
            Case "System.DateTime"
              If currentReadable = "" Then
                currentReadable = CStr(New Date(1900, 1, 1))
              End If
            Case Else
              If currentReadable = "" Then
                currentReadable = "-VALUE-"
              End If
          End Select

        End If
        ' This type switch repeats the one above but picks the LL field type. Numeric fields are
        ' added twice with the same string: as Numeric under Table.Field and as Text under
        ' Table.Field_STRING, so a layout can use either form.
        Select Case rc.FieldType.ToString
          Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
            LL.Fields.Add(f.ToString, currentReadable, LlFieldType.Numeric)
            LL.Fields.Add(f.ToString & "_STRING", currentReadable, LlFieldType.Text)
          Case "System.Boolean", "System.Byte"
            LL.Fields.Add(f.ToString, currentReadable, LlFieldType.Boolean)
          Case "System.DateTime"
            ' A date with a value is added as Date_OLE using the day count from DateToJulian; for
            ' example, 2000-01-01 00:00 becomes "36526". An empty or missing date is registered as
            ' an empty Date field, so the field name still exists for the layout.
            If (rc.Value IsNot Nothing AndAlso rc.Value.ToString() <> "") Then
              Dim d As Date = CType(rc.Value, Date)
              LL.Fields.Add(f.ToString, DateToJulian(d).ToString(), LlFieldType.Date_OLE)
              ' Only names containing REPEATTIME, or equal to Signature.SIGNTIME, get a _STRING
              ' companion. REPEATTIME uses CLB_UTCTIME and CLB_SHOWDATEONLY; SIGNTIME uses
              ' CLB_SIGNUTCTIME and is never date-only. Other dates get no _STRING field.
              If f.ToString.Contains("REPEATTIME") Then
                LL.Fields.Add(f.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(d, CType(CLB_UTCTIME, Nullable(Of DateTime)), _showUTCOffset, CLB_SHOWDATEONLY), LlFieldType.Text)
              ElseIf f.ToString = "Signature.SIGNTIME" Then 'SignatureTime has to be shown as UTC Time
                LL.Fields.Add(f.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(d, CType(CLB_SIGNUTCTIME, Nullable(Of DateTime)), _showUTCOffset, False), LlFieldType.Text)
              End If
            Else
              ' This branch registers the same field names as the branch above, with blank values,
              ' so the layout sees the same field set whether or not a date is present.
              LL.Fields.Add(f.ToString, "", LlFieldType.Date)
              If f.ToString.Contains("REPEATTIME") Then
                LL.Fields.Add(f.ToString & "_STRING", "", LlFieldType.Text)
              ElseIf f.ToString = "Signature.SIGNTIME" Then 'SignatureTime has to be shown as UTC Time
                LL.Fields.Add(f.ToString & "_STRING", "", LlFieldType.Text)
              End If
            End If
          Case Else
            LL.Fields.Add(f.ToString, currentReadable, LlFieldType.Text)
        End Select

        If llRet <> 0 Then
          ErrStr = LangMan.GetUniversalText("print_error_caption", "Print error")
          Dim ErrTxt As String
          ErrTxt = LangMan.GetDialogText("print_error_dialog", "Error defining field: %1", f.ToString)
          MessageBox.Show(ErrTxt, ErrStr, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' Outside design mode, recNo counts records since the last print. When it equals the
        ' current record's Index, a row is complete, is sent to LL, and the count restarts. For
        ' example, if every row's closing record has Index 4, records 1-4 form one row and records
        ' 5-8 the next.
        If Not e.IsDesignMode Then
          recNo += 1
          If recNo = rc.Index Then
            Try
              ' When LlPrintFields returns -998, LlPrint is called and LlPrintFields is called
              ' once more for the same row. The result of that second call is not checked.
              If LL.Core.LlPrintFields() = -998 Then
                LL.Core.LlPrint()
                LL.Core.LlPrintFields()
              End If
            Catch ex As Exception
              ' A failure shows the message and the loop goes on. recNo is still reset below, so
              ' the next record starts a new row.
              MessageBox.Show(ex.Message)
            End Try
            recNo = 0
          End If
        End If

      Next
      ' Restores the design-mode UI: the label gets its saved text back, and the bar is hidden and
      ' sent back but not disposed.
      If e.IsDesignMode = True Then
        LblLayoutDesc.Text = OriginalText
        ProgressBar1.Hide()
        ProgressBar1.SendToBack()
      End If

    End Sub

  ''' <summary>
  ''' Returns the days elapsed since 1899-12-30 00:00 as a Double, which is the OLE Automation date
  ''' base used for LL Date_OLE fields. The time of day gives the fraction, so 1900-01-01 12:00
  ''' yields 2.5. Dates before the base give negative values.
  ''' </summary>
  Private Function DateToJulian(ByVal myDate As Date) As Double
    Dim ListLabelBaseDate As New Date(1899, 12, 30, 0, 0, 0)
    Dim DiffDate As TimeSpan = myDate.Subtract(ListLabelBaseDate)
    Return DiffDate.TotalDays
  End Function

    ''' <summary>
    ''' Builds a chart of input against error value from one result, or from dummy data, on the
    ''' given control, and returns it as an EMF-only Metafile. en.Current is read but never
    ''' advanced. showGraphLine only sets LineWidth to 1 or 0.
    ''' </summary>
    Private Function CreateRegularGraph(ByVal en As IEnumerator, ByVal bDummy As Boolean, ByVal BxChartControl1 As BxChartControl, ByVal showGraphLine As Boolean) As Metafile
        Dim curInput As Double
        Dim curOutput As Double
        Dim OutputExpUnc As Single
        Dim InputReso As Integer
        Dim OutputReso As Integer
        Dim GraphValueCtr As Integer = 0
        Dim GraphPointCtr As Integer = 0
        Dim repeatNr As Integer
        Dim CertRes() As ValleRo.BxData.RecordObj = Nothing

        If bDummy = False Then
            ' Without bDummy, en.Current must be a CarrierItem whose RenleRo is a Result, or these
            ' casts fail.
            repeatNr = CType(CType(en.Current, FenlaTec.List.CarrierItem).RenleRo, ValleRo.RenleRo.Result).RepeatNr
            ' RepeatNr 0 is the averaged result: its data comes from GetCertificateResults and the
            ' series caption uses the AVG text. Any other repeat reads
            ' GetCertificateRegularGraphData and shows the number in the caption, e.g. As Left
            ' (2).
            If repeatNr = 0 Then
                CertRes = GetCertificateResults(CType(en.Current, FenlaTec.List.CarrierItem))
            Else
                CertRes = GetCertificateRegularGraphData(CType(en.Current, FenlaTec.List.CarrierItem))
            End If
        Else
            ' Dummy mode uses repeat 1 and never reads en.
            repeatNr = 1
        End If

        ' Sets a fixed size of 800 by 300 and shows the bottom axis and grid lines, which
        ' CreateSwitchGraph hides.
        With BxChartControl1
            .Width = 800
            .Height = 300
            .HeaderVisible = False
            .BottomAxisVisible = True
            .BottomGridLinesVisible = True
        End With
        Dim BxSeries As New BxSeries
        ' _colorIndex is a shared field that is incremented before use, so each graph built on
        ' this form takes the next color in sequence.
        _colorIndex = _colorIndex + 1
        BxSeries.LineColor = getNextColor(_colorIndex)
        If showGraphLine Then
            BxSeries.LineWidth = 1
        Else
            BxSeries.LineWidth = 0
        End If
        If bDummy = False Then
            If CType(CType(en.Current, FenlaTec.List.CarrierItem).RenleRo, ValleRo.RenleRo.Result).AsFound Then
                Dim CaptionAsFound As String = LangMan.GetUniversalText("AsFound", "As Found")
                Dim CaptionAvg As String = LangMan.GetUniversalText("graph_AVG", "AVG")
                BxSeries.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid

                If repeatNr = 0 Then
                    BxSeries.SeriesName = CaptionAsFound & " (" & CaptionAvg & ")"
                Else
                    BxSeries.SeriesName = CaptionAsFound & " (" & repeatNr & ")"
                End If

                BxSeries.SeriesType = Series_Type.AsFound
            Else

                Dim CaptionAsLeft As String = LangMan.GetUniversalText("AsLeft", "As Left")
                Dim CaptionAvg As String = LangMan.GetUniversalText("graph_AVG", "AVG")
                BxSeries.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
                If repeatNr = 0 Then
                    BxSeries.SeriesName = CaptionAsLeft & " (" & CaptionAvg & ")"
                Else
                    BxSeries.SeriesName = CaptionAsLeft & " (" & repeatNr & ")"
                End If
                BxSeries.SeriesType = Series_Type.AsLeft
            End If
        Else
            Dim CaptionAsFound As String = LangMan.GetUniversalText("AsFound", "As Found")
            BxSeries.SeriesName = CaptionAsFound & " (" & repeatNr & ")"
            BxSeries.SeriesType = Series_Type.AsFound
        End If

        ' The dummy series draws a closed diamond (0,0)-(3,1)-(5,0)-(3,-1)-(0,0). GraphPointCtr is
        ' set to 3, which the grid rule below raises to the minimum of 5.
        If bDummy = True Then
            BxSeries.AddPoint(0, 0)
            BxSeries.AddPoint(3, 1)
            BxSeries.AddPoint(5, 0)
            BxSeries.AddPoint(3, -1)
            BxSeries.AddPoint(0, 0)
            GraphPointCtr = 3
        Else

            ' Each record carries one field. Values persist across records and are never reset
            ' between rows, so a field that is absent from a row keeps the previous row's value,
            ' and so does a resolution that is DBNull. INPUT, ERRORVALUE and EXPANDEDUNCERTAINTY
            ' instead become NaN on DBNull. A resolution must come before its value within a row,
            ' because FormatByResolution uses whatever resolution is current at that point.
            For Each rc As ValleRo.BxData.RecordObj In CertRes
                GraphValueCtr = GraphValueCtr + 1
                Select Case rc.Field
                    Case "INPUTRESOL", "INPUTRESOLUTION"
                        If rc.Value IsNot System.DBNull.Value Then
                            InputReso = CType(rc.Value, Integer)
                        End If
                    Case "INPUT"
                        If rc.Value IsNot System.DBNull.Value Then
                            curInput = CType(Value.FormatByResolution(CType(rc.Value, Double), InputReso, _bRoundAwayFromZero), Double)
                        Else
                            curInput = Double.NaN
                        End If
                    Case "ERRORVALUERESOL"
                        If rc.Value IsNot System.DBNull.Value Then
                            OutputReso = CType(rc.Value, Integer)
                        End If
                    Case "ERRORVALUE"
                        If rc.Value IsNot System.DBNull.Value Then
                            curOutput = CType(Value.FormatByResolution(CType(rc.Value, Double), OutputReso, _bRoundAwayFromZero), Double)
                        Else
                            curOutput = Double.NaN
                        End If
                    Case "EXPANDEDUNCERTAINTY"
                        If rc.Value IsNot System.DBNull.Value Then
                            OutputExpUnc = CType(rc.Value, Single)
                        Else
                            OutputExpUnc = Single.NaN
                        End If

                End Select

                ' A row is complete when the count since the last point reaches this record's
                ' Index. The point is added, GraphPointCtr grows, and the count restarts.
                If GraphValueCtr = rc.Index Then
                    If _bShowExpandedUncertaintyInGraph = True Then
                        ' The uncertainty is passed as a third argument only when it is neither
                        ' NaN nor 0. Single.Equals treats NaN as equal to NaN, so this test
                        ' detects NaN, which the = operator would not.
                        If OutputExpUnc.Equals(Single.NaN) = False AndAlso OutputExpUnc <> 0F Then
                            BxSeries.AddPoint(curInput, curOutput, OutputExpUnc)
                        Else
                            BxSeries.AddPoint(curInput, curOutput)
                        End If
                    Else
                        BxSeries.AddPoint(curInput, curOutput)
                    End If
                    GraphPointCtr = GraphPointCtr + 1
                    GraphValueCtr = 0
                End If
            Next
        End If
        If _bShowExpandedUncertaintyInGraph = True Then
            BxSeries.TickSize = 3
        End If
        BxChartControl1.SeriesCollection.AddSeries(BxSeries)
        BxChartControl1.LeftGridCount = 5
        Dim tmpBottomGridCount As Integer = 0
        ' The bottom grid count is half the point count, rounded up, with a minimum of 5. For
        ' example, 7 points give CInt(3.5 + 0.5) = 4, which is raised to 5, and 14 points give 7.
        If GraphPointCtr Mod 2 = 1 Then
            tmpBottomGridCount = CInt((GraphPointCtr / 2) + 0.5)
        Else
            tmpBottomGridCount = CInt(GraphPointCtr / 2)
        End If
        BxChartControl1.BottomGridCount = System.Math.Max(tmpBottomGridCount, 5)
        BxChartControl1.Refresh()
        ' The chart is returned as EmfType.EmfOnly, unlike the EmfPlusDual used by
        ' CreateSwitchGraph.
        Return BxChartControl1.GetChartToMetafile("", EmfType.EmfOnly)
    End Function
    ''' <summary>
    ''' Plots the set and reset values of one switch result, or dummy data, as True/False states on
    ''' the given control, and returns an EmfPlusDual Metafile. Unlike CreateRegularGraph, a
    ''' RepeatNr of 0 does not change the data source: GetCertificateResults is always used, and
    ''' only the caption differs.
    ''' </summary>
    Private Function CreateSwitchGraph(ByVal en As IEnumerator, ByVal bDummy As Boolean, ByVal BxChartControl1 As BxChartControl) As Metafile
        Dim curResult As Double
        Dim curExpUncertainty As Single
        Dim curSetpoint As Double
        Dim curSetpointExpUncertainty As Single
        Dim setPointreso As Integer
        Dim resultReso As Integer
        Dim GraphValueCtr As Integer = 0
        Dim repeatNr As Integer
        Dim CertRes() As ValleRo.BxData.RecordObj = Nothing

        If Not CertRes Is Nothing Then
            CertRes = Nothing
        End If

        If bDummy = False Then
            repeatNr = CType(CType(en.Current, FenlaTec.List.CarrierItem).RenleRo, ValleRo.RenleRo.Result).RepeatNr
            CertRes = GetCertificateResults(CType(en.Current, FenlaTec.List.CarrierItem))
        Else
            repeatNr = 1
        End If


        ' The left axis is labelled with the localized open/close caption, and the bottom axis and
        ' grid lines are hidden.
        Dim CaptionGraphSwitch As String = LangMan.GetUniversalText("graph_switch_caption", "Open / Close")
        With BxChartControl1
            .Width = 800
            .Height = 300
            .LeftAxisLabel = CaptionGraphSwitch
            .BottomAxisVisible = False
            .BottomGridLinesVisible = False
        End With
        Dim BxSeries As New BxSeries
        _colorIndex = _colorIndex + 1
        BxSeries.LineColor = getNextColor(_colorIndex)

        ' The dummy data is three set/reset pairs, alternating True at about 8 with False at about
        ' 12.
        If bDummy = True Then
            BxSeries.AddPoint(8, True)
            BxSeries.AddPoint(12, False)
            BxSeries.AddPoint(8.2, True)
            BxSeries.AddPoint(12.5, False)
            BxSeries.AddPoint(8.1, True)
            BxSeries.AddPoint(12.1, False)
        Else
            ' Uses the same row rule as CreateRegularGraph: fields accumulate across records, and
            ' a row is emitted when the counter reaches rc.Index. Each row adds two points, set
            ' first and then reset. Resolution records must precede their values within the row.
            For Each rc As ValleRo.BxData.RecordObj In CertRes
                GraphValueCtr = GraphValueCtr + 1
                Select Case rc.Field
                    Case "SETRESOLUTION"
                        If rc.Value IsNot System.DBNull.Value Then
                            setPointreso = CType(rc.Value, Integer)
                        End If
                    Case "SETVALUE"
                        If rc.Value IsNot System.DBNull.Value Then
                            curSetpoint = CType(Value.FormatByResolution(CType(rc.Value, Double), setPointreso, _bRoundAwayFromZero), Double)
                        Else
                            curSetpoint = Double.NaN
                        End If
                    Case "SETEXPANDEDUNCERTAINTY"
                        If rc.Value IsNot System.DBNull.Value Then
                            curSetpointExpUncertainty = CType(rc.Value, Single)
                        Else
                            curSetpointExpUncertainty = Single.NaN
                        End If
                    Case "RESETRESOLUTION"
                        If rc.Value IsNot System.DBNull.Value Then
                            resultReso = CType(rc.Value, Integer)
                        End If
                    Case "RESETVALUE"
                        If rc.Value IsNot System.DBNull.Value Then
                            curResult = CType(Value.FormatByResolution(CType(rc.Value, Double), resultReso, _bRoundAwayFromZero), Double)
                        Else
                            curResult = Double.NaN
                        End If
                    Case "RESETEXPANDEDUNCERTAINTY"
                        If rc.Value IsNot System.DBNull.Value Then
                            curExpUncertainty = CType(rc.Value, Single)
                        Else
                            curExpUncertainty = Single.NaN
                        End If

                End Select
                ' SwitchState 1 plots the setpoint as True and the reset value as False. Any other
                ' value, including the default 0, swaps the two states.
                If Me.SwitchState = 1 Then
                    If GraphValueCtr = rc.Index Then
                        If _bShowExpandedUncertaintyInGraph = True Then
                            ' Each uncertainty is attached independently, so a row can show a bar
                            ' on one point and not on the other.
                            If curSetpointExpUncertainty.Equals(Single.NaN) = False AndAlso curSetpointExpUncertainty <> 0F Then
                                BxSeries.AddPoint(curSetpoint, True, curSetpointExpUncertainty)
                            Else
                                BxSeries.AddPoint(curSetpoint, True)
                            End If
                            If curExpUncertainty.Equals(Single.NaN) = False AndAlso curExpUncertainty <> 0F Then
                                BxSeries.AddPoint(curResult, False, curExpUncertainty)
                            Else
                                BxSeries.AddPoint(curResult, False)
                            End If
                        Else
                            BxSeries.AddPoint(curSetpoint, True)
                            BxSeries.AddPoint(curResult, False)
                        End If
                        GraphValueCtr = 0
                    End If
                Else
                    If GraphValueCtr = rc.Index Then
                        If _bShowExpandedUncertaintyInGraph = True Then
                            If curSetpointExpUncertainty.Equals(Single.NaN) = False AndAlso curSetpointExpUncertainty <> 0F Then
                                BxSeries.AddPoint(curSetpoint, False, curSetpointExpUncertainty)
                            Else
                                BxSeries.AddPoint(curSetpoint, False)
                            End If
                            If curExpUncertainty.Equals(Single.NaN) = False AndAlso curExpUncertainty <> 0F Then
                                BxSeries.AddPoint(curResult, True, curExpUncertainty)
                            Else
                                BxSeries.AddPoint(curResult, True)
                            End If
                        Else
                            BxSeries.AddPoint(curSetpoint, False)
                            BxSeries.AddPoint(curResult, True)
                        End If
                        GraphValueCtr = 0
                    End If
                End If
            Next
        End If
        ' The line width is always 1 here, unlike the selectable width in CreateRegularGraph, and
        ' TickSize is 4 instead of 3.
        BxSeries.LineWidth = 1
        If _bShowExpandedUncertaintyInGraph = True Then
            BxSeries.TickSize = 4
        End If
        ' Unlike CreateRegularGraph, the name and type are set after the points are added, and the
        ' switch series types are used. Dummy graphs are always named As Found (1).
        If bDummy = True Then

            Dim CaptionAsFound As String = LangMan.GetUniversalText("AsFound", "As Found")

            BxSeries.SeriesName = CaptionAsFound & " (" & repeatNr & ")"
            BxSeries.SeriesType = Series_Type.SwitchAsFound
        Else

            If CType(CType(en.Current, FenlaTec.List.CarrierItem).RenleRo, ValleRo.RenleRo.Result).AsFound Then
                Dim CaptionAsFound As String = LangMan.GetUniversalText("AsFound", "As Found")
                Dim CaptionAvg As String = LangMan.GetUniversalText("graph_AVG", "AVG")
                If repeatNr = 0 Then
                    BxSeries.SeriesName = CaptionAsFound & " (" & CaptionAvg & ")"
                Else
                    BxSeries.SeriesName = CaptionAsFound & " (" & repeatNr & ")"
                End If
                BxSeries.SeriesType = Series_Type.SwitchAsFound
            Else
                Dim CaptionAsLeft As String = LangMan.GetUniversalText("AsLeft", "As Left")
                Dim CaptionAvg As String = LangMan.GetUniversalText("graph_AVG", "AVG")
                If repeatNr = 0 Then
                    BxSeries.SeriesName = CaptionAsLeft & " (" & CaptionAvg & ")"
                Else
                    BxSeries.SeriesName = CaptionAsLeft & " (" & repeatNr & ")"
                End If
                BxSeries.SeriesType = Series_Type.SwitchAsLeft
            End If
        End If

        BxChartControl1.SeriesCollection.AddSeries(BxSeries)
        Return BxChartControl1.GetChartToMetafile("", EmfType.EmfPlusDual)
    End Function
    ''' <summary>
    ''' The backing-field properties that follow store and return values without validating or
    ''' converting them.
    ''' </summary>
    Public Property InputUnit() As String
        Get
            Return _InputUnit
        End Get
        Set(ByVal value As String)
            _InputUnit = value
        End Set
    End Property

    Public Property OutputUnit() As String
        Get
            Return _OutputUnit
        End Get
        Set(ByVal value As String)
            _OutputUnit = value
        End Set
    End Property

    Public Property Input0() As Double
        Get
            Return _Input0
        End Get
        Set(ByVal value As Double)
            _Input0 = value
        End Set
    End Property

    Public Property Input100() As Double
        Get
            Return _Input100
        End Get
        Set(ByVal value As Double)
            _Input100 = value
        End Set
    End Property

    Public Property Output0() As Double
        Get
            Return _Output0
        End Get
        Set(ByVal value As Double)
            _Output0 = value
        End Set
    End Property

    Public Property Output100() As Double
        Get
            Return _Output100
        End Get
        Set(ByVal value As Double)
            _Output100 = value
        End Set
    End Property

    Public Property SetPoint() As Double
        Get
            Return _SetPoint
        End Get
        Set(ByVal value As Double)
            _SetPoint = value
        End Set
    End Property

    Public Property ResetPoint() As Double
        Get
            Return _ResetPoint
        End Get
        Set(ByVal value As Double)
            _ResetPoint = value
        End Set
    End Property

    ''' <summary>
    ''' RelationShip stores a ValtaRa TrFunTypes value as given.
    ''' </summary>
    Public Property RelationShip() As ValtaRa.Constants.TrFunTypes
        Get
            Return _RelationShip
        End Get
        Set(ByVal value As ValtaRa.Constants.TrFunTypes)
            _RelationShip = value
        End Set
    End Property

    Public Property ConstantErrorLimit() As Double
        Get
            Return _ConstantErrorLimit
        End Get
        Set(ByVal value As Double)
            _ConstantErrorLimit = value
        End Set
    End Property

    Public Property RelativeErrorLimit() As Double
        Get
            Return _RelativeErrorLimit
        End Get
        Set(ByVal value As Double)
            _RelativeErrorLimit = value
        End Set
    End Property

    ''' <summary>
    ''' The CLB_ limits use fields separate from ConstantErrorLimit and RelativeErrorLimit, so
    ''' setting one pair leaves the other unchanged.
    ''' </summary>
    Public Property CLB_ConstantErrorLimit() As Double
        Get
            Return _CLB_ConstantErrorLimit
        End Get
        Set(ByVal value As Double)
            _CLB_ConstantErrorLimit = value
        End Set
    End Property

    Public Property CLB_RelativeErrorLimit() As Double
        Get
            Return _CLB_RelativeErrorLimit
        End Get
        Set(ByVal value As Double)
            _CLB_RelativeErrorLimit = value
        End Set
    End Property

    Public Property AdjustIf() As Double
        Get
            Return _AdjustIf
        End Get
        Set(ByVal value As Double)
            _AdjustIf = value
        End Set
    End Property

    Public Property AdjustTo() As Double
        Get
            Return _AdjustTo
        End Get
        Set(ByVal value As Double)
            _AdjustTo = value
        End Set
    End Property

    Public Property DoNotAdjustIf() As Double
        Get
            Return _DoNotAdjustIf
        End Get
        Set(ByVal value As Double)
            _DoNotAdjustIf = value
        End Set
    End Property

    Public Property EventClassCode() As Integer
        Get
            Return _EventClassCode
        End Get
        Set(ByVal value As Integer)
            _EventClassCode = value
        End Set
    End Property

    Public Property CalReferenceSideOut() As Integer
        Get
            Return _CalReferenceSideOut
        End Get
        Set(ByVal value As Integer)
            _CalReferenceSideOut = value
        End Set
    End Property

    ''' <summary>
    ''' Read by CreateSwitchGraph: 1 makes setpoints plot as True and reset values as False, and any
    ''' other value inverts both.
    ''' </summary>
    Public Property SwitchState() As Integer
        Get
            Return _SwitchState
        End Get
        Set(ByVal value As Integer)
            _SwitchState = value
        End Set
    End Property

    ''' <summary>
    ''' The Current* properties use fields separate from InputUnit, OutputUnit and
    ''' CalReferenceSideOut, so each pair is set independently.
    ''' </summary>
    Public Property CurrentInputUnit() As String
        Get
            Return _CurrentInputUnit
        End Get
        Set(ByVal value As String)
            _CurrentInputUnit = value
        End Set
    End Property

    Public Property CurrentOutputUnit() As String
        Get
            Return _CurrentOutputUnit
        End Get
        Set(ByVal value As String)
            _CurrentOutputUnit = value
        End Set
    End Property

    Public Property CurrentReferenceSideOut() As Integer
        Get
            Return _CurrentReferenceSideOut
        End Get
        Set(ByVal value As Integer)
            _CurrentReferenceSideOut = value
        End Set
    End Property

#Region "Conversion-Error Range for Impedance measurement in PA conversion"
    ''' <summary>
    ''' Ten ScaleErrorRange properties follow, each a plain Double wrapper around its own numbered
    ''' field.
    ''' </summary>
    Public Property ScaleErrorRange1() As Double
        Get
            Return _ScaleErrorRange1
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange1 = value
        End Set
    End Property
    Public Property ScaleErrorRange2() As Double
        Get
            Return _ScaleErrorRange2
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange2 = value
        End Set
    End Property
    Public Property ScaleErrorRange3() As Double
        Get
            Return _ScaleErrorRange3
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange3 = value
        End Set
    End Property
    Public Property ScaleErrorRange4() As Double
        Get
            Return _ScaleErrorRange4
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange4 = value
        End Set
    End Property
    Public Property ScaleErrorRange5() As Double
        Get
            Return _ScaleErrorRange5
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange5 = value
        End Set
    End Property
    Public Property ScaleErrorRange6() As Double
        Get
            Return _ScaleErrorRange6
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange6 = value
        End Set
    End Property
    Public Property ScaleErrorRange7() As Double
        Get
            Return _ScaleErrorRange7
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange7 = value
        End Set
    End Property
    Public Property ScaleErrorRange8() As Double
        Get
            Return _ScaleErrorRange8
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange8 = value
        End Set
    End Property
    Public Property ScaleErrorRange9() As Double
        Get
            Return _ScaleErrorRange9
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange9 = value
        End Set
    End Property
    Public Property ScaleErrorRange10() As Double
        Get
            Return _ScaleErrorRange10
        End Get
        Set(ByVal value As Double)
            _ScaleErrorRange10 = value
        End Set
    End Property
#End Region

#Region "RejectIfError for Conversion-Error Ranges"
    ''' <summary>
    ''' The getter builds a new Value from the stored raw reading, the matching
    ''' _ScaleRejectIfErrorResolution1 and the shared _bRoundAwayFromZero flag. The setter keeps
    ''' only RawReading, so the resolution and rounding of the assigned Value are dropped, and a
    ''' read-back uses the stored resolution instead.
    ''' </summary>
    Public Property ScaleRejectIfError1() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError1, _ScaleRejectIfErrorResolution1, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError1 = value.RawReading
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as ScaleRejectIfError1: the read uses _ScaleRejectIfErrorResolution2, and the
    ''' write stores only the raw reading.
    ''' </summary>
    Public Property ScaleRejectIfError2() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError2, _ScaleRejectIfErrorResolution2, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError2 = value.RawReading
        End Set
    End Property
    Public Property ScaleRejectIfError3() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError3, _ScaleRejectIfErrorResolution3, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError3 = value.RawReading
        End Set
    End Property
    Public Property ScaleRejectIfError4() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError4, _ScaleRejectIfErrorResolution4, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError4 = value.RawReading
        End Set
    End Property
    Public Property ScaleRejectIfError5() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError5, _ScaleRejectIfErrorResolution5, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError5 = value.RawReading
        End Set
    End Property
    Public Property ScaleRejectIfError6() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError6, _ScaleRejectIfErrorResolution6, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError6 = value.RawReading
        End Set
    End Property
    Public Property ScaleRejectIfError7() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError7, _ScaleRejectIfErrorResolution7, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError7 = value.RawReading
        End Set
    End Property
    ''' <summary>
    ''' This is the last of eight such properties, numbered 1 to 8. Each pairs a raw-reading field
    ''' with a resolution field that no setter here changes.
    ''' </summary>
    Public Property ScaleRejectIfError8() As ValtaRa.Value
        Get
            Return New ValtaRa.Value(_ScaleRejectIfError8, _ScaleRejectIfErrorResolution8, _bRoundAwayFromZero)
        End Get
        Set(ByVal value As ValtaRa.Value)
            _ScaleRejectIfError8 = value.RawReading
        End Set
    End Property
#End Region

End Class
