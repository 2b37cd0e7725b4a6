Imports System.IO
Imports ValleRo
Imports ValleRo.BxData
Imports TalbedexLang

''' <summary>
''' Asks for the name and description of a new layout and for the layout it starts as a copy of
''' ("&lt;None&gt;" first, then the layouts of the report type). frmBase.NewLayout fills the list and
''' designs the layout. OK closes with OK, or with Abort when the name holds a character that a
''' file name cannot hold; a name that an existing layout already has keeps the dialog open.
''' </summary>
Public Class frmNewLayout

    ''' <summary>The extension of the layout files of this report type, such as ".lst".</summary>
    Public setFileExtention As String = ""

    Public Sub New(ByVal reportType As ReportTypes)
        InitializeComponent()
        Me.Text = LangMan.GetFormText("frmNewLayout", "New Layout")
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim name As String = txtNewLayout.Text
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            Me.DialogResult = DialogResult.Abort
            Return
        End If
        ' The name is compared as it will be stored, with the extension that NewLayout appends.
        If name <> "" AndAlso StrComp(Strings.Right(name, 4), setFileExtention, CompareMethod.Text) <> 0 Then
            name = name & setFileExtention
        End If
        For Each item As Object In CboLayout.Items
            Dim report As ReportItem = TryCast(item, ReportItem)
            If report IsNot Nothing AndAlso String.Compare(report.Filename, name, True) = 0 Then
                MessageBox.Show(LangMan.GetDialogText("layout_name_exists", "A layout named '%1' already exists.", name), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNewLayout.Select()
                Return
            End If
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
