' Event data that carries one read-write flag, MoveDown, from the code that raises an event to its
' handlers.
Imports System.Windows.Forms

Public Class MoveEventArgs
    Inherits EventArgs
    Private _moveDown As Boolean
    Public Property MoveDown() As Boolean
        Get
            Return _moveDown
        End Get
        Set(ByVal value As Boolean)
            _moveDown = value
        End Set
    End Property
    Public Sub s()

    End Sub
End Class
