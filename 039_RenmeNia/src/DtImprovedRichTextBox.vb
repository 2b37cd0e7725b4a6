' Binds an ImprovedRichTextBox into a form as a data field, identified by BxTableId and BxFieldId.
' Values go in through BxSetData and come back from BxGetData as the plain Text. Editability is
' the inverse of ReadOnly. BxImportant and BxUserHidable are only stored here for IFieldClass. The
' control starts read-only, shows a notice after a truncated paste, and can pass its text to
' DtHelpers.OpenNotepadWithText on double click.
Imports System.Windows.Forms
Imports AlmeTor
Imports TalbedexLang
Public Class DtImprovedRichTextBox
    Inherits ImprovedRichTextBox
    Implements IDtControl
    Implements IFieldClass
    Sub New()
        MyBase.New()
        ' Makes ReadOnly True from the start, so callers must set BxEditable to True before the
        ' user can edit.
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
        ' A database null clears the box; other values are converted to String implicitly, so 7
        ' shows as "7".
        Text = If(value Is DBNull.Value, String.Empty, value)
    End Sub
    Friend Sub BxSetMaxLength(ByVal newMaxLength As Integer) Implements IDtControl.BxSetMaxLength
        ' The limit goes to the base MaxLength unchanged.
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
    Public Property BxDblClickNotepad() As Boolean = False
    ''' <summary>
    ''' Body and caption both use the key "texttoolong", with English wording passed along.
    ''' </summary>
    Protected Overrides Sub OnTooLongTextPasted(ByVal e As EventArgs)
        Dim txt As String = TalbedexLang.LangMan.GetDialogText("texttoolong", _
                                                          "The text you pasted into the text field was too long and was truncated.")
        Dim capt As String = TalbedexLang.LangMan.GetuniversalText("texttoolong", "Too long text")
        MessageBox.Show(Me, txt, capt, _
                                             MessageBoxButtons.OK, _
                                             MessageBoxIcon.Information, _
                                             MessageBoxDefaultButton.Button1)
    End Sub


    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        If BxDblClickNotepad Then
            DtHelpers.OpenNotepadWithText(Me.Text)
        End If
    End Sub
End Class
