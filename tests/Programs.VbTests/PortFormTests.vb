''' <summary>
''' The service manager's port dialog takes only a TCP port for the service.
''' </summary>
Public Class PortFormTests

    <Fact>
    Public Sub PortAboveTheTcpRangeDisablesOk()
        Using frm As New TelbeLix.frmPort
            Dim txtPort As TextBox = CType(Dialogs.Find(frm, "txtPort"), TextBox)
            Dim butOK As Button = CType(Dialogs.Find(frm, "butOK"), Button)

            txtPort.Text = "65536"

            Assert.False(butOK.Enabled)
        End Using
    End Sub

End Class
