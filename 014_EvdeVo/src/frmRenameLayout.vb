Imports System.IO
Imports ValleRo
Imports ValleRo.BxData
Imports TalbedexLang

''' <summary>
''' Renames the selected layout and changes its description through the layout services; the
''' layout keeps its code. frmBase.RenameLayout shows it again on Retry (the name is taken by
''' another layout of the list, or the services refused) and on Abort (the name holds a character
''' that a file name cannot hold). OK means renamed; Cancel leaves the layout as it was.
''' </summary>
Public Class frmRenameLayout

    ''' <summary>The extension of the layout files of this report type, such as ".lst".</summary>
    Public setFileExtention As String = ""

    Private ReadOnly _reportLayoutServices As IReportLayoutServices
    Private ReadOnly _report As ReportItem
    Private ReadOnly _reportLayoutList() As ReportItem
    Private ReadOnly _reportType As ReportTypes

    Public Sub New(ByVal reportLayoutServices As IReportLayoutServices, ByVal report As ReportItem, ByVal reportLayoutList() As ReportItem, ByVal reportType As ReportTypes)
        InitializeComponent()
        _reportLayoutServices = reportLayoutServices
        _report = report
        _reportLayoutList = reportLayoutList
        _reportType = reportType
        Me.Text = LangMan.GetFormText("frmRenameLayout", "Rename Layout")
        txtRenameLayout.Text = report.Filename
        txtRenameDesc.Text = report.Description
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim name As String = txtRenameLayout.Text
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            Me.DialogResult = DialogResult.Abort
            Return
        End If
        If name = "" Then
            Me.DialogResult = DialogResult.Retry
            Return
        End If
        If StrComp(Strings.Right(name, 4), setFileExtention, CompareMethod.Text) <> 0 Then
            name = name & setFileExtention
        End If
        If _reportLayoutList IsNot Nothing Then
            For Each other As ReportItem In _reportLayoutList
                If other.Code <> _report.Code AndAlso String.Compare(other.Filename, name, True) = 0 Then
                    MessageBox.Show(LangMan.GetDialogText("layout_name_exists", "A layout named '%1' already exists.", name), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.DialogResult = DialogResult.Retry
                    Return
                End If
            Next
        End If
        Try
            ' The shown name is built as for a new layout: "CBO-", the report type, "-", and the
            ' name without special characters.
            Dim renamed As New ReportItem(name, txtRenameDesc.Text, _report.Code, "CBO-" & CInt(_reportType) & "-" & Helpers.RemoveSpecialCharacters(name))
            If Not _reportLayoutServices.RenameReport(renamed) Then
                Me.DialogResult = DialogResult.Retry
                Return
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = DialogResult.Retry
            Return
        End Try
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
