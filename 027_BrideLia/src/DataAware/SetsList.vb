' Lists every set of the type held in `SetType`, fetched through the session's set handler. If
' `SetType` is never assigned, the query runs for its default value.
Imports ValleRo

Namespace DataAware
''' <summary>List of sets of the given set type</summary>
Public Class SetsList
    Inherits ListBase

    Private _setType As RenleRo.SetTypes

    Public Property SetType() As RenleRo.SetTypes
        Get
            Return _setType
        End Get
        Set(ByVal Value As RenleRo.SetTypes)
            _setType = Value
        End Set
    End Property

    Public Overrides Function GetObjects() As RenleRo.Base()
        MyBase.GetObjects()

        Return _session.DbhSet.GetSetsList(_setType)
    End Function

End Class
End Namespace
