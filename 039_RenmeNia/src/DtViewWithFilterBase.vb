' Turns a data view into a filter form. BxSetContainerInCreateFilterMode must be called before the
' form loads; OnLoad then skips normal loading and puts checkboxes, date pickers and combo boxes
' into an unset state. BxGetFilterCriterias reads each control bound to a table and field and
' turns its non-empty value into a FilterCriteria. CALPROCEDURE percentage fields are scaled, and
' three result-note checkboxes are folded into one REQUIRERESULTNOTE bit mask.
' BxSetFilterCriterias writes criteria values back into the controls with the matching table and
' field.
Option Strict On

Imports ValleRo.RenleRo

Public Class DtViewWithFilterBase
    Inherits DtViewBase
    Implements IFilterSource

    ''' <summary>
    ''' Set only by BxSetContainerInCreateFilterMode; OnLoad reads it to choose between filter setup
    ''' and normal loading.
    ''' </summary>
    Private filterModeEnabledFlag As Boolean
    ''' <summary>
    ''' Bit mask for the result-note checkboxes: passed adds 1, failed 2 and skipped 4. It is reset
    ''' at the start of each BxGetFilterCriterias call.
    ''' </summary>
    Private _requireResultNote As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'this will hide the alert and user defined hidden controls if an user defined field is mapped to the hidden contorl
    Public Overridable Sub BxSetContainerInCreateFilterMode()
        HideUserDefinedHiddenFieldsIfNeeded()
        ' Must be set before OnLoad runs; setting it after the form has loaded does not restyle
        ' the controls.
        filterModeEnabledFlag = True
    End Sub

    Public Overridable ReadOnly Property BxContainerInFilterMode() As Boolean
        Get
            Return filterModeEnabledFlag
        End Get
    End Property


    'This will prepare the form where all the values must have the default value and all control can be set to null, this is only to get 
    'The criterias
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' In filter mode the base OnLoad is not called, so the controls are not filled with normal
        ' data.
        If filterModeEnabledFlag Then
            ApplyControlSettingsForFilterMode()
        Else
            MyBase.OnLoad(e)
        End If
    End Sub

    Private Sub ApplyControlSettingsForFilterMode()
        EnableEditOnControls()
        MakeAllControlsEnabled()

        Dim control As Control
        Dim icontrol As IDtControl
        For Each icontrol In _dtControls
            control = CType(icontrol, Control)
            If TypeOf control Is DtCheckBox Then
                ' The three result-note boxes stay two-state, so their Checked value can feed the
                ' REQUIRERESULTNOTE mask.
                If control.Name <> "chkResultNotePassed" And control.Name <> "chkResultNoteFailed" And control.Name <> "chkResultNoteSkipped" Then
                    CType(control, DtCheckBox).ThreeState = True
                    CType(control, DtCheckBox).CheckState = CheckState.Indeterminate
                End If
            ElseIf TypeOf control Is DtDateTimePicker Then
                ' The picker's own checkbox starts unchecked, so the date can be left out of the
                ' filter.
                CType(control, DtDateTimePicker).ShowCheckBox = True
                CType(control, DtDateTimePicker).Checked = False
            ElseIf TypeOf control Is DtComboBox Then
                CType(control, DtComboBox).BxItemNothing = True
                CType(control, DtComboBox).BxItemAddNew = False
                ' DropDownList limits the box to its listed items.
                CType(control, DtComboBox).DropDownStyle = ComboBoxStyle.DropDownList
            End If
        Next
    End Sub

    Public Overridable Function BxGetFilterCriterias() As FilterCriteria() Implements IFilterSource.BxGetFilterCriterias
        _requireResultNote = 0
        Dim filterCriteraList As ArrayList = New ArrayList
        Dim control As IDtControl
        Dim iValue As Object

        For Each control In _dtControls
            Dim firstData As Object = Nothing
            ' Errors from reading a control are swallowed; that control then counts as having no
            ' data and gives no criterion.
            Try
                firstData = control.BxGetData()
            Catch
            End Try

            ' A criterion needs both a table and a field id plus data; empty strings are dropped
            ' further down.
            If control.BxTableId.Length > 0 AndAlso control.BxFieldId.Length > 0 AndAlso firstData IsNot Nothing Then
                iValue = control.BxGetData()
                If TypeOf iValue Is String Then
                    If CType(iValue, String) <> "" Then

                        If control.BxTableId = "CALPROCEDURE" And (control.BxFieldId = "ADJUSTIFERROR" Or control.BxFieldId = "DONTADJUSTIFERROR" Or control.BxFieldId = "ADJUSTTOERROR") Then
                            ' The literal IS NULL passes through unscaled.
                            If CType(iValue, String) <> "IS NULL" Then
                                ' The value is converted to a Double through ValtaRa.Value with
                                ' away-from-zero rounding, divided by 100 and printed in en-US
                                ' form. For example, 5 becomes 0.05, and on Oracle the leading
                                ' zeros are trimmed to give .05.
                                iValue = (CDbl(New ValtaRa.Value(iValue.ToString(), ValtaRa.Value.UseAwayFromZeroRounding)) / 100).ToString(New System.Globalization.CultureInfo("en-US"))
                                If ValleRo.Helpers.IsOracle Then
                                    iValue = iValue.ToString.TrimStart(Chr(48))
                                End If
                            End If
                        End If
                        filterCriteraList.Add(New ValleRo.RenleRo.FilterCriteria(control.BxTableId, control.BxFieldId, iValue))
                    End If
                ElseIf TypeOf iValue Is Boolean Then
                    If Not iValue Is Nothing Then
                        filterCriteraList.Add(New ValleRo.RenleRo.FilterCriteria(control.BxTableId, control.BxFieldId, iValue))
                    End If
                Else
                    filterCriteraList.Add(New ValleRo.RenleRo.FilterCriteria(control.BxTableId, control.BxFieldId, iValue))
                End If
            ElseIf control.BxTableId.Length > 0 AndAlso control.BxTableId = "CALPROCEDURE" AndAlso Not firstData Is Nothing Then
                iValue = control.BxGetData()
                If TypeOf iValue Is Boolean Then
                    If Not iValue Is Nothing Then
                        If CType(control, Control).Name = "chkResultNotePassed" Or CType(control, Control).Name = "chkResultNoteFailed" Or CType(control, Control).Name = "chkResultNoteSkipped" Then
                            filterCriteraList = SetRequireResultNoteFilter(CType(control, Control), filterCriteraList)

                        End If
                    End If
                End If
            End If
        Next
        ' The typed ToArray yields a FilterCriteria array, which is empty when no control had
        ' data.
        Return CType(filterCriteraList.ToArray(GetType(ValleRo.RenleRo.FilterCriteria)), ValleRo.RenleRo.FilterCriteria())
    End Function

    Public Overridable Sub BxSetFilterCriterias(ByVal criterias As FilterCriteria())
        Dim current As Object

        ' Each criterion is written to every control with the same table and field; a criterion
        ' with no matching control is ignored.
        For Each current In criterias
            Dim tmpControl As IDtControl

            For Each tmpControl In _dtControls
                If tmpControl.BxTableId = CType(current, ValleRo.RenleRo.FilterCriteria).Table AndAlso tmpControl.BxFieldId = CType(current, ValleRo.RenleRo.FilterCriteria).Field Then
                    tmpControl.BxSetData(CType(current, ValleRo.RenleRo.FilterCriteria).Value)
                End If
            Next
        Next
    End Sub

    Private Function SetRequireResultNoteFilter(chkControl As Control, filterCriteraList As ArrayList) As ArrayList
        ' Each checked box adds its bit to the running mask, e.g. passed and skipped checked give
        ' 1 + 4 = 5.
        If chkControl.Name = "chkResultNotePassed" AndAlso CType(chkControl, CheckBox).Checked Then
            _requireResultNote += 1
        End If

        If chkControl.Name = "chkResultNoteFailed" AndAlso CType(chkControl, CheckBox).Checked Then
            _requireResultNote += 2
        End If

        If chkControl.Name = "chkResultNoteSkipped" AndAlso CType(chkControl, CheckBox).Checked Then
            _requireResultNote += 4
        End If

        ' Removes the REQUIRERESULTNOTE criterion added for an earlier checkbox, so one criterion
        ' holding the running total stays. Exit For leaves the loop right after the removal,
        ' before the changed list is enumerated again.
        For Each filter As ValleRo.RenleRo.FilterCriteria In filterCriteraList
            If filter.Field = "REQUIRERESULTNOTE" Then
                filterCriteraList.RemoveAt(filterCriteraList.IndexOf(filter))
                Exit For
            End If
        Next

        ' With no box checked the mask stays 0 and no criterion is added.
        If _requireResultNote > 0 Then
            filterCriteraList.Add(New ValleRo.RenleRo.FilterCriteria("CALPROCEDURE", "REQUIRERESULTNOTE", _requireResultNote))
        End If

        Return filterCriteraList
    End Function
End Class
