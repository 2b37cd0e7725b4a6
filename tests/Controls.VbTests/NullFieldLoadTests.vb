''' <summary>
''' A record whose field holds a database null is loaded into the data view's bound controls.
''' </summary>
Public Class NullFieldLoadTests

    ''' <summary>
    ''' View is an empty subclass, so the tests run the loading code of DtViewBase itself.
    ''' </summary>
    Private Class View
        Inherits RenmeNia.DtViewBase
    End Class

    <Fact>
    Public Sub ByteLimitedTextBoxShowsNullTextAsEmpty()
        Using view As New View
            ' The box is bound to DEVICE.NOTE and starts as old, so an empty result shows that the
            ' null replaced the old text.
            Dim box As New RenmeNia.DtByteLimitedTextBox With {.BxTableId = "DEVICE", .BxFieldId = "NOTE", .Text = "old"}
            view.Controls.Add(box)

            view.BxUpdateControlWithData("DEVICE", "NOTE", DBNull.Value)

            Assert.Equal("", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DateTimePickerShowsNullDateAsToday()
        Using view As New View
            ' The picker starts on a fixed past date, so reading today afterwards proves that the
            ' null was loaded.
            Dim picker As New RenmeNia.DtDateTimePicker With {.BxTableId = "DEVICE", .BxFieldId = "DUEDATE", .Value = New Date(2020, 1, 2)}
            view.Controls.Add(picker)

            view.BxUpdateControlWithData("DEVICE", "DUEDATE", DBNull.Value)

            ' Only the date part is compared, since Value may carry a time of day.
            Assert.Equal(Date.Today, picker.Value.Date)
        End Using
    End Sub

End Class
