' Supplies a fixed list that ignores the session: GetObjects always returns two ListObj items,
' named "1" and "2", with codes 1 and 2.
Namespace DataAware
Public Class ChannelList
    Inherits ListBase

    Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()

        Dim channels As New ArrayList
        channels.Add(New ValleRo.RenleRo.ListObj("1", 1))
        channels.Add(New ValleRo.RenleRo.ListObj("2", 2))

        ' The ArrayList is turned into a typed ListObj array, which the caller receives as a Base
        ' array.
        Return CType(channels.ToArray(GetType(ValleRo.RenleRo.ListObj)), ValleRo.RenleRo.ListObj())

    End Function

    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal session As DataAwareSession)
        MyBase.New(session)
    End Sub
End Class
End Namespace
