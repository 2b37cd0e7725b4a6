' Lets the user enter a serial number for either a calibrator or a calibrator module, choosing the
' mode from the runtime type of the object passed to the constructor. The constructor stores that
' object, sets the mode flag and then fills the descriptive text through SetDefaultValues. The OK
' handler, also reached by pressing Enter in the serial box, rejects an empty serial or one the
' calibrator service already knows. For modules it also rejects serials already present in the
' supplied dictionary.
Imports BrideLia
Imports SelsaRel
Imports ValleRo
Imports ValtaRa
Imports PrivoTia
Imports JalriZo
Imports RenmeNia
Imports TalbedexLang

Partial Public Class frmSerialNumber
    Dim _bxCalibrator As PrivoTia.BxCalibrator = Nothing
    Dim _bxModule As PrivoTia.BxModule = Nothing
    Dim _calService As ValleRo.ICalibratorServices
    ''' <summary>
    ''' Set only in the constructor; every later method branches on it to choose calibrator or
    ''' module handling.
    ''' </summary>
    Dim _isCalibrator As Boolean
    ''' <summary>
    ''' Assigned only in module mode; its keys are compared as "model : serial" strings in the OK
    ''' handler.
    ''' </summary>
    Dim _dicModules As IDictionary

    Sub New(ByVal bxObject As Object, ByVal calService As ValleRo.ICalibratorServices, ByVal dicModules As IDictionary)
        InitializeComponent()
        _calService = calService

        ' Skip is disabled here, so only module entry can be skipped.
        If TypeOf bxObject Is PrivoTia.BxCalibrator Then
            _bxCalibrator = bxObject
            _isCalibrator = True
            btnSkip.Enabled = False
        End If

        If TypeOf bxObject Is PrivoTia.BxModule Then
            _bxModule = bxObject
            _isCalibrator = False
            btnSkip.Enabled = True
            _dicModules = dicModules
        End If

        txtSerialNumber.ReadOnly = False

        ' Must follow the field assignments above, because SetDefaultValues reads the mode flag
        ' and the stored object.
        SetDefaultValues()
        lblCalibrator.Refresh()
    End Sub

    Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK.Click
        If _isCalibrator Then 'calibrator
            If txtSerialNumber.Text = "" Then
                Dim str As String = LangMan.GetDialogText("serial_number_empty", "Serial number must be defined.")
                MessageBox.Show(str, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Setting DialogResult back to None keeps the form open so the user can correct
                ' the entry.
                Me.DialogResult = DialogResult.None
                Exit Sub
            Else
                ' A serial is rejected when the service returns a non-empty code for this model
                ' and serial pair.
                If _calService.GetCalibratorCode( _
                    New ValtaRa.CalibratorID(CType(_bxCalibrator, ValtaRa.CalrModel).Model, txtSerialNumber.Text)).ToString <> "" Then
                    Dim str As String = LangMan.GetDialogText("InvalidCalibratorSerial", "Calibrator serial already exists!")
                    MessageBox.Show(str, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.DialogResult = DialogResult.None
                    Exit Sub
                End If
            End If
        Else 'calibrator module
            If txtSerialNumber.Text = "" Then
                Dim str As String = LangMan.GetDialogText("serial_number_empty", "Serial number must be defined.")
                MessageBox.Show(str, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.None
                Exit Sub
            Else
                If _calService.GetCalModuleCodeFromCalID( _
                New ValtaRa.ModuleID(CType(_bxModule, ValtaRa.Module).Model.Model, txtSerialNumber.Text)).ToString <> "" Then
                    Dim str As String = LangMan.GetDialogText("InvalidModuleSerial", "Module serial already exists!")
                    MessageBox.Show(str, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.DialogResult = DialogResult.None
                    Exit Sub
                ElseIf _dicModules.Contains(CType(_bxModule, ValtaRa.Module).Model.Model & " : " & txtSerialNumber.Text) = True Then
                    Dim str As String = LangMan.GetDialogText("InvalidModuleSerial", "Module serial already exists!")
                    MessageBox.Show(str, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.DialogResult = DialogResult.None
                    Exit Sub
                End If
            End If

        End If
    End Sub

    Public Sub SetDefaultValues()
        If _isCalibrator Then
            lblCalibrator.Visible = True
            lblModule.Visible = False
            ' Shown as "manufacturer : model", for example "Acme : C10".
            txtCalibrator.Text = CType(_bxCalibrator, ValtaRa.CalrModel).Manufacturer + " : " + CType(_bxCalibrator, ValtaRa.CalrModel).Model
        Else
            lblCalibrator.Visible = False
            lblModule.Visible = True
            ' Joins the module's manufacturer, the model of its parent calibrator and the module's
            ' own model, separated by " : ".
            txtCalibrator.Text = CType(_bxModule, ValtaRa.Module).Model.Manufacturer + " : " +
                                 CType(CType(_bxModule, ValtaRa.DAModule).Calr, ValtaRa.CalrModel).Model + " : " +
                                 CType(_bxModule, ValtaRa.Module).Model.Model
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSkip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSkip.Click
        ' Closes without validating or storing a serial, the same as Cancel.
        Me.Close()
    End Sub

    Private Sub txtSerialNumber_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSerialNumber.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' OK is set before validation so the form can close on success; a failed check resets
            ' it to None.
            Me.DialogResult = DialogResult.OK
            butOK_Click(sender, e)
        End If
    End Sub

End Class
