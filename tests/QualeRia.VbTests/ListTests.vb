''' <summary>The data views' drop-down boxes on the lists behind them.</summary>
Public Class ListTests

    <Fact>
    Public Sub BoxOnAListThatTakesNoNewEntries_ReadsTypedTextAsNoChoice()
        ' The port list (channels 1 and 2) adds no entries, so a "3" typed in its box is no value.
        Using box As New RenmeNia.DtComboBox()
            box.DropDownStyle = ComboBoxStyle.DropDown
            box.BxListSource = New BrideLia.DataAware.ChannelList()
            box.Text = "3"
            Assert.Null(CType(box, RenmeNia.IDtControl).BxGetData())
        End Using
    End Sub

End Class
