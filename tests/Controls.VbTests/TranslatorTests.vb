''' <summary>
''' Edit Text on a translatable label: the dialog shows the original text and hands the entered
''' text back to the label.
''' </summary>
Public Class TranslatorTests

    <Fact>
    Public Sub EnteredTextReplacesTheLabelTextAndTheOriginalIsKept()
        Using lbl As New JalriZo.Label With {.Text = "Serial"}
            ' The label now shows Serial no. and keeps Serial as its original text.
            lbl.BxChangeText("Serial no.")
            ' RunModal fills the dialog while BxLaunchEnterNewText shows it; the result the
            ' function returns is handed back by RunModal and is not checked here.
            RunModal("frmNewText",
                     Function()
                         lbl.BxLaunchEnterNewText()
                         Return DialogResult.OK
                     End Function,
                     Sub(dlg)
                         ' The dialog opens with the original text in one box and the current text
                         ' in the other.
                         Assert.Equal("Serial", Find(dlg, "txtOriginal").Text)
                         Assert.Equal("Serial no.", Find(dlg, "txtNewText").Text)
                         Find(dlg, "txtNewText").Text = "Serial number"
                         DirectCast(Find(dlg, "butOk"), Button).PerformClick()
                     End Sub)
            ' OK writes the entered text to the label and leaves the original as Serial.
            Assert.Equal("Serial number", lbl.Text)
            Assert.Equal("Serial", lbl.BxGetOriginalText())
        End Using
    End Sub

    <Fact>
    Public Sub CancelLeavesTheLabelTextAlone()
        Using lbl As New JalriZo.Label With {.Text = "Serial"}
            RunModal("frmNewText",
                     Function()
                         lbl.BxLaunchEnterNewText()
                         Return DialogResult.Cancel
                     End Function,
                     Sub(dlg)
                         ' The box is changed before Cancel, so an unchanged label proves the
                         ' entered text was dropped.
                         Find(dlg, "txtNewText").Text = "Something else"
                         DirectCast(Find(dlg, "butCancel"), Button).PerformClick()
                     End Sub)
            Assert.Equal("Serial", lbl.Text)
        End Using
    End Sub

End Class
