' A dialog that collects an optional from/to date range from two text fields and closes with OK or
' Cancel. The two date properties convert between DateTime and the field text, using the default
' DateTime to mean a blank field. Each text change re-runs SetOKButtonState, so OK is enabled only
' when each field is blank or a parsable date and the from date is not later than the to date.
Namespace DataForm
Public Class frmQueryDueWithin
    Inherits JalriZo.Form

    Public Sub New()
        Call MyBase.New()
        Call InitializeComponent()
        ' Must come after InitializeComponent, because it reads both date fields to set the
        ' initial OK state.
        Call SetOKButtonState()
    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butOk.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Public Property FromDate() As DateTime
        Get
            If IsDate(DtFromDate.Text) Then
                Return CDate(DtFromDate.Text)
            Else
                ' Blank or unparsable text comes back as the default DateTime, so callers cannot
                ' tell blank from invalid.
                Return New DateTime
            End If
        End Get
        Set(ByVal value As DateTime)
            ' Assigning the default DateTime clears the field instead of showing that date.
            If value <> New DateTime Then
                DtFromDate.Text = value.ToShortDateString
            Else
                DtFromDate.Text = ""
            End If
        End Set
    End Property

    Public Property ToDate() As DateTime
        Get
            If IsDate(DtToDate.Text) Then
                Return CDate(DtToDate.Text)
            Else
                Return New DateTime
            End If
        End Get
        Set(ByVal value As DateTime)
            If value <> New DateTime Then
                DtToDate.Text = value.ToShortDateString
            Else
                DtToDate.Text = ""
            End If
        End Set
    End Property

    Private Sub DtFromDate_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DtFromDate.TextChanged
        Call SetOKButtonState()
    End Sub

    Private Sub DtToDate_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DtToDate.TextChanged
        Call SetOKButtonState()
    End Sub

    Public Sub SetOKButtonState()
        If (DtFromDate.Text.Length = 0 Or IsDate(DtFromDate.Text)) AndAlso (DtToDate.Text.Length = 0 Or IsDate(DtToDate.Text)) Then
            ' CDate is reached only when both fields are non-empty, and the outer check has
            ' already proved they parse.
            If DtFromDate.Text.Length > 0 AndAlso DtToDate.Text.Length > 0 AndAlso CDate(DtFromDate.Text) > CDate(DtToDate.Text) Then
                butOk.Enabled = False
            Else
                butOk.Enabled = True
            End If
        Else
            butOk.Enabled = False
        End If
    End Sub
End Class
End Namespace
