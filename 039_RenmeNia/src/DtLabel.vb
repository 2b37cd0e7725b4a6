' Uses a borderless, read-only TextBox as a selectable label bound to a table field through
' IDtControl.
Imports AlmeTor
Public Class DtLabel
    Inherits TextBox
    Implements IDtControl
    Sub New()
        MyBase.New()
        BorderStyle = BorderStyle.None
        BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Window)
        ' Fixed here, because the BxEditable setter below ignores its value. The box therefore
        ' stays read-only, and BxEditable reads False unless ReadOnly is changed directly.
        [ReadOnly] = True
    End Sub
    Public Sub BxClear() Implements IDtControl.BxClear
        Clear()
    End Sub
#Region "IDtControl"
    Public Property BxFieldId() As String Implements IDtControl.BxFieldId

    Public Property BxTableId() As String Implements IDtControl.BxTableId

    Friend Function BxGetData() As Object Implements IDtControl.BxGetData
        Return Text
    End Function
    Friend Sub BxSetData(ByVal value As Object) Implements IDtControl.BxSetData
        Text = If(value Is DBNull.Value, String.Empty, value)
    End Sub

    Friend Property BxEditable() As Boolean Implements IDtControl.BxEditable
        Get
            Return Not [ReadOnly]
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Ignored, so displayed text is never limited in length.
    ''' </summary>
    Friend Sub BxSetMaxLength(ByVal maxLength As Integer) Implements IDtControl.BxSetMaxLength

    End Sub
#End Region 'IDtControl
End Class
