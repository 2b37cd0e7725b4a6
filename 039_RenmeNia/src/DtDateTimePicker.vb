' Adapts a DateTimePicker to IDtControl and hands back its formatted Text rather than its Date
' Value. When the optional check box is shown and unchecked, BxGetData reports an empty string,
' which is why BxClear unchecks it.
Imports AlmeTor
Public Class DtDateTimePicker
    Inherits DateTimePicker
    Implements IDtControl

    Sub New()
        MyBase.New()
        BxEditable = False '-CR21474-, -refs 7104-
        BackColor = Drawing.SystemColors.Window 'needed to distinct working area from others
    End Sub

    Public Sub BxClear() Implements IDtControl.BxClear
        Text = Nothing
        If ShowCheckBox Then
            [Checked] = False
        End If
    End Sub
#Region "IDtControl"

    Public Property BxFieldId() As String Implements IDtControl.BxFieldId

    Public Property BxTableId() As String Implements IDtControl.BxTableId

    Friend Function BxGetData() As Object Implements IDtControl.BxGetData
        ' Equivalent to "Not ShowCheckBox Or Checked": the date counts unless a visible check box
        ' is cleared.
        If (ShowCheckBox And [Checked]) Or Not ShowCheckBox Then
            Return Text
        End If
        Return ""
    End Function
    Friend Sub BxSetData(ByVal value As Object) Implements IDtControl.BxSetData

        ' Nothing, an empty string or a database null shows today's date; any other value must convert with CDate.
        If (Not (value Is Nothing)) AndAlso Not IsDBNull(value) AndAlso Not "".Equals(value) Then

            ' A value CDate cannot convert throws InvalidCastException, and a date outside MinDate
            ' to MaxDate makes the Value setter throw.
            Me.Value = CDate(value)
        Else
            Me.Value = Today
        End If

    End Sub

    Friend Sub BxSetMaxLength(ByVal maxLength As Integer) Implements IDtControl.BxSetMaxLength

    End Sub
    ''' <summary>
    ''' The picker has no read-only mode, so a field that is not editable disables the whole
    ''' control.
    ''' </summary>
    Friend Property BxEditable() As Boolean Implements IDtControl.BxEditable
        Get
            Return Enabled
        End Get
        Set(ByVal Value As Boolean)
            Enabled = Value
        End Set
    End Property
#End Region 'IDtControl
End Class
