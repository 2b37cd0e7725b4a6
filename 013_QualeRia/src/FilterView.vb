''' <summary>
''' Shows a filter panel whose accessibility picker opens as a semi-transparent popup just below the
''' browse button. Clicking the button builds the popup from the shared image list, the current text
''' and an edit flag. When the popup loses focus, its list is copied into the text box if ok is set,
''' and the popup is then closed and disposed. The button follows the label's visibility and keeps a
''' 3-pixel gap after the text box. Choosing a filter name notifies the parent form, which must be a
''' frmFilter.
''' </summary>
Public Class FilterView

    Private _ImageList As ImageList
    Public Property ImageList() As ImageList
        Get
            Return _ImageList
        End Get
        Set(ByVal value As ImageList)
            _ImageList = value
        End Set
    End Property

    Public frmAccessibilitySelect As AppComp.frmAccessibilitySelect

    Private Sub butAccessibility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAccessibility.Click
        ' Editing is granted only when Filter1 allows it and the text box is enabled and not
        ' read-only.
        frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text, Filter1.IsAccessibilityEditAllowed And txtAccessibility.Enabled And Not txtAccessibility.ReadOnly)
        With frmAccessibilitySelect
            .StartPosition = FormStartPosition.Manual
            .Width = txtAccessibility.Width + 3
            ' Aligns the popup's left edge with the text box. For example, with the text box at
            ' Left 10 and Width 100, the button sits at 113, the popup width is 103, and X maps to
            ' screen 10. Adding the button width then puts the right edges level.
            .Location = New Point(PointToScreen(butAccessibility.Location).X - .Size.Width, PointToScreen(butAccessibility.Location).Y + butAccessibility.Size.Height)
            frmAccessibilitySelect.Width += butAccessibility.Width
            .Opacity = 0.4
            .Show()
        End With
        ' Each click creates a new form, so the handler is attached to that instance only.
        AddHandler frmAccessibilitySelect.Deactivate, AddressOf Me.DeactivateAccessibilityEventHandler
    End Sub

    Public Sub DeactivateAccessibilityEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The field still references the disposed form until the next click.
        If frmAccessibilitySelect.ok Then
            txtAccessibility.Text = frmAccessibilitySelect.AccessibilityList()
            frmAccessibilitySelect.Close()
            frmAccessibilitySelect.Dispose()
        Else
            frmAccessibilitySelect.Close()
            frmAccessibilitySelect.Dispose()
        End If
    End Sub

    Private Sub lblAccessibility_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAccessibility.VisibleChanged
        butAccessibility.Visible = lblAccessibility.Visible
    End Sub

    Private Sub cboFilterName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterName.DropDown
        ' Refreshes the items just before the list opens.
        cboFilterName.BxUpdateFromSource()
    End Sub

    Public Sub cboFilterName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterName.SelectedIndexChanged
        ' Throws when the hosting form is not a frmFilter.
        CType(Me.ParentForm, qualeRia.DataForm.frmFilter).FilterChanged()
    End Sub

    Private Sub txtAccessibility_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAccessibility.SizeChanged
        ' Keeps the 3-pixel gap that the popup placement assumes.
        butAccessibility.Left = txtAccessibility.Left + txtAccessibility.Width + 3
    End Sub

End Class
