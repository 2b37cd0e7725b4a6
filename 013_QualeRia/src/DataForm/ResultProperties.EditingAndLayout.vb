' Loads environment, device, calibrator and reference junction readings into text boxes, parses
' them back on commit, and keeps unit boxes and captions in step with their row labels for the
' calibration result properties panel. BxUpdateFromSource clears the eight reading fields and
' boxes, runs the base load, records the loaded fields as the old_ baseline, then shows each legal
' reading. EndEdit reverses that path, parsing each non-blank box into a Value with the
' IsRoundAwayFromZero setting before the base commit, and, like BeginEdit and CancelEdit, does
' nothing in average mode. IsRecalculateNeeded compares the stored result with the calibrator
' temperature, reference junction and uncertainty boxes, and GetMeasModule searches the calibrator
' list handed in through setCalibratorList. Uncertainty captions from SetUncertaintyUnit and the
' scale-dependent calibrator labels are applied when the control loads.
#Region "Imports"

Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports QualeRia.Colors
Imports QualeRia.Controls
Imports QualeRia.DataAwareControls
Imports QualeRia.MsgBox
Imports QualeRia.PerfCounters
Imports QualeRia.lib

Imports ValleRo
Imports ValtaRa
Imports ValtaRa.Navigator
Imports PrivoTia
Imports SytaFen
Imports SelsaRel
Imports RenmeNia
Imports TalbedexLang
Imports GallaVik


#End Region

