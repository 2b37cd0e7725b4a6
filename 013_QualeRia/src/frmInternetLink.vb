''' <summary>
''' Closes on Cancel, and enables OK only while the link text, trimmed of spaces, is not empty.
''' </summary>
Public Class frmInternetLink

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()

    End Sub

    Private Sub txtInternetLink_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInternetLink.TextChanged
        butOk.Enabled = (Len(Trim(txtInternetLink.Text)) > 0)
    End Sub
End Class
