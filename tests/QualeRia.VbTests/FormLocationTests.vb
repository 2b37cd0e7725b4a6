Imports QualeRia

''' <summary>The main window's saved place (FormLocation), in the test's own home.</summary>
Public Class FormLocationTests

    <Fact>
    Public Sub WindowClosedMinimized_StartsAgainInItsLastState()
        ' Both forms carry the same Name, which ties the read below to what is written here.
        Using panel As New Panel, closing As New Form With {.Name = "FormLocationTests", .ClientSize = New Drawing.Size(640, 480)}
            Dim form As Form = closing
            ' The first write saves the normal state and the 640 by 480 client size.
            FormLocation.Write(form, panel)
            closing.WindowState = FormWindowState.Minimized
            ' The second write comes while minimized and must not replace the saved normal size.
            FormLocation.Write(form, panel)
        End Using

        Using panel As New Panel, opening As New Form With {.Name = "FormLocationTests"}
            Dim form As Form = opening
            FormLocation.Read(form, panel)
            ' A window last closed minimized opens again Normal, with the size kept from the
            ' earlier write.
            Assert.Equal(FormWindowState.Normal, opening.WindowState)
            Assert.Equal(New Drawing.Size(640, 480), opening.ClientSize)
        End Using
    End Sub

End Class
