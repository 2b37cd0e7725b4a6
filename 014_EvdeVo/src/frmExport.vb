' Builds a window that lists stored report layouts in five categories (certificates, reports,
' labels, history trends and audit trails) and lets the user export the selected layout to a file
' or delete it. The constructor keeps the layout service in a field. For each category the service
' permits, it fills that category's combo box; otherwise it disables the combo and its export
' button. While filling, it gathers the layout names the service reports as invalid and shows them
' together in one warning. Each export handler writes the service's file data for the selected
' item to a path chosen in the shared save dialog, and each delete handler confirms, deletes
' through the service, and reloads that category's list.
Option Strict On
Option Explicit On 

Imports TalbedexLang

''' <summary>
''' All five categories follow one pattern: a combo box named cbo..., an export button butExp..., a
''' delete button butDel..., and one list method on the service, so a change to one category usually
''' has to be repeated in its matching handlers.
''' </summary>
Public Class frmExport

    ''' <summary>
    ''' This field is shared by every click handler; the constructor sets it before anything else,
    ''' so no handler can run with it unset.
    ''' </summary>
    Protected ReportLayoutServices As ValleRo.IReportLayoutServices

    Public Sub New(layoutServices As ValleRo.IReportLayoutServices)
        ' The field and the parameter hold the same reference, which is why the constructor below
        ' uses them interchangeably.
        Me.ReportLayoutServices = layoutServices
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' An exception anywhere in this block is caught below, so the form is still created, with
        ' whatever combo boxes were filled before the failure.
        Try
            ' Each category keeps its own invalid-name text, and the text stays empty when that
            ' category is not permitted, so a skipped category adds nothing to the warning below.
            Dim invalidCertificateNames As String = ""
            Dim invalidReportNames As String = ""
            Dim invalidLabelNames As String = ""
            Dim invalidHistoryTrendNames As String = ""
            Dim invalidAuditTrailNames As String = ""
            ' Only the history trend and audit trail delete buttons follow a permission here; the
            ' certificate, report and label delete buttons keep their designer state.
            butDelHistoryTrend.Enabled = ReportLayoutServices.IsHistoryTrendPrintingAllowed
            butDelAuditTrail.Enabled = ReportLayoutServices.IsATPrintingAllowed

            If (ReportLayoutServices.IsCertificatePrintingAllowed) Then
                ' The service is cleared before each list call and read right after it, which ties
                ' the invalid names returned here to this one list and not to an earlier category.
                layoutServices.ClearInvalidLayoutNames()
                Me.cboCert.Items.AddRange(layoutServices.GetCertificateList())
                invalidCertificateNames = layoutServices.GetInvalidLayoutNames()
                ' The first entry is selected only when the list has items; on an empty list,
                ' SelectedIndex stays at -1 and the export and delete handlers return without
                ' action.
                If (cboCert.Items.Count > 0) Then
                    cboCert.SelectedIndex = 0
                End If
            Else
                ' A category that is not permitted keeps an empty combo, and its export button is
                ' disabled as well, so no export can start for it.
                cboCert.Enabled = False
                butExpCert.Enabled = False
            End If

            If (ReportLayoutServices.IsReportPrintingAllowed) Then
                layoutServices.ClearInvalidLayoutNames()
                Me.cboReport.Items.AddRange(layoutServices.GetReportList())
                invalidReportNames = layoutServices.GetInvalidLayoutNames()
                If (cboReport.Items.Count > 0) Then
                    cboReport.SelectedIndex = 0
                End If
            Else
                cboReport.Enabled = False
                butExpReport.Enabled = False
            End If

            If (ReportLayoutServices.IsLabelPrintingAllowed) Then
                layoutServices.ClearInvalidLayoutNames()
                Me.cboLabel.Items.AddRange(layoutServices.GetLabelList())
                invalidLabelNames = layoutServices.GetInvalidLayoutNames()
                If (cboLabel.Items.Count > 0) Then
                    cboLabel.SelectedIndex = 0
                End If
            Else
                cboLabel.Enabled = False
                butExpLabel.Enabled = False
            End If

            If (ReportLayoutServices.IsHistoryTrendPrintingAllowed) Then
                layoutServices.ClearInvalidLayoutNames()
                Me.cboHistoryTrend.Items.AddRange(layoutServices.GetHistoryTrendList())
                invalidHistoryTrendNames = layoutServices.GetInvalidLayoutNames()
                If (cboHistoryTrend.Items.Count > 0) Then
                    cboHistoryTrend.SelectedIndex = 0
                End If
            Else
                cboHistoryTrend.Enabled = False
                butExpHistoryTrend.Enabled = False
            End If

            If (ReportLayoutServices.IsATPrintingAllowed) Then
                layoutServices.ClearInvalidLayoutNames()
                Me.cboAuditTrail.Items.AddRange(layoutServices.GetAuditTrailList())
                invalidAuditTrailNames = layoutServices.GetInvalidLayoutNames()
                If (Me.cboAuditTrail.Items.Count > 0) Then
                    Me.cboAuditTrail.SelectedIndex = 0
                End If
            Else
                cboAuditTrail.Enabled = False
                butExpAuditTrail.Enabled = False
            End If

            ' Joining all five texts and comparing once with the empty string is true when any
            ' single category reported a name; for example, with only invalid label names present
            ' the warning still appears.
            If invalidCertificateNames & invalidReportNames & invalidLabelNames & invalidHistoryTrendNames & invalidAuditTrailNames <> "" Then
                ' The inserted text begins with two line breaks and ends with one; with
                ' certificate names X and the other four empty, it is NewLine, NewLine, X,
                ' NewLine.
                Dim invalidReportsText As String = Environment.NewLine & Environment.NewLine & _
                invalidCertificateNames & _
                invalidReportNames & _
                invalidLabelNames & _
                invalidHistoryTrendNames & _
                invalidAuditTrailNames & Environment.NewLine

                ' The joined names are passed as the third argument and fill the %1 placeholder in
                ' the dialog text looked up by the list_population_error key.
                Dim messageText As String = LangMan.GetDialogText("list_population_error", _
                "The Layout name(s): %1The Layout name(s) contains invalid characters and will not be displayed. Please, contact Northwind Help Desk (support@northwind.example).", _
                invalidReportsText)
                MessageBox.Show(messageText, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ' Here the full exception text, including the stack trace, is shown, while the export
            ' handlers below show only the message.
            MessageBox.Show(ex.ToString(), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub butExpCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExpCert.Click
        Try
            Dim fName As String
            ' An empty list or no selection ends the handler without opening the dialog; the cast
            ' below throws if the selected item is not a ReportItem, and the Catch then shows its
            ' message.
            If cboCert.Items.Count > 0 Then
                If cboCert.SelectedItem Is Nothing Then
                    Return
                End If
                ' The dialog is shared by all export handlers, so both the suggested file name and
                ' the filter are set again on every click.
                SaveFileDialog1.FileName = CType(cboCert.SelectedItem, ValleRo.BxData.ReportItem).Filename
                SaveFileDialog1.Filter = "Layout files (*.lst)|*.lst"
                If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                    fName = SaveFileDialog1.FileName
                    ' The service is asked for the selected item's content, passing True as the
                    ' first argument; only the returned string is written.
                    Dim data As String = ReportLayoutServices.GetFileData(True, CType(cboCert.SelectedItem, ValleRo.BxData.ReportItem))
                    ' FileMode.Create overwrites an existing file of the chosen name, and the text
                    ' is encoded with the platform default encoding.
                    Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(fName, System.IO.FileMode.Create), System.Text.Encoding.Default)
                    sw.Write(data)
                    ' Flush and Close write out the buffered text and release the file before the
                    ' handler returns.
                    sw.Flush()
                    sw.Close()
                End If
            End If
        Catch ex As Exception
            ' A failure in the dialog, the service call or the file write is reported with its
            ' message only, and the handler then ends.
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub butExpReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExpReport.Click
        Try
            Dim fName As String
            If cboReport.Items.Count > 0 Then
                If cboReport.SelectedItem Is Nothing Then
                    Return
                End If
                SaveFileDialog1.FileName = CType(cboReport.SelectedItem, ValleRo.BxData.ReportItem).Filename
                SaveFileDialog1.Filter = "Layout files (*.lst)|*.lst"
                If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                    fName = SaveFileDialog1.FileName
                    Dim data As String = ReportLayoutServices.GetFileData(True, CType(cboReport.SelectedItem, ValleRo.BxData.ReportItem))
                    Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(fName, System.IO.FileMode.Create), System.Text.Encoding.Default)
                    sw.Write(data)
                    sw.Flush()
                    sw.Close()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub butExpLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExpLabel.Click
        Try
            Dim fName As String
            If cboLabel.Items.Count > 0 Then
                If cboLabel.SelectedItem Is Nothing Then
                    Return
                End If
                SaveFileDialog1.FileName = CType(cboLabel.SelectedItem, ValleRo.BxData.ReportItem).Filename
                ' Labels are offered with the .lbl extension, while the other four categories use
                ' .lst.
                SaveFileDialog1.Filter = "Layout files (*.lbl)|*.lbl"
                If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                    fName = SaveFileDialog1.FileName
                    Dim data As String = ReportLayoutServices.GetFileData(True, CType(cboLabel.SelectedItem, ValleRo.BxData.ReportItem))
                    Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(fName, System.IO.FileMode.Create), System.Text.Encoding.Default)
                    sw.Write(data)
                    sw.Flush()
                    sw.Close()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub butDelCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelCert.Click
        If cboCert.Items.Count > 0 AndAlso cboCert.SelectedItem IsNot Nothing Then
            ' The second button, No, is the default, so pressing Enter does not delete; the
            ' caption joins "Delete " with the combo box's visible text.
            Dim dr As DialogResult = MessageBox.Show(LangMan.GetDialogText("print_error_delete", "Are you sure you want to delete this report?"), "Delete " & cboCert.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr = Windows.Forms.DialogResult.Yes Then
                ' The selected item is handed to the service, and the list is then rebuilt from
                ' the service, not by removing the single entry, so the combo box reflects
                ' whatever the service now returns.
                ReportLayoutServices.DeleteReport(CType(cboCert.SelectedItem, ValleRo.BxData.ReportItem))
                cboCert.Items.Clear()
                cboCert.Items.AddRange(ReportLayoutServices.GetCertificateList())
                If cboCert.Items.Count > 0 Then
                    cboCert.SelectedIndex = 0
                Else
                    cboCert.SelectedIndex = -1
                    cboCert.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub butDelReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelReport.Click
        If cboReport.Items.Count > 0 AndAlso cboReport.SelectedItem IsNot Nothing Then
            Dim dr As DialogResult = MessageBox.Show(LangMan.GetDialogText("print_error_delete", "Are you sure you want to delete this report?"), "Delete " & cboReport.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr = Windows.Forms.DialogResult.Yes Then
                ' These reloads do not clear or read the invalid-name list, so names rejected
                ' during this refill are not reported again.
                ReportLayoutServices.DeleteReport(CType(cboReport.SelectedItem, ValleRo.BxData.ReportItem))
                cboReport.Items.Clear()
                cboReport.Items.AddRange(ReportLayoutServices.GetReportList())
                If cboReport.Items.Count > 0 Then
                    cboReport.SelectedIndex = 0
                Else
                    cboReport.SelectedIndex = -1
                    cboReport.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub butDelLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelLabel.Click
        If cboLabel.Items.Count > 0 AndAlso cboLabel.SelectedItem IsNot Nothing Then
            Dim dr As DialogResult = MessageBox.Show(LangMan.GetDialogText("print_error_delete", "Are you sure you want to delete this report?"), "Delete " & cboLabel.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr = Windows.Forms.DialogResult.Yes Then
                ReportLayoutServices.DeleteReport(CType(cboLabel.SelectedItem, ValleRo.BxData.ReportItem))
                cboLabel.Items.Clear()
                cboLabel.Items.AddRange(ReportLayoutServices.GetLabelList())
                If cboLabel.Items.Count > 0 Then
                    cboLabel.SelectedIndex = 0
                Else
                    cboLabel.SelectedIndex = -1
                    cboLabel.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub butExpHistoryTrend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExpHistoryTrend.Click
        Try
            Dim fName As String
            If cboHistoryTrend.Items.Count > 0 Then
                If cboHistoryTrend.SelectedItem Is Nothing Then
                    Return
                End If
                ' Same steps as the certificate export: the selected item's file name is
                ' suggested, and the .lst filter is applied.
                SaveFileDialog1.FileName = CType(cboHistoryTrend.SelectedItem, ValleRo.BxData.ReportItem).Filename
                SaveFileDialog1.Filter = "Layout files (*.lst)|*.lst"
                If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                    fName = SaveFileDialog1.FileName
                    Dim data As String = ReportLayoutServices.GetFileData(True, CType(cboHistoryTrend.SelectedItem, ValleRo.BxData.ReportItem))
                    Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(fName, System.IO.FileMode.Create), System.Text.Encoding.Default)
                    sw.Write(data)
                    sw.Flush()
                    sw.Close()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub butDelHistoryTrend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelHistoryTrend.Click
        If cboHistoryTrend.Items.Count > 0 AndAlso cboHistoryTrend.SelectedItem IsNot Nothing Then
            Dim dr As DialogResult = MessageBox.Show(LangMan.GetDialogText("print_error_delete", "Are you sure you want to delete this report?"), "Delete " & cboHistoryTrend.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr = Windows.Forms.DialogResult.Yes Then
                ' The history trend list is reloaded through GetHistoryTrendList, the same call
                ' the constructor uses, so the combo box holds the same kind of entries as at
                ' start.
                ReportLayoutServices.DeleteReport(CType(cboHistoryTrend.SelectedItem, ValleRo.BxData.ReportItem))
                cboHistoryTrend.Items.Clear()
                cboHistoryTrend.Items.AddRange(ReportLayoutServices.GetHistoryTrendList())
                If cboHistoryTrend.Items.Count > 0 Then
                    cboHistoryTrend.SelectedIndex = 0
                Else
                    cboHistoryTrend.SelectedIndex = -1
                    cboHistoryTrend.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other exports, this handler reports success once the file is written.
    ''' </summary>
    Private Sub butExpAuditTrail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExpAuditTrail.Click
        Try
            Dim fName As String
            If cboAuditTrail.Items.Count > 0 Then
                If cboAuditTrail.SelectedItem Is Nothing Then
                    Return
                End If
                SaveFileDialog1.FileName = CType(cboAuditTrail.SelectedItem, ValleRo.BxData.ReportItem).Filename
                SaveFileDialog1.Filter = "Layout files (*.lst)|*.lst"
                If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                    fName = SaveFileDialog1.FileName
                    Dim data As String = ReportLayoutServices.GetFileData(True, CType(cboAuditTrail.SelectedItem, ValleRo.BxData.ReportItem))
                    Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(fName, System.IO.FileMode.Create), System.Text.Encoding.Default)
                    sw.Write(data)
                    sw.Flush()
                    sw.Close()
                    ' The success text is built from the combo box text, the export button's own
                    ' caption and the text looked up by the OK key.
                    MessageBox.Show(cboAuditTrail.Text & " " & butExpAuditTrail.Text & " - " & LangMan.GetuniversalText("OK", "OK"), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This button is enabled only when audit trail printing is allowed, as set in the constructor,
    ''' so a disabled button cannot raise this handler.
    ''' </summary>
    Private Sub butDelAuditTrail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelAuditTrail.Click
        If Me.cboAuditTrail.Items.Count > 0 AndAlso Me.cboAuditTrail.SelectedItem IsNot Nothing Then
            Dim dr As DialogResult = MessageBox.Show(LangMan.GetDialogText("print_error_delete", "Are you sure you want to delete this report?"), "Delete " & cboAuditTrail.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr = Windows.Forms.DialogResult.Yes Then
                ReportLayoutServices.DeleteReport(CType(cboAuditTrail.SelectedItem, ValleRo.BxData.ReportItem))
                cboAuditTrail.Items.Clear()
                cboAuditTrail.Items.AddRange(ReportLayoutServices.GetAuditTrailList())
                If cboAuditTrail.Items.Count > 0 Then
                    cboAuditTrail.SelectedIndex = 0
                Else
                    ' As in the other delete handlers, an emptied list leaves no selection and a
                    ' blank text, and the export handler then returns at its item count check.
                    cboAuditTrail.SelectedIndex = -1
                    cboAuditTrail.Text = ""
                End If
            End If
        End If
    End Sub

End Class
