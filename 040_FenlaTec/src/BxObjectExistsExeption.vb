''' <summary>
''' Exception carrying only a message, thrown by BxObjectListView when an object is added twice.
''' </summary>
Public Class BxObjectExistsExeption
    Inherits ApplicationException
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub

End Class