Namespace DataForm


    ''' <summary>
    ''' UserControl to show all Calibration Result Properties
    ''' It can be a part of Result form or included in Print Form
    ''' It is implementing IBxDataAware which provides programming
    ''' interface similar to Presentation component
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class ResultProperties
        Inherits DtViewBase
        'Environment temperature before calibration


        ' Environment temperature after calibration


        ' Environment pressure


        ' Environment humidity


        ' Device temperature


        ' Input calibrator temperature


        ' Output calibrator temperature
        ' Reference junction temperature

        ' Environment temperature before calibration


        ' Environment temperature after calibration


        ' Environment pressure


        ' Environment humidity


        ' Device temperature


        ' Input calibrator temperature


        ' Output calibrator temperature
        ' Reference junction temperature

        Friend Sub setCalibratorList(ByVal calList As CalibratorList)
            ' Stores the list that GetMeasModule searches; while the field is Nothing, as after
            ' clearCalibratorList, every lookup returns Nothing.
            _calibratorList = calList
        End Sub

        ''' <summary>
        ''' Drops the stored list, so later GetMeasModule lookups find nothing until
        ''' setCalibratorList supplies a new one.
        ''' </summary>
        Friend Sub clearCalibratorList()
            _calibratorList = Nothing
        End Sub

        ''' <summary>
        ''' Returns True when any of the stored input or output calibrator temperature, the
        ''' reference junction temperature or the eight uncertainty values differs from what its
        ''' text box now holds, comparing both sides as Doubles through the getValue overloads.
        ''' Environment and device temperatures are not compared, so editing only those boxes gives
        ''' False.
        ''' </summary>
        Friend Function IsRecalculateNeeded() As Boolean
            ' Or does not short-circuit, so every pair is converted even after a difference is
            ' found, and a non-numeric box raises its cast error here wherever it sits in the
            ' list. A blank box and an illegal or missing stored value both become 0, so stored 0
            ' against an empty box counts as unchanged, and stored 20.5 against "20.50" also
            ' matches because both read as 20.5.
            If _
                getValue(RepeatResult.InCalibratorTemp) <> getValue(txtInCalTemp.Text) Or _
                getValue(RepeatResult.OutCalibratorTemp) <> getValue(txtOutCalTemp.Text) Or _
                getValue(RepeatResult.RJTemp) <> getValue(txtRJTemp.Text) Or _
                getValue(RepeatResult.InputUncertainty.Uncertainty1) <> getValue(txtInputUncert1.Text) Or _
                getValue(RepeatResult.InputUncertainty.Uncertainty2) <> getValue(txtInputUncert2.Text) Or _
                getValue(RepeatResult.InputUncertainty.Uncertainty3) <> getValue(txtInputUncert3.Text) Or _
                getValue(RepeatResult.InputUncertainty.Uncertainty4) <> getValue(txtInputUncert4.Text) Or _
                getValue(RepeatResult.OutputUncertainty.Uncertainty1) <> getValue(txtOutputUncert1.Text) Or _
                getValue(RepeatResult.OutputUncertainty.Uncertainty2) <> getValue(txtOutputUncert2.Text) Or _
                getValue(RepeatResult.OutputUncertainty.Uncertainty3) <> getValue(txtOutputUncert3.Text) Or _
                getValue(RepeatResult.OutputUncertainty.Uncertainty4) <> getValue(txtOutputUncert4.Text) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Maps an illegal Value to 0 so it compares equal to a blank box; otherwise its Reading is
        ''' returned.
        ''' </summary>
        Private Function getValue(ByVal tempValue As ValtaRa.Value) As Double
            If tempValue.IsIllegalValue Then
                Return 0
            End If

            Return tempValue.Reading
        End Function

        ''' <summary>
        ''' Whitespace-only text counts as blank and yields 0, the same number an illegal stored
        ''' value maps to.
        ''' </summary>
        Private Function getValue(ByVal tempValue As String) As Double
            If tempValue.Trim().Length = 0 Then
                Return 0
            End If

            ' CType from String to Double follows the current culture's number format and throws
            ' InvalidCastException for text that is not a number, such as "abc"; nothing here
            ' catches it, so it reaches the caller of IsRecalculateNeeded.
            Return CType(tempValue, Double)
        End Function

        ''' <summary>
        ''' A missing QuantityValue and one whose inner Value is illegal both give 0, so a
        ''' comparison against an absent quantity behaves like one against an empty box.
        ''' </summary>
        Private Function getValue(ByVal tempValue As ValtaRa.QuantityValue) As Double
            If tempValue Is Nothing Then
                Return 0
            End If
            If tempValue.Value.IsIllegalValue Then
                Return 0
            End If

            Return tempValue.Value.Reading
        End Function

        ''' <summary>
        ''' Finds the module matching moID inside the calibrator matching caID, each matched on
        ''' model and serial number together, and returns Nothing when no list is set or either
        ''' match fails. The first hit wins; a calibrator that matches but lacks the module does not
        ''' stop the search, so a later calibrator with the same model and serial is still checked.
        ''' </summary>
        Private Function GetMeasModule(ByVal caID As CalibratorID, ByVal moID As ModuleID) As MeasModule
            Dim mModule As MeasModule = Nothing
            Dim bFind As Boolean = False
            If _calibratorList IsNot Nothing Then
                For Each cal As Calibrator In _calibratorList
                    ' Model and serial must both agree; the same serial number under another model
                    ' is not a match.
                    If caID.ModelID = cal.Model AndAlso caID.SerialNumber = cal.SerialNbr Then
                        For Each cm As MeasModule In cal.IOModules
                            ' The module's model is read one level deeper, through cm.Model.Model,
                            ' than the calibrator's Model.
                            If moID.ModelID = cm.Model.Model AndAlso moID.SerialNumber = cm.SerialNbr Then
                                mModule = cm
                                bFind = True
                                ' Exit For here leaves only the inner module loop; bFind carries
                                ' the hit out so the outer loop can stop as well.
                                Exit For
                            End If
                        Next
                    End If

                    ' Without this check the outer loop would go on scanning calibrators after a
                    ' hit, and a later matching calibrator could overwrite mModule.
                    If bFind Then
                        Exit For
                    End If
                Next
            End If

            Return mModule
        End Function


        ' variables to hold field values and array for unit names


        ' Text and Unit values for as found parameters


        ' Environment temperature before calibration


        ' Environment temperature after calibration


        ' Environment pressure


        ' Environment humidity


        ' Device temperature


        ' Input calibrator temperature


        ' Output calibrator temperature
        ' Reference junction temperature

        ' Text and Unit values for as found parameters


        ' Environment temperature before calibration


        ' Environment temperature after calibration


        ' Environment pressure


        ' Environment humidity


        ' Device temperature


        ' Input calibrator temperature


        ' Output calibrator temperature
        ' Reference junction temperature

        Public Property TempUnitCode() As Integer
            Get
                ' Any Integer is accepted and stored in _TempUnitCode with no check and no effect
                ' on the controls.
                Return _TempUnitCode
            End Get
            Set(ByVal Value As Integer)
                _TempUnitCode = Value
            End Set
        End Property

        Public Property PressUnitCode() As Integer
            Get
                ' Any Integer is accepted and stored in _PressUnitCode with no check and no effect
                ' on the controls.
                Return _PressUnitCode
            End Get
            Set(ByVal Value As Integer)
                _PressUnitCode = Value
            End Set
        End Property

        'in average calibration mode, the values are specific
        ''' <summary>
        ''' When True, BeginEdit, CancelEdit and EndEdit return at once, so no entered value
        ''' is parsed or committed.
        ''' </summary>
        Public Property IsAverage() As Boolean
            Get
                Return _IsAverage
            End Get
            Set(ByVal Value As Boolean)
                _IsAverage = Value
            End Set
        End Property


        Public Property IsAsFound() As Boolean
            Get
                ' Any Boolean is stored in _IsAsFound without changing the controls.
                Return _IsAsFound
            End Get
            Set(ByVal Value As Boolean)
                _IsAsFound = Value
            End Set
        End Property


        ''' <summary>
        ''' Passed as the rounding flag to each Value that EndEdit builds from a box; the NaN
        ''' placeholders in BxUpdateFromSource use Value.UseAwayFromZeroRounding instead, so
        ''' changing this property affects only readings parsed on commit.
        ''' </summary>
        Public Property IsRoundAwayFromZero() As Boolean
            Get
                Return _IsRoundAwayFromZero
            End Get
            Set(ByVal Value As Boolean)
                _IsRoundAwayFromZero = Value
            End Set
        End Property

        ''' <summary>
        ''' bInput picks the input or the output group, and the unit text goes to all four unit
        ''' boxes of that group at once. The caption is only stored here; SetPropertyControls copies
        ''' it to the caption label when the control loads, so a call made after loading changes the
        ''' units at once but the caption only when SetPropertyControls runs again.
        ''' </summary>
        Public Sub SetUncertaintyUnit(ByVal bInput As Boolean, ByVal sUnit As String, ByVal sCaption As String)
            If bInput Then
                _sInUnCertCaption = sCaption
                Me.txtInputUncert1Unit.Text = sUnit
                Me.txtInputUncert2Unit.Text = sUnit
                Me.txtInputUncert3Unit.Text = sUnit
                Me.txtInputUncert4Unit.Text = sUnit
            Else
                _sOutUnCertCaption = sCaption
                Me.txtOutputUncert1Unit.Text = sUnit
                Me.txtOutputUncert2Unit.Text = sUnit
                Me.txtOutputUncert3Unit.Text = sUnit
                Me.txtOutputUncert4Unit.Text = sUnit
            End If
        End Sub

        ' Change the temperature dropdown
        Private Sub cboTempUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTempUnit.DropDown
            ' When the temperature unit list opens, its text is set to whatever the device
            ' temperature unit box shows.
            Me.cboTempUnit.Text = Me.txtTempUnit1.Text
        End Sub


        'get the caption for Navigator, return symbol.
        Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
            ' Each reading field and its RESOL companion share one caption taken from the label on
            ' screen, so relabeling done in SetPropertyControls shows up here too; for example
            ' "ICALIBTEMPRESOL" returns the WeightSetBeforeTemp text when the procedure is a
            ' scale. The two unit code fields get localized captions, and any other field falls
            ' through to the base class.
            If sField = "ENVPUNITCODE" Then ' heading of Results table
                Return LangMan.GetuniversalText("Environment_Pressure_Unit", "Environment Pressure Unit")
            ElseIf sField = "TEMPUNCODE" Then ' heading of Results table
                Return LangMan.GetuniversalText("Environment_Temperature_Unit", "Environment Temperature Unit")
            ElseIf sField = "ENVTEMP" Or sField = "ENVTEMPRESOL" Then
                Return Me.lblEnvTemp.Text
            ElseIf sField = "DEVTEMP" Or sField = "DEVTEMPRESOL" Then
                Return Me.lblDevTemp.Text
            ElseIf sField = "ENVTEMPAFTER" Or sField = "ENVTEMPAFTERRESOL" Then
                Return Me.lblEnvTemp2.Text
            ElseIf sField = "ICALIBTEMP" Or sField = "ICALIBTEMPRESOL" Then
                Return Me.lblInCalTEmp.Text
            ElseIf sField = "OCALIBTEMP" Or sField = "OCALIBTEMPRESOL" Then
                Return Me.lblOutCalTemp.Text
            ElseIf sField = "ENVHUMI" Or sField = "ENVHUMIRESOL" Then
                Return Me.lblEnvHum.Text
            ElseIf sField = "ENVPRESSURE" Or sField = "ENVPRESSURERESOL" Then
                Return Me.lblEnvPress.Text
            ElseIf sField = "RJTEMP" Or sField = "RJTEMPRESOL" Then
                Return Me.lblRJTemp.Text
            Else
                Return MyBase.GetFriendlyNameByField(sTable, sField)
            End If
        End Function

        ''' <summary>
        ''' Gives the control a localized display name in place of the type name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return LangMan.GetuniversalText("RESULTPROPERTIES", "Calibration Result Properties")
        End Function

        ''' <summary>
        ''' The temperature unit combo is shown or hidden together with its row label; the pressure,
        ''' humidity and work hours handlers below tie their unit controls to their labels the same
        ''' way.
        ''' </summary>
        Private Sub lblEnvTemp_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEnvTemp.VisibleChanged
            Me.cboTempUnit.Visible = Me.lblEnvTemp.Visible
        End Sub

        Private Sub lblEnvPress_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEnvPress.VisibleChanged
            Me.cboPressUnit.Visible = Me.lblEnvPress.Visible
        End Sub
        Private Sub lblEnvHum_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEnvHum.VisibleChanged
            Me.lblHumiUnit.Visible = Me.lblEnvHum.Visible
        End Sub
        Private Sub lblWorkHours_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblWorkHours.VisibleChanged
            Me.lblTimeSpentUnit.Visible = Me.lblWorkHours.Visible
        End Sub

        ''' <summary>
        ''' Each of the four input uncertainty boxes recomputes the shared caption, so the caption
        ''' stays correct whichever box changes last.
        ''' </summary>
        Private Sub txtInputUncert1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert1.VisibleChanged
            Me.SetInputUnCertCaptionVisibility()
        End Sub

        Private Sub txtInputUncert2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert2.VisibleChanged
            Me.SetInputUnCertCaptionVisibility()
        End Sub

        Private Sub txtInputUncert3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert3.VisibleChanged
            Me.SetInputUnCertCaptionVisibility()
        End Sub

        Private Sub txtInputUncert4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert4.VisibleChanged
            Me.SetInputUnCertCaptionVisibility()
        End Sub

        Private Sub SetInputUnCertCaptionVisibility()
            ' The caption stays visible while at least one of the four boxes is visible: hiding
            ' boxes 1 to 3 keeps it shown through box 4, and only hiding all four hides it.
            Me.lblInputUncertCaption.Visible = Me.txtInputUncert1.Visible Or Me.txtInputUncert2.Visible Or Me.txtInputUncert3.Visible Or Me.txtInputUncert4.Visible
        End Sub

        ''' <summary>
        ''' The output uncertainty boxes follow the same rule for their own caption.
        ''' </summary>
        Private Sub txtOutputUncert1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert1.VisibleChanged
            Me.SetOutputUnCertCaptionVisibility()
        End Sub
        Private Sub txtOutputUncert2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert2.VisibleChanged
            Me.SetOutputUnCertCaptionVisibility()
        End Sub
        Private Sub txtOutputUncert3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert3.VisibleChanged
            Me.SetOutputUnCertCaptionVisibility()
        End Sub
        Private Sub txtOutputUncert4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert4.VisibleChanged
            Me.SetOutputUnCertCaptionVisibility()
        End Sub


        Private Sub SetOutputUnCertCaptionVisibility()
            Me.lblOutputUncertCaption.Visible = Me.txtOutputUncert1.Visible Or Me.txtOutputUncert2.Visible Or Me.txtOutputUncert3.Visible Or Me.txtOutputUncert4.Visible
        End Sub
        ''' <summary>
        ''' SetPropertyControls runs after the base load, so it applies the stored uncertainty
        ''' captions and chooses labels from CalnProcedure and RepeatResult as they stand at that
        ''' point.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            SetPropertyControls()
        End Sub

        ''' <summary>
        ''' Changes to the captions, the procedure or the result made after this runs show on screen
        ''' only when it runs again.
        ''' </summary>
        Private Sub SetPropertyControls()

            Me.lblInputUncertCaption.Text = _sInUnCertCaption
            Me.lblOutputUncertCaption.Text = _sOutUnCertCaption
            ' For a scale the two calibrator temperature rows are relabeled as weight set
            ' temperatures; GetFriendlyNameByField and the EndEdit error messages read these
            ' labels, so they change with them.
            If CalnProcedure IsNot Nothing AndAlso CalnProcedure.InstruFunction.IsScale() Then
                Me.lblInCalTEmp.Text = LangMan.GetuniversalText("WeightSetBeforeTemp", "Weight Set Temperature")
                Me.lblOutCalTemp.Text = LangMan.GetuniversalText("WeightSetAfterTemp", "Weight Set Temperature 2")
            Else
                Me.lblInCalTEmp.Text = LangMan.GetuniversalText("InputCalibratorTemp", "Input Calibrator Temperature")
                Me.lblOutCalTemp.Text = LangMan.GetuniversalText("OutputCalibratorTemp", "Output Calibrator Temperature")
            End If
            ' The reference junction row is shown when there is no result or the result uses a
            ' reference junction. Hiding it does not clear txtRJTemp, so EndEdit still parses
            ' any text left in it.
            If Me.RepeatResult Is Nothing Or (Me.RepeatResult IsNot Nothing AndAlso Me.RepeatResult.IsRjInUse()) Then
                Me.lblRJTemp.Visible = True
                Me.txtRJTemp.Visible = True
            Else
                Me.lblRJTemp.Visible = False
                Me.txtRJTemp.Visible = False
            End If

        End Sub

        ''' <summary>
        ''' The order of steps matters: fields are reset to NaN placeholders and the boxes emptied
        ''' before the base call, the _AT flags are cleared and the old_ baseline is recorded after
        ''' it, and only then are boxes filled. A box whose field the base call leaves illegal
        ''' therefore stays blank instead of showing text from the previous record.
        ''' </summary>
        Public Overrides Sub BxUpdateFromSource()
            'Environment humidity
            envHumiValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            'Environment pressure
            envPressureValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            'Environment temperature before calibration
            envTempValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            'Environment temperature after calibration
            envTemp2Value = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            'Device temperature
            devTempValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            'Input calibrator temperature
            iCalibTempValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            'Output calibrator temperature
            oCalibTempValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            'Reference junction temperature

            rjTempValue = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            ' Clearing all eight reading boxes here is what lets the checks below leave a box
            ' empty for a missing reading; the uncertainty boxes are not touched.
            Me.txtEnvHumi.Text = ""
            Me.txtEnvPress.Text = ""
            Me.txtEnvTemp.Text = ""
            Me.txtEnvTemp2.Text = ""
            Me.txtDevTemp.Text = ""

            Me.txtInCalTemp.Text = ""
            Me.txtOutCalTemp.Text = ""

            Me.txtRJTemp.Text = ""

            ' The baseline recorded below comes from whatever the fields hold after this call.
            MyBase.BxUpdateFromSource()

            ' Environment humidity
            envHumiValue_AT = False


            ' Environment pressure
            envPressureValue_AT = False


            ' Environment temperature before calibration
            envTempValue_AT = False


            ' Environment temperature after calibration
            envTemp2Value_AT = False


            ' Device temperature
            devTempValue_AT = False


            ' Input calibrator temperature
            iCalibTempValue_AT = False


            ' Output calibrator temperature
            oCalibTempValue_AT = False
            ' Reference junction temperature
            rjTempValue_AT = False

            ' Recorded after the base load and before any edit, so the old_ fields and their
            ' cleared _AT flags reflect the record as loaded.
            old_envHumiValue = Me.envHumiValue
            old_envPressureValue = Me.envPressureValue
            old_envTempValue = Me.envTempValue
            old_envTemp2Value = Me.envTemp2Value
            old_devTempValue = Me.devTempValue
            old_iCalibTempValue = Me.iCalibTempValue
            old_oCalibTempValue = Me.oCalibTempValue
            old_rjTempValue = Me.rjTempValue
            ' Environment humidity
            old_envHumiValue_AT = False


            ' Environment pressure
            old_envPressureValue_AT = False


            ' Environment temperature before calibration
            old_envTempValue_AT = False


            ' Environment temperature after calibration
            old_envTemp2Value_AT = False


            ' Device temperature
            old_devTempValue_AT = False


            ' Input calibrator temperature
            old_iCalibTempValue_AT = False


            ' Output calibrator temperature
            old_oCalibTempValue_AT = False
            ' Reference junction temperature
            old_rjTempValue_AT = False
            ' Each of the eight readings is written to its box through its own ToString only when
            ' it is legal, so the displayed format comes from the Value.
            If Not envHumiValue.IsIllegalValue Then
                Me.txtEnvHumi.Text = envHumiValue.ToString()
            End If

            If Not envPressureValue.IsIllegalValue Then
                Me.txtEnvPress.Text = envPressureValue.ToString()


            End If
            If Not envTempValue.IsIllegalValue Then
                Me.txtEnvTemp.Text = envTempValue.ToString()


            End If
            If Not envTemp2Value.IsIllegalValue Then
                Me.txtEnvTemp2.Text = envTemp2Value.ToString()


            End If
            If Not devTempValue.IsIllegalValue Then
                Me.txtDevTemp.Text = devTempValue.ToString()

            End If

            If Not iCalibTempValue.IsIllegalValue Then
                Me.txtInCalTemp.Text = iCalibTempValue.ToString()


            End If
            If Not oCalibTempValue.IsIllegalValue Then
                Me.txtOutCalTemp.Text = oCalibTempValue.ToString()

            End If
            If Not rjTempValue.IsIllegalValue Then
                Me.txtRJTemp.Text = rjTempValue.ToString()

            End If
        End Sub

        Public Overrides Sub BeginEdit()
            If Me.IsAverage Then
                Return
            End If
            ' BeginEdit, CancelEdit and EndEdit all skip the base call under the same flag, so the
            ' base calls stay paired as long as IsAverage does not change between them.
            MyBase.BeginEdit()
        End Sub

        Public Overrides Sub CancelEdit()
            If Me.IsAverage Then
                Return
            End If
            MyBase.CancelEdit()
        End Sub

        ''' <summary>
        ''' In average mode nothing is parsed or committed. Otherwise the boxes are parsed in a
        ''' fixed order: humidity, pressure, temperature before, temperature after, device, input
        ''' calibrator, output calibrator, reference junction. The first box that fails gets the
        ''' focus and its label is named in the error. The fields after it stay Nothing, and
        ''' MyBase.EndEdit is not reached, so nothing is committed.
        ''' </summary>
        Public Overrides Sub EndEdit()
            ' In average mode the fields keep the values from the last load; otherwise each is
            ' reset to Nothing below, so a blank box ends as Nothing instead of keeping the loaded
            ' value.
            If Me.IsAverage Then
                Return
            End If
            ' Environment humidity
            envHumiValue = Nothing

            ' Environment pressure
            envPressureValue = Nothing

            ' Environment temperature before calibration
            envTempValue = Nothing

            ' Environment temperature after calibration
            envTemp2Value = Nothing

            ' Device temperature
            devTempValue = Nothing

            ' Input calibrator temperature
            iCalibTempValue = Nothing

            ' Output calibrator temperature
            oCalibTempValue = Nothing
            'Reference junction temperature
            rjTempValue = Nothing

            ' Each box has its own Try so the error names the right label; only FormatException is
            ' caught, so any other exception from the Value constructor leaves without moving the
            ' focus or building the localized message.
            Try
                ' Trim makes a whitespace-only box count as blank, leaving the field Nothing
                ' instead of trying to parse spaces.
                If Trim(Me.txtEnvHumi.Text).Length > 0 Then
                    envHumiValue = New Value(Me.txtEnvHumi.Text, _IsRoundAwayFromZero)
                End If
            Catch e As FormatException
                ' Focus moves to the failing box before the throw, so the user lands on the text
                ' to correct.
                txtEnvHumi.Focus()
                ' The row label fills the %1 slot of the wrong_data2 message.
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblEnvHum.Text))

            End Try
            Try
                If Trim(Me.txtEnvPress.Text).Length > 0 Then
                    envPressureValue = New Value(Me.txtEnvPress.Text, _IsRoundAwayFromZero)


                End If
            Catch e As FormatException
                txtEnvPress.Focus()
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblEnvPress.Text))
            End Try
            Try
                If Trim(Me.txtEnvTemp.Text).Length > 0 Then
                    envTempValue = New Value(Me.txtEnvTemp.Text, _IsRoundAwayFromZero)
                End If
            Catch e As FormatException
                txtEnvTemp.Focus()
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblEnvTemp.Text))
            End Try
            Try
                If Trim(Me.txtEnvTemp2.Text).Length > 0 Then
                    envTemp2Value = New Value(Me.txtEnvTemp2.Text, _IsRoundAwayFromZero)
                End If
            Catch e As FormatException
                txtEnvTemp2.Focus()
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblEnvTemp2.Text))
            End Try
            Try
                If Trim(Me.txtDevTemp.Text).Length > 0 Then
                    devTempValue = New Value(Me.txtDevTemp.Text, _IsRoundAwayFromZero)
                End If
            Catch e As FormatException
                txtDevTemp.Focus()
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblDevTemp.Text))
            End Try
            Try
                If Trim(Me.txtInCalTemp.Text).Length > 0 Then
                    iCalibTempValue = New Value(Me.txtInCalTemp.Text, _IsRoundAwayFromZero)

                End If
            Catch e As FormatException
                txtInCalTemp.Focus()
                ' For a scale procedure lblInCalTEmp holds the weight set caption set in
                ' SetPropertyControls, so the message names that row under that caption.
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblInCalTEmp.Text))
            End Try
            Try
                If Trim(Me.txtOutCalTemp.Text).Length > 0 Then
                    oCalibTempValue = New Value(Me.txtOutCalTemp.Text, _IsRoundAwayFromZero)
                End If
            Catch e As FormatException
                txtOutCalTemp.Focus()
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblOutCalTemp.Text))
            End Try
            Try
                If Trim(Me.txtRJTemp.Text).Length > 0 Then
                    rjTempValue = New Value(Me.txtRJTemp.Text, _IsRoundAwayFromZero)
                End If
            Catch e As FormatException
                txtRJTemp.Focus()
                Throw New BxErrorMessageException(LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", lblRJTemp.Text))
            End Try

            ' Hidden uncertainty boxes are emptied before the base commit, so the commit sees them
            ' blank and not a value the user could not see. Moving this after MyBase.EndEdit
            ' would commit the hidden text.
            If Not Me.txtInputUncert1.Visible Then
                Me.txtInputUncert1.Text = ""
            End If
            If Not Me.txtInputUncert2.Visible Then
                Me.txtInputUncert2.Text = ""
            End If
            If Not Me.txtInputUncert3.Visible Then
                Me.txtInputUncert3.Text = ""
            End If
            If Not Me.txtInputUncert4.Visible Then
                Me.txtInputUncert4.Text = ""
            End If
            If Not Me.txtOutputUncert1.Visible Then
                Me.txtOutputUncert1.Text = ""
            End If
            If Not Me.txtOutputUncert2.Visible Then
                Me.txtOutputUncert2.Text = ""
            End If
            If Not Me.txtOutputUncert3.Visible Then
                Me.txtOutputUncert3.Text = ""
            End If
            If Not Me.txtOutputUncert4.Visible Then
                Me.txtOutputUncert4.Text = ""
            End If
            ' Reached only when all eight reading boxes parsed or were blank and the hidden
            ' uncertainty boxes were emptied; the uncertainty boxes are not parsed by this method.
            MyBase.EndEdit()
        End Sub


        ''' <summary>
        ''' The device temperature unit box is shown only while its row label is visible; the next
        ''' four handlers do the same for the input calibrator, output calibrator, reference
        ''' junction and after-calibration rows.
        ''' </summary>
        Private Sub lblDevTemp_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDevTemp.VisibleChanged
            Me.txtTempUnit1.Visible = Me.lblDevTemp.Visible
        End Sub

        Private Sub lblInCalTEmp_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInCalTEmp.VisibleChanged
            Me.txtTempUnit2.Visible = Me.lblInCalTEmp.Visible
        End Sub

        Private Sub lblOutCalTemp_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOutCalTemp.VisibleChanged
            Me.txtTempUnit3.Visible = Me.lblOutCalTemp.Visible
        End Sub

        Private Sub lblRJTemp_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRJTemp.VisibleChanged
            Me.txtTempUnit4.Visible = Me.lblRJTemp.Visible
        End Sub

        Private Sub lblEnvTemp2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEnvTemp2.VisibleChanged
            Me.txtTempUnit5.Visible = Me.lblEnvTemp2.Visible
        End Sub

        ''' <summary>
        ''' Each uncertainty unit box follows its own row label, whether or not the value box beside
        ''' it is visible.
        ''' </summary>
        Private Sub lblInputUncert1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInputUncert1.VisibleChanged
            Me.txtInputUncert1Unit.Visible = Me.lblInputUncert1.Visible
        End Sub

        Private Sub lblInputUncert2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInputUncert2.VisibleChanged
            Me.txtInputUncert2Unit.Visible = Me.lblInputUncert2.Visible
        End Sub

        Private Sub lblInputUncert3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInputUncert3.VisibleChanged
            Me.txtInputUncert3Unit.Visible = Me.lblInputUncert3.Visible
        End Sub

        Private Sub lblInputUncert4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInputUncert4.VisibleChanged
            Me.txtInputUncert4Unit.Visible = Me.lblInputUncert4.Visible
        End Sub

        Private Sub lblOutputUncert1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOutputUncert1.VisibleChanged
            Me.txtOutputUncert1Unit.Visible = Me.lblOutputUncert1.Visible
        End Sub

        Private Sub lblOutputUncert2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOutputUncert2.VisibleChanged
            Me.txtOutputUncert2Unit.Visible = Me.lblOutputUncert2.Visible
        End Sub

        Private Sub lblOutputUncert3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOutputUncert3.VisibleChanged
            Me.txtOutputUncert3Unit.Visible = Me.lblOutputUncert3.Visible
        End Sub

        Private Sub lblOutputUncert4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOutputUncert4.VisibleChanged
            Me.txtOutputUncert4Unit.Visible = Me.lblOutputUncert4.Visible
        End Sub
        ''' <summary>
        ''' While _bInit is set the unit box is not moved; otherwise it takes the value box's Top so
        ''' both sit on one line after any relocation, and only Top is copied, so the unit box keeps
        ''' its own Left.
        ''' </summary>
        Private Sub txtInputUncert1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert1.LocationChanged
            If Not _bInit Then
                Me.txtInputUncert1Unit.Top = Me.txtInputUncert1.Top
            End If
        End Sub

        Private Sub txtInputUncert2_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert2.LocationChanged
            If Not _bInit Then
                Me.txtInputUncert2Unit.Top = Me.txtInputUncert2.Top
            End If
        End Sub

        Private Sub txtInputUncert3_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert3.LocationChanged
            If Not _bInit Then
                Me.txtInputUncert3Unit.Top = Me.txtInputUncert3.Top
            End If
        End Sub

        Private Sub txtInputUncert4_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputUncert4.LocationChanged
            If Not _bInit Then
                Me.txtInputUncert4Unit.Top = Me.txtInputUncert4.Top
            End If
        End Sub

        ''' <summary>
        ''' The output uncertainty rows use the same Top tracking, also suspended while _bInit is
        ''' set.
        ''' </summary>
        Private Sub txtOutputUncert1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert1.LocationChanged
            If Not _bInit Then
                Me.txtOutputUncert1Unit.Top = Me.txtOutputUncert1.Top
            End If
        End Sub

        Private Sub txtOutputUncert2_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert2.LocationChanged
            If Not _bInit Then
                Me.txtOutputUncert2Unit.Top = Me.txtOutputUncert2.Top
            End If
        End Sub

        Private Sub txtOutputUncert3_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert3.LocationChanged
            If Not _bInit Then
                Me.txtOutputUncert3Unit.Top = Me.txtOutputUncert3.Top
            End If
        End Sub

        Private Sub txtOutputUncert4_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputUncert4.LocationChanged
            If Not _bInit Then
                Me.txtOutputUncert4Unit.Top = Me.txtOutputUncert4.Top
            End If
        End Sub
    End Class
End Namespace
