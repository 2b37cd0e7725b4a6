Imports TalbedexLang

''' <summary>
''' Dialog for importing layout files as certificates, reports, labels, history trends and audit
''' trails: the counterpart of frmExport. A file becomes the layout named after it; a layout of
''' that name and kind is replaced after the user confirms.
''' </summary>
Public Class frmImport

    ''' <summary>
    ''' Supplied by the caller. Every permission flag, lookup and save goes through it.
    ''' </summary>
    Protected ReportLayoutServices As ValleRo.IReportLayoutServices

    Public Sub New(layoutServices As ValleRo.IReportLayoutServices)
        Me.ReportLayoutServices = layoutServices
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = LangMan.GetFormText("frmImport", "frmImport", "Import Layouts")
        butImpCert.Enabled = ReportLayoutServices.IsCertificatePrintingAllowed
        butImpReport.Enabled = ReportLayoutServices.IsReportPrintingAllowed
        butImpLabel.Enabled = ReportLayoutServices.IsLabelPrintingAllowed
        butImpHistoryTrend.Enabled = ReportLayoutServices.IsHistoryTrendPrintingAllowed
        butImpAuditTrail.Enabled = ReportLayoutServices.IsATPrintingAllowed
    End Sub

    ''' <summary>
    ''' Reads the layout file the user picks, in the system's ANSI code page as frmExport writes
    ''' it, and stores it as a layout of the given kind.
    ''' </summary>
    Private Sub ImportLayout(ByVal reportType As ValleRo.ReportTypes, ByVal filter As String)
        Try
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = filter
            If OpenFileDialog1.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Return
            End If
            Dim data As String = System.IO.File.ReadAllText(OpenFileDialog1.FileName, System.Text.Encoding.Default)
            Dim layoutName As String = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            Dim code As Integer = ReportLayoutServices.GetReportCode(layoutName, reportType)
            If code = 0 Then
                ReportLayoutServices.InsertReport(True, New ValleRo.BxData.ReportItem(layoutName, "", 0, layoutName), reportType, data)
            Else
                Dim dr As DialogResult = MessageBox.Show(LangMan.GetDialogText("import_overwrite_layout", "The layout '%1' already exists. Do you want to replace it?", layoutName), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If dr <> System.Windows.Forms.DialogResult.Yes Then
                    Return
                End If
                ReportLayoutServices.PutFileData(True, New ValleRo.BxData.ReportItem(layoutName, "", code, layoutName), data)
            End If
            MessageBox.Show(layoutName & " - " & LangMan.GetuniversalText("OK", "OK"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub butImpCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImpCert.Click
        ImportLayout(ValleRo.ReportTypes.CERTIFICATE, "Layout files (*.lst)|*.lst")
    End Sub

    Private Sub butImpReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImpReport.Click
        ImportLayout(ValleRo.ReportTypes.REPORT, "Layout files (*.lst)|*.lst")
    End Sub

    Private Sub butImpLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImpLabel.Click
        ' Labels are exported with the .lbl extension. All other layout kinds use .lst.
        ImportLayout(ValleRo.ReportTypes.LABEL, "Layout files (*.lbl)|*.lbl")
    End Sub

    Private Sub butImpHistoryTrend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImpHistoryTrend.Click
        ImportLayout(ValleRo.ReportTypes.HISTORYTREND, "Layout files (*.lst)|*.lst")
    End Sub

    Private Sub butImpAuditTrail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImpAuditTrail.Click
        ImportLayout(ValleRo.ReportTypes.AUDITTRAIL, "Layout files (*.lst)|*.lst")
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

End Class
