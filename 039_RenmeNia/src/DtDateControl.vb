' Exposes a date control as a form field whose value reads back as a Date when its text parses,
' and as the raw text otherwise. Clearing sets the text to "", which BxGetData then reports as
' Nothing. Editability maps directly onto EditEnabled.
Imports AlmeTor
Public Class DtDateControl
    Inherits DateControl
    Implements IDtControl
    Implements IFieldClass
    Sub New()
        MyBase.New()
        BxEditable = False  '-CR21474-, -refs7104-
        BorderStyle = BorderStyle.Fixed3D
    End Sub

    Public Sub BxClear() Implements IDtControl.BxClear
        Text = ""
    End Sub
#Region "IDtControl"
    Public Property BxImportant() As Boolean Implements IFieldClass.BxImportant

    Public Property BxUserHidable() As Boolean Implements IFieldClass.BxUserHidable
    Public Property BxFieldId() As String Implements IDtControl.BxFieldId

    Public Property BxTableId() As String Implements IDtControl.BxTableId

    Friend Function BxGetData() As Object Implements IDtControl.BxGetData
        If Text = "" Then
            Return Nothing
        Else
            Try
                ' CDate reads the text in the current culture; text it cannot read, such as "abc",
                ' lands in the Catch and is returned unchanged.
                Return CDate(Text)
            Catch
                Return Text ' invalid date => set text to DB 
            End Try
        End If
    End Function
    Friend Sub BxSetData(ByVal value As Object) Implements IDtControl.BxSetData
        Text = If(value Is DBNull.Value, String.Empty, CStr(value))
    End Sub
    ''' <summary>
    ''' Ignored, so this field has no length limit.
    ''' </summary>
    Friend Sub BxSetMaxLength(ByVal maxLength As Integer) Implements IDtControl.BxSetMaxLength
    End Sub
    Friend Property BxEditable() As Boolean Implements IDtControl.BxEditable
        Get
            Return EditEnabled
        End Get
        Set(ByVal Value As Boolean)
            EditEnabled = Value
        End Set
    End Property
#End Region 'IDtControl
End Class
