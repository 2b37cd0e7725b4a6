''' <summary>
''' Fields in an auto-positioning container: a hidden field gives its place to the next one, and
''' the label follows its field.
''' </summary>
Public Class AutoPosLayoutTests

    <Fact>
    Public Sub HiddenFieldGivesItsPlaceToTheNextFieldAndItsLabel()
        ' The panel sits on a shown form because a control whose form was never shown reads
        ' Visible as False, and the layout could not then tell a hidden field from a visible one.
        Using frm As New System.Windows.Forms.Form()
            Dim panel As New AlmeTor.AutoPosControlBase With {.Size = New Size(300, 200)}
            Dim txtName As New AlmeTor.TextBox With {.Location = New Point(100, 10), .Size = New Size(150, 20)}
            Dim txtPlace As New AlmeTor.TextBox With {.Location = New Point(100, 40), .Size = New Size(150, 20)}
            Dim lblPlace As New AlmeTor.Label With {.Location = New Point(5, 40), .Size = New Size(90, 20), .Text = "Place"}
            panel.Controls.AddRange(New Control() {txtName, txtPlace, lblPlace})
            ' txtPlace is tied to txtName as the field before it, and lblPlace is tied to
            ' txtPlace, so the label moves wherever its field goes.
            txtPlace.BxPreviousField = txtName
            lblPlace.BxParallelParentField = txtPlace
            frm.Controls.Add(panel)
            frm.Show()

            ' With txtName hidden, txtPlace takes its top of 10 and the label moves with it from
            ' 40 to 10.
            txtName.Visible = False
            panel.BxReCreateLayout()
            Assert.Equal(10, txtPlace.Top)
            Assert.Equal(10, lblPlace.Top)

            ' Showing txtName again puts both back at their designed top of 40.
            txtName.Visible = True
            panel.BxReCreateLayout()
            Assert.Equal(40, txtPlace.Top)
            Assert.Equal(40, lblPlace.Top)
        End Using
    End Sub

End Class
