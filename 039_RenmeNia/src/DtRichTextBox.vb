' Binds a standard WinForms RichTextBox into a form as a field addressed by BxTableId and
' BxFieldId. Text is what BxSetData writes and BxGetData returns, and BxEditable is the inverse of
' ReadOnly. Unlike the Improved variants, it shows no notice for a too-long paste.
Imports AlmeTor
Public Class DtRichTextBox
    Inherits RichTextBox
    Implements IDtControl
    Implements IFieldClass
    Sub New()
        MyBase.New()
        ' Makes ReadOnly True from the start; set BxEditable to True to allow editing.
        BxEditable = False  '-CR21474-, -refs7104-
        BorderStyle = BorderStyle.Fixed3D
        BackColor = Drawing.SystemColors.Window 'needed to distinct working area from others
    End Sub
    Public Sub BxClear() Implements IDtControl.BxClear
        Clear()
    End Sub
#Region "IDtControl"
    Public Property BxImportant() As Boolean Implements IFieldClass.BxImportant

    Public Property BxUserHidable() As Boolean Implements IFieldClass.BxUserHidable
    Public Property BxFieldId() As String Implements IDtControl.BxFieldId

    Public Property BxTableId() As String Implements IDtControl.BxTableId

    Friend Function BxGetData() As Object Implements IDtControl.BxGetData
        Return Text
    End Function
    Friend Sub BxSetData(ByVal value As Object) Implements IDtControl.BxSetData
        Text = If(value Is DBNull.Value, String.Empty, value)
    End Sub
    Friend Sub BxSetMaxLength(ByVal newMaxLength As Integer) Implements IDtControl.BxSetMaxLength
        ' A negative limit makes the MaxLength setter throw ArgumentOutOfRangeException.
        MaxLength = newMaxLength
    End Sub
    Friend Property BxEditable() As Boolean Implements IDtControl.BxEditable
        Get
            Return Not [ReadOnly]
        End Get
        Set(ByVal Value As Boolean)
            [ReadOnly] = Not Value
        End Set
    End Property
#End Region 'IDtControl

    <System.ComponentModel.Browsable(True), _
   System.ComponentModel.Description("If double click -> show in notepad")> _
    Public Property BxDblClickNotepad() As Boolean

    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        If BxDblClickNotepad Then
            DtHelpers.OpenNotepadWithText(Me.Text)
        End If
    End Sub
End Class
