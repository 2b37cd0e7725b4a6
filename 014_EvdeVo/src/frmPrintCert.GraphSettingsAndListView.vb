' Sets up the chart printed on a calibration certificate and keeps the print and preview buttons
' in step with the form's list view. SetGraphProperties branches on EventClassCode. For a standard
' calibration it builds a throwaway transmitter procedure and samples its maximum error limits at
' 200 points, drawing each limit as a positive curve and a mirrored negative curve. A scale
' calibration hands its limit curves to AddErrorLimitToScaleGraph, and a switch calibration draws
' two flat set and reset lines. The form field _graphPropertiesAlreadySet is set at the end and
' checked at the start, so once the chart is configured, later calls return it untouched. The four
' list view handlers share one enable rule, and getNextColor hands out curve colours by index.
Option Strict Off
Option Explicit On

Imports BxChartControlLibrary
Imports TalbedexLang
Imports FenlaTec.List
Imports ValtaRa

Partial Public Class frmPrintCert
	Inherits frmBase

	''' <summary>
	''' Changes the passed chart in place and returns that same instance. en is read only when the
	''' relationship is UserDefined. bAutoScale chooses between the chart's automatic axis ranges
	''' and fixed ranges worked out from the error limits. Any event class other than the three
	''' handled here gets only the grid styling, a refresh and the final axis-mode block.
	''' </summary>
	Private Function SetGraphProperties(ByVal en As IEnumerator, ByVal BxChartControl1 As BxChartControlLibrary.BxChartControl, ByVal bAutoScale As Boolean) As BxChartControlLibrary.BxChartControl
		'exit if graph properties have already been set.
		If _graphPropertiesAlreadySet Then
			' The flag is only set at the very end, so a call that throws partway through leaves
			' it False and a later call runs the whole setup again.
			Return BxChartControl1
		End If

		' In the error-limit branches the first series holds the upper (positive) curve and the
		' second holds its mirror below zero. In the switch branch they hold the higher and the
		' lower of the set and reset lines.
		Dim crveLimits As New BxSeries
		Dim crveLimits2 As New BxSeries
		BxChartControl1.LeftGridPenDash = Drawing2D.DashStyle.Solid
		BxChartControl1.LeftGridPenWidth = 0.5!
		BxChartControl1.BottomGridPenDash = Drawing2D.DashStyle.Solid
		BxChartControl1.BottomGridPenWidth = 0.5!

		'create the boundary curve
		crveLimits.SeriesType = Series_Type.Undefined
		crveLimits.LineStyle = Drawing2D.DashStyle.Solid
		crveLimits.LineColor = Color.Blue
		crveLimits.LineWidth = 2
		crveLimits2.SeriesType = Series_Type.Undefined
		crveLimits2.LineStyle = Drawing2D.DashStyle.Solid
		crveLimits2.LineColor = Color.Blue
		crveLimits2.LineWidth = 2

		If EventClassCode = ValtaRa.Constants.EventClasses.STANDARD_CALIBRATION Then 'Obtained in Calibration
			Dim Title As String = LangMan.GetuniversalText( _
			  "graph_ErrLimit", _
			  "Error Limit")

			'left side caption text
			Dim lgCaption As String = ""
			' If CalReferenceSideOut matches none of the three sides, lgCaption stays empty and
			' the left label shows only the bracketed unit, or nothing at all.
			If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT Then 'Output
				lgCaption = LangMan.GetuniversalText( _
				  "graph_output_caption", "Output Error")
			ElseIf CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Then 'Input
				lgCaption = LangMan.GetuniversalText( _
				  "graph_output2_caption", "Input Error")
			ElseIf CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then 'Both
				lgCaption = LangMan.GetuniversalText( _
				  "graph_output3_caption", "Projected Input Error")
			End If
			Dim rbCaption As String = LangMan.GetuniversalText( _
			  "graph_input_caption", "Input")
			crveLimits.SeriesName = Title
			crveLimits2.SeriesName = Title
			BxChartControl1.LeftLabelFont = New System.Drawing.Font( _
			 "Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, _
			 System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			' Picks the unit for the left axis. Absolute errors use the unit of the side the error
			' is referred to: the input unit for INPUT and PROJECTEDINPUT, the output unit
			' otherwise. Any other defined type looks up localized text under "CBO-FORMULA"
			' followed by the code, so code 3 reads key "CBO-FORMULA3". Its default is empty, so a
			' missing key shows as "[]".
			If CLB_ERRORTYPECODE IsNot Nothing Then
				If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
					If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
						BxChartControl1.LeftAxisLabel = lgCaption & " [" & InputUnit & "]"
					Else
						BxChartControl1.LeftAxisLabel = lgCaption & " [" & OutputUnit & "]"
					End If
				ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
					BxChartControl1.LeftAxisLabel = lgCaption & " [" & TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, "") & "]"
				Else
					BxChartControl1.LeftAxisLabel = lgCaption
				End If
			Else
				BxChartControl1.LeftAxisLabel = lgCaption
			End If
			BxChartControl1.BottomLabelFont = New System.Drawing.Font( _
			  "Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, _
			  System.Drawing.GraphicsUnit.Point, CType(0, Byte))

			BxChartControl1.BottomAxisLabel = rbCaption & " [" & InputUnit & "]"
			BxChartControl1.LeftZeroLineWidthIncrease = 1.0!
			BxChartControl1.LeftFormatString = "0.00"
			BxChartControl1.BottomFormatString = "0.00"

			' The procedure exists only to compute limit coordinates for drawing. Its ranges come
			' from the form's Input0/Input100 and Output0/Output100 endpoints.
			Dim TSCal As New CalnProcedureXmtr()
			TSCal.InstruFunction = New InstrumentFunction()
			TSCal.InstruFunction.Input = New IOBlockValue() 'Input sensor
			TSCal.InstruFunction.Input.Range = New Range(Nothing, New Value(Input0, _bRoundAwayFromZero), New Value(Input100, _bRoundAwayFromZero))
			TSCal.InstruFunction.Output = New IOBlockValue()
			TSCal.InstruFunction.Output.Range = New Range(Nothing, New Value(Output0, _bRoundAwayFromZero), New Value(Output100, _bRoundAwayFromZero))
			' Any relationship value not listed here leaves Relationship unset before
			' ErrCalculation is built from the instrument function.
			Select Case Me.RelationShip
				Case ValtaRa.Constants.TrFunTypes.Linear, ValtaRa.Constants.TrFunTypes.Pow3SqRoot, ValtaRa.Constants.TrFunTypes.Square,
				     ValtaRa.Constants.TrFunTypes.Pow5SqRoot, ValtaRa.Constants.TrFunTypes.SquarRoot
					'Instru Function
					TSCal.InstruFunction.Relationship = New StandardTransferFunction(Me.RelationShip)

				Case ValtaRa.Constants.TrFunTypes.Sensor
					' Builds a sensor transfer over the input range on the ITS-90 temperature
					' scale.
					TSCal.InstruFunction.Relationship = New TrSensor(-1, -67, TSCal.InstruFunction.Input.Range, ValtaRa.Constants.TempScales.ITS90)
				Case ValtaRa.Constants.TrFunTypes.UserDefined
					' en.Current must be a CarrierItem whose RenleRo is a Result. Otherwise
					' DirectCast throws InvalidCastException.
					Dim uds As TrUserDefinedCalPoints = reportServices.GetUserDefinedTransfersFunctionPoints(Me._session, DirectCast(DirectCast(en.Current, CarrierItem).RenleRo, ValleRo.RenleRo.Result))
					TSCal.InstruFunction.Relationship = uds

			End Select
			' ErrCalculation takes the whole instrument function, so it must be built after Input,
			' Output and Relationship are in place. If CLB_ERRORTYPECODE is Nothing, CInt yields 0
			' here.
			TSCal.InstruFunction.ErrCalculation = New ErrCalculation(TSCal.InstruFunction, CalReferenceSideOut, CInt(CLB_ERRORTYPECODE))

			' The limits object is created from the calculation and both ranges first. Resolution,
			' type and the threshold values are then assigned onto it before any coordinates are
			' asked for.
			TSCal.ErrLimits = New MaximumErrorLimits(Nothing, TSCal.InstruFunction.ErrCalculation, _
			        TSCal.InstruFunction.Input.Range, _
			        TSCal.InstruFunction.Output.Range)
			TSCal.ErrLimits.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
			TSCal.ErrLimits.ValuesType = CType(CInt(CLB_ERRORTYPECODE), ValtaRa.Constants.ErrorLimitTypes)

			TSCal.ErrLimits.RejectIfConstant = New ValtaRa.Value(CLB_ConstantErrorLimit, _bRoundAwayFromZero)

			TSCal.ErrLimits.RejectIfRelative = New ValtaRa.Value(CLB_RelativeErrorLimit, _bRoundAwayFromZero)

			TSCal.ErrLimits.AdjustIf = New ValtaRa.Value(AdjustIf, _bRoundAwayFromZero)

			TSCal.ErrLimits.DoNotAdjustIf = New ValtaRa.Value(DoNotAdjustIf, _bRoundAwayFromZero)

			TSCal.ErrLimits.AdjustTo = New ValtaRa.Value(AdjustTo, _bRoundAwayFromZero)

			' Each sampled array holds the x position at index 0 and the limit at index 1.
			' m_dError1 keeps the largest limit and starts at 0, so it never goes negative. With
			' limits of 0.1, 0.25 and 0.2 and a _dErrorGraphScaling of 1.2, the left axis runs
			' from -0.3 to 0.3.
			Dim m_dError1 As Double = 0
			For Each dLimits As Double() In TSCal.ErrLimits.ErrorLimitCoordinates(200)
				m_dError1 = Math.Max(dLimits(1), m_dError1)

				crveLimits.AddPoint(dLimits(0), dLimits(1))
				crveLimits2.AddPoint(dLimits(0), -dLimits(1))
			Next

			'now scale the graph
			If bAutoScale = False Then
				BxChartControl1.LeftAutomaticMinMax = False
				BxChartControl1.BottomMinMaxValues(Input0, Input100)
				BxChartControl1.LeftMinMaxValues(_dErrorGraphScaling * (-m_dError1), _dErrorGraphScaling * (m_dError1))
			Else
				BxChartControl1.LeftAutomaticMinMax = True
			End If
			' The left-axis number format replaces the "0.00" set above. It is derived from the
			' combined reject limit, converted to absolute terms at 0.
			BxChartControl1.LeftFormatString = SetFormatString(TSCal.ErrLimits.ToAbsolute(0).RejectIfCombined(New ValtaRa.Value(0, _bRoundAwayFromZero)))
			BxChartControl1.SeriesCollection.AddSeries(crveLimits)
			' Only the mirrored series' index is kept, so its legend text can be hidden and each
			' limit pair shows a single legend entry. The same pattern is repeated for every band
			' below.
			Dim iSeries As Integer = BxChartControl1.SeriesCollection.AddSeries(crveLimits2)
			BxChartControl1.SetLegendTextVisibility(iSeries, False)

			'now add adjust if line
			If AdjustIf <> 0 Then
				If Not Double.IsNaN(AdjustIf) Then
					crveLimits = New BxSeries
					crveLimits2 = New BxSeries
					Title = LangMan.GetuniversalText( _
					  "graph_AdjustIf", _
					  "Adjust If")
					crveLimits.SeriesName = Title
					crveLimits2.SeriesName = Title
					crveLimits.SeriesType = Series_Type.Undefined
					crveLimits.LineColor = Color.Brown
					crveLimits.LineWidth = 1
					crveLimits.LineStyle = Drawing2D.DashStyle.Solid
					crveLimits2.SeriesType = Series_Type.Undefined
					crveLimits2.LineColor = Color.Brown
					crveLimits2.LineWidth = 1
					crveLimits2.LineStyle = Drawing2D.DashStyle.Solid
					For Each dLimits As Double() In TSCal.ErrLimits.ErrorLimitCoordinates(200)
						crveLimits.AddPoint(dLimits(0), dLimits(1) * TSCal.ErrLimits.ToAbsolute(0).AdjustIf.Reading)
						crveLimits2.AddPoint(dLimits(0), -dLimits(1) * TSCal.ErrLimits.ToAbsolute(0).AdjustIf.Reading)

					Next
					BxChartControl1.SeriesCollection.AddSeries(crveLimits)
					iSeries = BxChartControl1.SeriesCollection.AddSeries(crveLimits2)
					BxChartControl1.SetLegendTextVisibility(iSeries, False)

				End If
			End If 'AdjustIf<>0 then

			'now add adjust to lines
			If AdjustTo <> 0 Then
				If Not Double.IsNaN(AdjustTo) Then
					crveLimits = New BxSeries
					crveLimits2 = New BxSeries
					Title = LangMan.GetuniversalText( _
					  "graph_AdjustTo", _
					  "Adjust To")
					crveLimits.SeriesName = Title
					crveLimits2.SeriesName = Title
					crveLimits.SeriesType = Series_Type.Undefined
					crveLimits.LineColor = Color.SandyBrown
					crveLimits.LineWidth = 1
					crveLimits.LineStyle = Drawing2D.DashStyle.Solid
					crveLimits2.SeriesType = Series_Type.Undefined
					crveLimits2.LineColor = Color.SandyBrown
					crveLimits2.LineWidth = 1
					crveLimits2.LineStyle = Drawing2D.DashStyle.Solid
					For Each dLimits As Double() In TSCal.ErrLimits.ErrorLimitCoordinates(200)
						crveLimits.AddPoint(dLimits(0), dLimits(1) * TSCal.ErrLimits.ToAbsolute(0).AdjustTo.Reading)
						crveLimits2.AddPoint(dLimits(0), -dLimits(1) * TSCal.ErrLimits.ToAbsolute(0).AdjustTo.Reading)

					Next
					BxChartControl1.SeriesCollection.AddSeries(crveLimits)
					iSeries = BxChartControl1.SeriesCollection.AddSeries(crveLimits2)
					BxChartControl1.SetLegendTextVisibility(iSeries, False)
				End If
			End If 'AdjustTo<>0 then

			'now add do not adjust if lines
			If DoNotAdjustIf <> 0 Then
				If Not Double.IsNaN(DoNotAdjustIf) Then
					crveLimits = New BxSeries
					crveLimits2 = New BxSeries
					Title = LangMan.GetuniversalText( _
					  "graph_NotAdjustIf", _
					  "Do Not Adjust If")
					crveLimits.SeriesName = Title
					crveLimits2.SeriesName = Title
					crveLimits.SeriesType = Series_Type.Undefined
					crveLimits.LineColor = Color.Chocolate
					crveLimits.LineWidth = 1
					crveLimits.LineStyle = Drawing2D.DashStyle.Solid
					crveLimits2.SeriesType = Series_Type.Undefined
					crveLimits2.LineColor = Color.Chocolate
					crveLimits2.LineWidth = 1
					crveLimits2.LineStyle = Drawing2D.DashStyle.Solid
					For Each dLimits As Double() In TSCal.ErrLimits.ErrorLimitCoordinates(200)
						crveLimits.AddPoint(dLimits(0), dLimits(1) * TSCal.ErrLimits.ToAbsolute(0).DoNotAdjustIf.Reading)
						crveLimits2.AddPoint(dLimits(0), -dLimits(1) * TSCal.ErrLimits.ToAbsolute(0).DoNotAdjustIf.Reading)

					Next
					BxChartControl1.SeriesCollection.AddSeries(crveLimits)
					iSeries = BxChartControl1.SeriesCollection.AddSeries(crveLimits2)
					BxChartControl1.SetLegendTextVisibility(iSeries, False)
				End If
			End If
		ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then 'Boundary in Scale Service Event
			Dim lgCaption As String = ""
			If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT Then 'Output
				lgCaption = LangMan.GetuniversalText( _
				  "graph_output_caption", "Output Error")
			ElseIf CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Then 'Input
				lgCaption = LangMan.GetuniversalText( _
				  "graph_output2_caption", "Input Error")
			ElseIf CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then 'Both
				lgCaption = LangMan.GetuniversalText( _
				  "graph_output3_caption", "Projected Input Error")
			End If
			Dim rbCaption As String = LangMan.GetuniversalText( _
			  "graph_input_caption", "Input")
			BxChartControl1.LeftLabelFont = New System.Drawing.Font( _
			 "Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, _
			 System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			If CLB_ERRORTYPECODE IsNot Nothing Then
				If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
					If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
						BxChartControl1.LeftAxisLabel = lgCaption & " [" & InputUnit & "]"
					Else
						BxChartControl1.LeftAxisLabel = lgCaption & " [" & OutputUnit & "]"
					End If
				ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
					BxChartControl1.LeftAxisLabel = lgCaption & " [" & TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, "") & "]"
				Else
					BxChartControl1.LeftAxisLabel = lgCaption
				End If
			Else
				BxChartControl1.LeftAxisLabel = lgCaption
			End If
			BxChartControl1.BottomLabelFont = New System.Drawing.Font( _
			  "Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, _
			  System.Drawing.GraphicsUnit.Point, CType(0, Byte))

			BxChartControl1.BottomAxisLabel = rbCaption & " [" & InputUnit & "]"
			BxChartControl1.LeftZeroLineWidthIncrease = 1.0!
			BxChartControl1.LeftFormatString = "0.00"
			BxChartControl1.BottomFormatString = "0.00"
			' The curve with argument 2 is added only when ScaleServiceError is true and always
			' goes in before the one with argument 1, which is added in every case.
			If Me.ScaleServiceError Then
				AddErrorLimitToScaleGraph(BxChartControl1, 2)
			End If
			AddErrorLimitToScaleGraph(BxChartControl1, 1)
			' The bottom range is set whatever bAutoScale is. When bAutoScale is True, the final
			' block still switches every axis to automatic.
			BxChartControl1.BottomMinMaxValues(Input0, Input100)

		ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SWITCH_CALIBRATION Then 'Switch Test in Scale Service Events
			Dim Setlabel As String = LangMan.GetuniversalText( _
			  "graph_SetPoint", "Set Point")
			Dim Resetlabel As String = LangMan.GetuniversalText( _
			  "graph_ResetPoint", "Reset Point")

			' A SwitchState of 1 labels the lower end Reset/Close and the upper end Set/Open.
			' Every other value gives Reset/Open and Set/Close.
			If SwitchState = 1 Then 'Switch state
				Dim lgResetClose As String = LangMan.GetuniversalText( _
				  "graph_switch_reset_close", _
				  "Reset/Close")
				Dim lgSetOpen As String = LangMan.GetuniversalText( _
				  "graph_switch_set_open", _
				  "Set/Open")
				BxChartControl1.LeftAxisLabel = lgResetClose & " [" & InputUnit & "] " & lgSetOpen
			Else
				Dim lgResetOpen As String = LangMan.GetuniversalText( _
				  "graph_switch_reset_open", _
				  "Reset/Open")
				Dim lgSetClose As String = LangMan.GetuniversalText( _
				  "graph_switch_set_close", _
				  "Set/Close")
				BxChartControl1.LeftAxisLabel = lgResetOpen & " [" & InputUnit & "] " & lgSetClose
			End If
			' The switch procedure's output is a state block holding the set and reset points. The
			' DirectCasts below succeed because Output has just been assigned an IOBlockState.
			Dim SwCal As New CalnProcedureSwitch
			SwCal.InstruFunction = New InstrumentFunction()
			SwCal.InstruFunction.Input = New IOBlockValue() 'Input sensor
			SwCal.InstruFunction.Input.Range = New Range(Nothing, New Value(Input0, _bRoundAwayFromZero), New Value(Input100, _bRoundAwayFromZero))
			SwCal.InstruFunction.Output = New IOBlockState
			DirectCast(SwCal.InstruFunction.Output, IOBlockState).SetPoint = New Value(SetPoint, _bRoundAwayFromZero)
			DirectCast(SwCal.InstruFunction.Output, IOBlockState).ReSetPoint = New Value(ResetPoint, _bRoundAwayFromZero)
			SwCal.InstruFunction.Relationship = New SwitchTransferFunction()

			'Instru Function
			SwCal.InstruFunction.ErrCalculation = New ErrCalculation(SwCal.InstruFunction, CalReferenceSideOut, CInt(CLB_ERRORTYPECODE))

			SwCal.ErrLimits = New MaximumErrorLimits(Nothing, SwCal.InstruFunction.ErrCalculation, _
			        SwCal.InstruFunction.Input.Range, _
			        SwCal.InstruFunction.Output.Range)
			SwCal.ErrLimits.ValuesType = CType(CInt(CLB_ERRORTYPECODE), ValtaRa.Constants.ErrorLimitTypes)

			SwCal.ErrLimits.RejectIfConstant = New ValtaRa.Value(CLB_ConstantErrorLimit, _bRoundAwayFromZero)

			SwCal.ErrLimits.RejectIfRelative = New ValtaRa.Value(CLB_RelativeErrorLimit, _bRoundAwayFromZero)

			SwCal.ErrLimits.AdjustIf = New ValtaRa.Value(AdjustIf, _bRoundAwayFromZero)

			SwCal.ErrLimits.DoNotAdjustIf = New ValtaRa.Value(DoNotAdjustIf, _bRoundAwayFromZero)

			SwCal.ErrLimits.AdjustTo = New ValtaRa.Value(AdjustTo, _bRoundAwayFromZero)

			'now scale the graph
			If bAutoScale = False Then
				' The fixed left range runs from the lower to the higher of the two points, padded
				' on each side by the scaling times the combined reject limit. With SetPoint 10,
				' ResetPoint 8, a limit reading of 0.5 and a scaling of 2, the range is 7 to 11.
				If SetPoint > ResetPoint Then
					BxChartControl1.LeftMinMaxValues(ResetPoint - (_dErrorGraphScaling * (SwCal.ErrLimits.ToAbsolute(0).RejectIfCombined(New ValtaRa.Value(0, _bRoundAwayFromZero)).Reading)), SetPoint + (_dErrorGraphScaling * (SwCal.ErrLimits.ToAbsolute(0).RejectIfCombined(New ValtaRa.Value(0, _bRoundAwayFromZero)).Reading)))
				Else
					BxChartControl1.LeftMinMaxValues(SetPoint - (_dErrorGraphScaling * (SwCal.ErrLimits.ToAbsolute(0).RejectIfCombined(New ValtaRa.Value(0, _bRoundAwayFromZero)).Reading)), ResetPoint + (_dErrorGraphScaling * (SwCal.ErrLimits.ToAbsolute(0).RejectIfCombined(New ValtaRa.Value(0, _bRoundAwayFromZero)).Reading)))
				End If
			End If 'bAutoScale=false then

			' Each point is drawn as a flat line from x = 0 to x = 1, which matches the 0..1
			' bottom range set below. The first series always carries the higher value, and its
			' name follows whichever point that is.
			If SetPoint > ResetPoint Then
				crveLimits.SeriesName = Setlabel
				crveLimits2.SeriesName = Resetlabel
				crveLimits.AddPoint(0, SetPoint)
				crveLimits.AddPoint(1, SetPoint)
				crveLimits2.AddPoint(0, ResetPoint)
				crveLimits2.AddPoint(1, ResetPoint)
			Else
				crveLimits.SeriesName = Resetlabel
				crveLimits2.SeriesName = Setlabel
				crveLimits.AddPoint(0, ResetPoint)
				crveLimits.AddPoint(1, ResetPoint)
				crveLimits2.AddPoint(0, SetPoint)
				crveLimits2.AddPoint(1, SetPoint)
			End If
			' The combined reject limit's reading is wrapped in a new Value before being passed to
			' SetFormatString for the left-axis format.
			BxChartControl1.LeftFormatString = SetFormatString(New ValtaRa.Value(SwCal.ErrLimits.ToAbsolute(0).RejectIfCombined(New ValtaRa.Value(0, _bRoundAwayFromZero)).Reading, _bRoundAwayFromZero))
			BxChartControl1.BottomMinMaxValues(0, 1)
			BxChartControl1.SeriesCollection.AddSeries(crveLimits)
			BxChartControl1.SeriesCollection.AddSeries(crveLimits2)
		End If


		' The chart is refreshed before the axis modes below are finally applied.
		BxChartControl1.Refresh()

		' With autoscale on, all four axes become automatic. Otherwise they are fixed only if the
		' left range is not 0..0. A standard calibration whose limits are all zero leaves
		' m_dError1 at 0, so the other axes keep their earlier modes.
		If bAutoScale = True Then
			BxChartControl1.LeftAutomaticMinMax = True
			BxChartControl1.TopAutomaticMinMax = True
			BxChartControl1.RightAutomaticMinMax = True
			BxChartControl1.BottomAutomaticMinMax = True
		Else
			If (BxChartControl1.LeftMinimumValue <> 0) Or (BxChartControl1.LeftMaximumValue <> 0) Then
				BxChartControl1.LeftAutomaticMinMax = False
				BxChartControl1.TopAutomaticMinMax = False
				BxChartControl1.RightAutomaticMinMax = False
				BxChartControl1.BottomAutomaticMinMax = False
			End If
		End If
		_graphPropertiesAlreadySet = True
		Return BxChartControl1
	End Function

	''' <summary>
	''' length becomes the bar's maximum. The bar starts at 1 and moves one unit per step, so it
	''' counts one unit per processed item from 1 to length.
	''' </summary>
	Private Sub SetProgressBar(ByVal length As Integer)
		ProgressBar1.Value = 1
		ProgressBar1.Minimum = 1
		ProgressBar1.Maximum = length
		ProgressBar1.Step = 1
		ProgressBar1.BringToFront()
		ProgressBar1.Show()
		ProgressBar1.Visible = True

	End Sub

	''' <summary>
	''' Print and preview are enabled only when the list has items, a layout is chosen and the
	''' layout service allows certificate printing. An empty list or no layout disables both
	''' buttons. The Click, DragLeave and MouseUp handlers below apply the same rule.
	''' </summary>
	Protected Overrides Sub BxObjectListView1_SelectedIndexChanged(sender As Object, e As EventArgs)
		If Me.BxObjectListView1.Items.Count = 0 Then
			Me.butPrint.Enabled = False
			Me.butPreview.Enabled = False
		Else
			If Me.CboLayout.SelectedItem IsNot Nothing Then
				Me.butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed

				Me.butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed

			Else
				Me.butPrint.Enabled = False
				Me.butPreview.Enabled = False
			End If


		End If
	End Sub

	''' <summary>
	''' Repeats the selection-change rule so the buttons stay correct after a click that does not
	''' change the selection.
	''' </summary>
	Protected Overrides Sub BxObjectListView1_Click(sender As Object, e As EventArgs)
		If Me.BxObjectListView1.Items.Count = 0 Then
			Me.butPrint.Enabled = False
			Me.butPreview.Enabled = False
		Else
			If Me.CboLayout.SelectedItem IsNot Nothing Then

				Me.butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed
				Me.butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed
			Else
				Me.butPrint.Enabled = False
				Me.butPreview.Enabled = False
			End If

		End If
	End Sub

	''' <summary>
	''' Re-checks the buttons when a drag leaves the list, using the same three conditions.
	''' </summary>
	Protected Overrides Sub BxObjectListView1_DragLeave(sender As Object, e As EventArgs)
		If Me.BxObjectListView1.Items.Count = 0 Then
			Me.butPrint.Enabled = False
			Me.butPreview.Enabled = False
		Else
			If Me.CboLayout.SelectedItem IsNot Nothing Then

				Me.butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
				Me.butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()

			Else
				Me.butPrint.Enabled = False
				Me.butPreview.Enabled = False
			End If

		End If
	End Sub

	''' <summary>
	''' Re-checks the buttons after a mouse release over the list, using the same three conditions.
	''' </summary>
	Protected Overrides Sub BxObjectListView1_MouseUp(sender As Object, e As MouseEventArgs)
		If Me.BxObjectListView1.Items.Count = 0 Then
			Me.butPrint.Enabled = False
			Me.butPreview.Enabled = False
		Else
			If Me.CboLayout.SelectedItem IsNot Nothing Then
				Me.butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
				Me.butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
			Else
				Me.butPrint.Enabled = False
				Me.butPreview.Enabled = False
			End If

		End If
	End Sub

	''' <summary>
	''' Indexes 1 through 8 each get a distinct colour. Any other index, including 0, negatives and
	''' 9 or above, returns black, so any curves past the eighth all share black.
	''' </summary>
	Private Function getNextColor(ByVal index As Integer) As Color
		'Purpose: This function returns colors by
		'   which to draw multiple curves on the same chart

		Select Case index
			Case 8
				Return Color.Green
			Case 7
				Return Color.Red
			Case 6
				Return Color.Blue
			Case 5
				Return Color.DeepPink
			Case 4
				Return Color.Yellow
			Case 3
				Return Color.Cyan
			Case 2
				Return Color.Orange
			Case 1
				Return Color.Brown
			Case Else
				Return Color.Black
		End Select

	End Function

End Class
