Imports System.IO
Imports System.Reflection
Imports QualeRia.DataForm

''' <summary>
''' Tests reach the view's row table by reflection and fill it by hand, so no wizard or database is
''' involved.
''' </summary>
Public Class DocumentLinkViewTests

    <Fact>
    Public Sub NewFileStoredInTheDatabase_IsReadFromDiskForTheNewProcedure()
        ' A file picked in the wizard and not saved yet (both codes 0) is read from its path.
        Dim fileName As String = Path.GetTempFileName()
        Try
            File.WriteAllBytes(fileName, New Byte() {1, 2, 3})
            Using view As New DocumentLinkView()
                Dim rows As System.Data.DataTable = CType(GetType(DocumentLinkView).GetField("dt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(view), System.Data.DataTable)
                ' The values follow the table's column order: the name, the file path, two flags,
                ' then the two zero codes.
                rows.Rows.Add(New Object() {"Manual", fileName, True, False, 0, 0})
                ' The first link must carry the file's own bytes, read from disk, in FileToStore.
                Assert.Equal(New Byte() {1, 2, 3}, view.GetAllDocumentLinkListWithStoredFileFromTable(7)(0).FileToStore)
            End Using
        Finally
            ' Runs even when the assertion fails, so the temporary file never stays behind.
            File.Delete(fileName)
        End Try
    End Sub

End Class
