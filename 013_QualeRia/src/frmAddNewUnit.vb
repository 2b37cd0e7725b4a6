' A dialog for creating or editing a user-defined measurement unit from a symbol, a reference unit
' and a factor. The constructor fills the reference-unit combo from the given UnitList, keeping
' only entries with a negative DbCode. When a nonzero unitCode is passed, it preloads that unit's
' symbol, factor and reference unit. OK validates the input and calls the same UnitList to update
' or add the unit, storing the returned code in unitCode.
Imports JalriZo
Imports ValtaRa
Imports ValleRo.RenleRo
Imports SytaFen.Common.ToolBarRequest
Imports BrideLia.DataAware
Imports BrideLia.msgBox
Imports SytaFen.Common.BxMenu
Imports ValleRo
Imports SytaFen.Common.ControlLayout
Imports FenlaTec

Public Class frmAddNewUnit
    Inherits JalriZo.Form

    ''' <summary>
    ''' Zero means a new unit; otherwise it is the unit being edited. After a valid OK it holds the
    ''' code returned by the UnitList.
    ''' </summary>
    Public unitCode As Int32 = 0

    Public Sub New(measUnitList As UnitList, unitCode As Int32)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        cboRefernceUnit.BxListSource = measUnitList
        cboRefernceUnit.BxUpdateFromSource()
        ' Walking backwards lets RemoveAt(i) shift only items already visited, so no entry is
        ' skipped.
        For i = cboRefernceUnit.Items.Count - 1 To 0 Step -1
            Dim lo = TryCast(cboRefernceUnit.Items(i), ListObj)
            If lo IsNot Nothing Then
                If lo.DbCode >= 0 Then
                    cboRefernceUnit.Items.RemoveAt(i)
                End If
            End If
        Next

        txtFactor.Text = "1"
        txtFactor.ReadOnly = False
        txtNewUnit.ReadOnly = False

        Me.unitCode = unitCode
        If Me.unitCode <> 0 Then
            Dim mu = CType(cboRefernceUnit.BxListSource, UnitList).GetMeasUnit(Me.unitCode)
            ' Only a positive UnitCode overwrites the defaults; otherwise the fields keep "1" and
            ' empty text.
            If mu.UnitCode > 0 Then
                txtNewUnit.Text = mu.Symbol.ToString
                txtFactor.Text = mu.Factor.ToString
                For Each v In cboRefernceUnit.Items
                    Dim lo = TryCast(v, ListObj)
                    If lo IsNot Nothing Then
                        If lo.DbCode = mu.RefUnit Then
                            cboRefernceUnit.SelectedItem = v
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click

        ' Needs a non-blank symbol, a selected reference unit and a numeric factor; " 2.5 "
        ' passes.
        If txtNewUnit.Text.Trim.Length > 0 AndAlso cboRefernceUnit.SelectedIndex > -1 AndAlso IsNumeric(txtFactor.Text.Trim) Then
            If Me.unitCode <> 0 Then
                Me.unitCode = CType(cboRefernceUnit.BxListSource, UnitList).UpdateUserDefinedUnit(Me.unitCode, txtNewUnit.Text, (TryCast(cboRefernceUnit.SelectedItem, ListObj)).DbCode, CDbl(txtFactor.Text))
            Else
                Me.unitCode = CType(cboRefernceUnit.BxListSource, UnitList).AddNewUserDefinedUnit(txtNewUnit.Text, (TryCast(cboRefernceUnit.SelectedItem, ListObj)).DbCode, CDbl(txtFactor.Text))
            End If
        Else
            Dim txt As String = TalbedexLang.LangMan.GetDialogText("InvalidUnitParameters", "Invalid unit parameters!")
            MessageBox.Show(txt, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Resetting DialogResult keeps a modal dialog open after this click.
            Me.DialogResult = DialogResult.None
        End If
    End Sub
End Class
