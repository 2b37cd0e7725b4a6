' Edits a custom sensor's name, coefficients R0, A, B and C, low and high limits and resolution,
' either for a new sensor (code 0) or for an existing one. The constructor fills the fields,
' splitting each coefficient into a mantissa text box and an exponent combo index, and converts
' the stored limits from Celsius into the display unit. OK validates the fields, rebuilds each
' coefficient as mantissa times 10^-(index+1), converts the limits back to Celsius, and adds or
' updates the sensor in the shared list. RangeBelowZero decides whether C is used, and it is
' consulted at construction, on low-limit edits, during validation and on save.
Option Explicit On
Option Strict On

Imports BrideLia.DataAware
Imports ValtaRa
Imports TalbedexLang
Imports SytaFen
Public Class frmCustomSensorConfiguration

    Private _sensorTypeList As SensorTypeList = Nothing
    ''' <summary>
    ''' Unit the limits are shown and typed in; it is replaced in the constructor by the unit looked
    ''' up from the given code.
    ''' </summary>
    Private _funcUnit As New MeasUnit
    ''' <summary>
    ''' Unit the limits are stored in; every limit conversion goes between this and _funcUnit.
    ''' </summary>
    Private _celsiusUnit As New MeasUnit
    ''' <summary>
    ''' Zero means a new sensor. After a successful OK it holds the code returned by the list, so
    ''' callers can read which sensor was saved.
    ''' </summary>
    Public sensorCode As Integer = 0

    Public Sub New(ByVal SensorTypeList As BrideLia.DataAware.SensorTypeList, ByVal SensorCode As Integer, ByVal UnitCode As Integer)
        MyBase.New()

        InitializeComponent()
        ' Me is required because VB names are case-insensitive, so the parameter SensorCode hides
        ' this field.
        Me.sensorCode = SensorCode
        _sensorTypeList = SensorTypeList
        _funcUnit = SensorTypeList.GetUnit(UnitCode)
        _celsiusUnit = SensorTypeList.GetUnit(ValtaRa.Unit.C.UnitCode)

        txtName.ReadOnly = False
        txtR0.ReadOnly = False
        txtA.ReadOnly = False
        txtB.ReadOnly = False
        txtC.ReadOnly = False
        txtLowLimit.ReadOnly = False
        txtHighLimit.ReadOnly = False

        ' A zero code gets the default set; any other code is loaded from the list.
        If Me.sensorCode = 0 Then
            SetDefaultValues()
        Else

            Dim sensor As SensorCallendarVanDusen
            sensor = SensorTypeList.GetSensorCallendarVanDusen(SensorCode)

            If String.IsNullOrEmpty(sensor.Name) Then
                txtName.Text = ""
            Else
                txtName.Text = sensor.Name
            End If

            If Double.IsNaN(sensor.R0) Then
                txtR0.Text = ""
            Else
                txtR0.Text = sensor.R0.ToString()
            End If

            ' Only the mantissa goes in the text box; the power of ten is shown by the matching
            ' combo index set below.
            txtA.Text = RemoveExponent(sensor.A)
            txtB.Text = RemoveExponent(sensor.B)
            txtC.Text = RemoveExponent(sensor.C)


            If Double.IsNaN(sensor.LowLimit) Then
                txtLowLimit.Text = ""
            Else
                ' The stored Celsius limit is converted into the display unit. The save path makes
                ' the reverse call with the unit arguments swapped.
                txtLowLimit.Text = CStr(MeasUnit.Recalculate(_funcUnit, New ValtaRa.Value(sensor.LowLimit.ToString, Value.UseAwayFromZeroRounding), _celsiusUnit))
            End If

            If Double.IsNaN(sensor.HighLimit) Then
                txtHighLimit.Text = ""
            Else
                txtHighLimit.Text = CStr(MeasUnit.Recalculate(_funcUnit, New ValtaRa.Value(sensor.HighLimit.ToString, Value.UseAwayFromZeroRounding), _celsiusUnit))
            End If

            If String.IsNullOrEmpty(_funcUnit.Symbol) Then
                txtLowLimitUnit.Text = ""
                txtHighLimitUnit.Text = ""
            Else
                txtLowLimitUnit.Text = _funcUnit.Symbol
                txtHighLimitUnit.Text = _funcUnit.Symbol
            End If


            ' The index is the inverse of the 10^-(index+1) factor used on save, so reloading and
            ' saving unchanged keeps the coefficient; -1 leaves the combo unselected.
            cboAUnit.SelectedIndex = SetExponentIndexInCombo(sensor.A, cboAUnit.Items.Count)
            cboBUnit.SelectedIndex = SetExponentIndexInCombo(sensor.B, cboBUnit.Items.Count)
            cboCUnit.SelectedIndex = SetExponentIndexInCombo(sensor.C, cboCUnit.Items.Count)

            Dim reso As Helpers = New Helpers
            ' Selects the resolution item whose text equals the converted stored resolution; if
            ' none matches, the selection stays empty and validation will reject OK.
            For Each CurrentSerial As String In cboResolution.Items
                If (reso.ConvertResolution(sensor.resolution) = CurrentSerial) Then
                    cboResolution.SelectedItem = CurrentSerial
                    Exit For
                End If
            Next

        End If


        ' The C controls must match the loaded or default low limit before the user edits
        ' anything.
        If RangeBelowZero() Then
            txtC.Enabled = True
            lblC.Enabled = True
            cboCUnit.Enabled = True
        Else
            txtC.Enabled = False
            lblC.Enabled = False
            cboCUnit.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Returns the mantissa of val, keeping the significant-digit count val had as plain text
    ''' rather than the six decimals of the "E" format. NaN or any failure gives an empty string.
    ''' </summary>
    Private Function RemoveExponent(ByVal val As Double) As String
        Dim ret As String
        If Double.IsNaN(val) Then
            ret = ""
        Else
            Try
                Dim significantNumbersFunc As Integer = (New ValtaRa.Value(val.ToString, Value.UseAwayFromZeroRounding)).SignificantNumbers

                Dim s As String = val.ToString("E")
                Dim tempVal As New ValtaRa.Value(s.Substring(0, s.IndexOf("E")), Value.UseAwayFromZeroRounding)
                tempVal.SignificantNumbers = significantNumbersFunc
                ret = tempVal.ToString()
            Catch
                ret = ""
            End Try

        End If
        Return ret
    End Function

    ''' <summary>
    ''' Returns the combo index for val's power of ten, or -1 when it falls outside 0 to maxIndex-1.
    ''' For example, the default A of 3.9083 with index 2 saves as 3.9083e-3, so loading 0.0039083
    ''' should yield 2 again.
    ''' </summary>
    Private Function SetExponentIndexInCombo(ByVal val As Double, ByVal maxIndex As Integer) As Integer
        If Double.IsNaN(val) Then
            Return -1
        End If
        Dim temp As New ValtaRa.Value(val.ToString, Value.UseAwayFromZeroRounding)
        If temp.Resolution - temp.SignificantNumbers >= 0 AndAlso temp.Resolution - temp.SignificantNumbers < maxIndex Then
            Return temp.Resolution - temp.SignificantNumbers
        Else
            Return -1
        End If

    End Function

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim invalField As String = ValidateSensor()
        If invalField = "" Then
            Dim sensor As New SensorCallendarVanDusen(0)
            sensor.Name = txtName.Text
            sensor.R0 = CDbl(txtR0.Text)
            ' Index 0 means 10^-1, so the combo's first entry is one tenth; index 2 with mantissa
            ' 3.9083 gives 0.0039083.
            sensor.A = CDbl(txtA.Text) * (10 ^ -(cboAUnit.SelectedIndex + 1))
            sensor.B = CDbl(txtB.Text) * (10 ^ -(cboBUnit.SelectedIndex + 1))
            ' C is assigned only while the range reaches below zero, mirroring the disabled C
            ' controls.
            If RangeBelowZero() Then
                sensor.C = CDbl(txtC.Text) * (10 ^ -(cboCUnit.SelectedIndex + 1))
            End If
            sensor.LowLimit = ValtaRa.MeasUnit.Recalculate(_celsiusUnit, New ValtaRa.Value(txtLowLimit.Text, Value.UseAwayFromZeroRounding), _funcUnit)
            sensor.HighLimit = ValtaRa.MeasUnit.Recalculate(_celsiusUnit, New ValtaRa.Value(txtHighLimit.Text, Value.UseAwayFromZeroRounding), _funcUnit)
            Dim reso As New SytaFen.Helpers
            ' A freshly constructed NumberFormatInfo is culture-independent with "." as the
            ' decimal separator, so item texts such as "0.01" parse the same under any user
            ' culture.
            Dim np As New System.Globalization.NumberFormatInfo
            If Not (cboResolution.SelectedItem Is Nothing) Then
                sensor.resolution = reso.ConvertBackResolution(Convert.ToDouble(cboResolution.SelectedItem.ToString(), np))
            End If
            ' An existing sensor passes its own code to the name check; a new one passes 0.
            If sensorCode <> 0 Then
                If _sensorTypeList.SensorNameExists(sensor.Name, sensorCode) Then
                    Dim invalName As String = LangMan.GetDialogText("InvalidSensorName", "Sensor name already exists!")
                    MessageBox.Show(invalName + invalField, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Resetting DialogResult to None keeps the modal form open so the user can
                    ' correct the name.
                    Me.DialogResult = Windows.Forms.DialogResult.None
                Else
                    ' The list returns the code to keep, which becomes the form's result.
                    sensorCode = _sensorTypeList.UpdateCustomSensor(sensorCode, sensor)
                End If
            Else
                If _sensorTypeList.SensorNameExists(sensor.Name, 0) Then
                    Dim invalName As String = LangMan.GetDialogText("InvalidSensorName", "Sensor name already exists!")
                    MessageBox.Show(invalName + invalField, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.DialogResult = Windows.Forms.DialogResult.None
                Else
                    sensorCode = _sensorTypeList.AddNewCustomSensor(sensor)
                End If
            End If

        Else
            Dim invalParameter As String = LangMan.GetDialogText("InvalidSensorParameter", "Invalid sensor parameter: ")
            MessageBox.Show(invalParameter + invalField, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    ''' <summary>
    ''' Returns the caption of the first invalid field's label, or an empty string when all pass.
    ''' The check order decides which field is reported when several are wrong.
    ''' </summary>
    Private Function ValidateSensor() As String
        If txtName.Text.Trim.Length <= 0 Then
            Return lblName.Text
        End If
        If Not IsNumeric(txtR0.Text.Trim) Then
            Return lblR0.Text
        End If
        If CDbl(txtR0.Text.Trim) < 1 Or CDbl(txtR0.Text.Trim) > 2000 Then
            Return lblR0.Text
        End If
        If Not IsNumeric(txtA.Text.Trim) Then
            Return lblA.Text
        End If
        ' The A mantissa must lie in 1 to 9 and needs an exponent; B must lie in -9 to -1 and C in
        ' -9 to 0.
        If CDbl(txtA.Text) < 1 Or CDbl(txtA.Text) > 9 Or cboAUnit.SelectedIndex = -1 Then
            Return lblA.Text
        End If
        If Not IsNumeric(txtB.Text.Trim) Then
            Return lblB.Text
        End If
        If CDbl(txtB.Text) > -1 Or CDbl(txtB.Text) < -9 Or cboBUnit.SelectedIndex = -1 Then
            Return lblB.Text
        End If

        If RangeBelowZero() Then
            If Not IsNumeric(txtC.Text.Trim) Then
                Return lblC.Text
            End If
            If CDbl(txtC.Text) > 0 Or CDbl(txtC.Text) < -9 Or cboCUnit.SelectedIndex = -1 Then
                Return lblC.Text
            End If
        Else
            ' When C is unused, its text is forced to "0" so a stale entry is not left in the
            ' disabled box.
            txtC.Text = "0"
        End If

        If Not IsNumeric(txtLowLimit.Text.Trim) Then
            Return lblLowLimit.Text
        End If

        If Not IsNumeric(txtHighLimit.Text.Trim) Then
            Return lblHighLimit.Text
        End If

        ' A high limit below the low limit is reported against the low-limit label. Equal limits
        ' pass.
        If CDbl(txtHighLimit.Text.Trim) < CDbl(txtLowLimit.Text.Trim) Then
            Return lblLowLimit.Text
        End If
        If cboResolution.SelectedItem Is Nothing Then
            Return lblResolution.Text
        End If
        Return ""
    End Function

    Private Sub ButSetDefaultValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSetDefaultValues.Click
        SetDefaultValues()
    End Sub

    Public Sub SetDefaultValues()
        txtName.Text = "TestSensor"
        txtR0.Text = "100"
        txtA.Text = (New ValtaRa.Value("3.9083", Value.UseAwayFromZeroRounding)).ToString
        txtB.Text = (New ValtaRa.Value("-5.775", Value.UseAwayFromZeroRounding)).ToString
        txtC.Text = (New ValtaRa.Value("-4.183", Value.UseAwayFromZeroRounding)).ToString
        cboAUnit.SelectedIndex = 2
        cboBUnit.SelectedIndex = 6
        cboCUnit.SelectedIndex = 11
        ' The defaults are -200 and 850 in Celsius, converted into the display unit. Setting the
        ' low-limit text raises TextChanged, which updates the C controls.
        txtLowLimit.Text = CStr(ValtaRa.MeasUnit.Recalculate(_funcUnit, New ValtaRa.Value("-200", Value.UseAwayFromZeroRounding), _celsiusUnit))
        txtHighLimit.Text = CStr(ValtaRa.MeasUnit.Recalculate(_funcUnit, New ValtaRa.Value("850", Value.UseAwayFromZeroRounding), _celsiusUnit))
        txtLowLimitUnit.Text = _funcUnit.Symbol
        txtHighLimitUnit.Text = _funcUnit.Symbol
        cboResolution.SelectedItem = "0.01"
    End Sub

    ''' <summary>
    ''' Only the text boxes are cleared, and combo selections remain. The emptied low limit counts
    ''' as below zero, so TextChanged enables the C controls.
    ''' </summary>
    Private Sub butClearFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClearFields.Click
        txtName.Text = ""
        txtR0.Text = ""
        txtA.Text = ""
        txtB.Text = ""
        txtC.Text = ""
        txtLowLimit.Text = ""
        txtHighLimit.Text = ""
    End Sub

    Private Sub txtLowLimit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLowLimit.TextChanged
        If RangeBelowZero() Then
            txtC.Enabled = True
            lblC.Enabled = True
            cboCUnit.Enabled = True
        Else
            txtC.Enabled = False
            lblC.Enabled = False
            cboCUnit.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Converts the typed low limit to Celsius and tests for a negative value: -200 gives True,
    ''' while 0 gives False. Non-numeric text also returns True, keeping C editable while the limit
    ''' is incomplete.
    ''' </summary>
    Private Function RangeBelowZero() As Boolean
        If IsNumeric(txtLowLimit.Text.Trim) Then
            If MeasUnit.Recalculate(_celsiusUnit, New ValtaRa.Value(txtLowLimit.Text, Value.UseAwayFromZeroRounding), _funcUnit) < 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

End Class
