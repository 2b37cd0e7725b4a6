Namespace DataForm
''' <summary>
''' Base of the query settings pages of the options dialog (QueryDueForCalView,
''' QueryCalibratorDueForCalView): the query's name and description, read only, at the top; the
''' page adds its own fields below them.
''' </summary>
Public Class QueryBase
    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' Protected, so derived pages can chain their own fields after txtQueryDescr and fill both
    ''' boxes in their own BxUpdateFromSource.
    ''' </summary>
    Protected WithEvents lblQueryName As New JalriZo.Label
    Protected WithEvents txtQueryName As New RenmeNia.DtTextBox
    Protected WithEvents lblQueryDescr As New JalriZo.Label
    Protected WithEvents txtQueryDescr As New RenmeNia.DtTextBox

    Public Sub New()
        MyBase.New()
        ' Labels sit at x 10 and boxes at x 210, with rows 24 pixels apart (8, 32), so a derived
        ' page starts its first row at 56.
        lblQueryName.Location = New System.Drawing.Point(10, 8)
        lblQueryName.Size = New System.Drawing.Size(200, 20)
        lblQueryName.Text = TalbedexLang.LangMan.GetuniversalText("Query_Name", "Query")
        txtQueryName.Location = New System.Drawing.Point(210, 8)
        txtQueryName.Size = New System.Drawing.Size(276, 20)
        ' Name and description stay read only; in the derived page shown, BeginEdit unlocks only
        ' its own fields, so these two never become editable.
        txtQueryName.ReadOnly = True
        txtQueryName.BxLabelField = lblQueryName
        lblQueryName.BxParallelParentField = txtQueryName
        lblQueryDescr.Location = New System.Drawing.Point(10, 32)
        lblQueryDescr.Size = New System.Drawing.Size(200, 20)
        lblQueryDescr.Text = TalbedexLang.LangMan.GetuniversalText("Query_Description", "Description")
        txtQueryDescr.Location = New System.Drawing.Point(210, 32)
        txtQueryDescr.Size = New System.Drawing.Size(276, 20)
        txtQueryDescr.ReadOnly = True
        txtQueryDescr.BxLabelField = lblQueryDescr
        ' Makes the name box the previous field of the description box; derived pages point their
        ' first field at txtQueryDescr to carry this chain on.
        txtQueryDescr.BxPreviousField = txtQueryName
        lblQueryDescr.BxParallelParentField = txtQueryDescr
        Controls.AddRange(New System.Windows.Forms.Control() {lblQueryName, txtQueryName, lblQueryDescr, txtQueryDescr})
    End Sub
End Class
End Namespace
