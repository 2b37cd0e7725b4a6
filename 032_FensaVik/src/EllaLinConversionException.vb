Imports System.Runtime.Serialization

''' <summary>
''' Stops a database conversion with a yes/no question for the user: the caller may convert anyway
''' by calling again with convertDespiteOfWarnings set. Caption heads the question.
''' </summary>
<Serializable()> Public Class EllaLinConversionException
    Inherits ApplicationException

    Private ReadOnly _caption As String

    Public Sub New(ByVal message As String, ByVal caption As String)
        MyBase.New(message)
        _caption = caption
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
        _caption = info.GetString("Caption")
    End Sub

    Public ReadOnly Property Caption() As String
        Get
            Return _caption
        End Get
    End Property

    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.GetObjectData(info, context)
        info.AddValue("Caption", _caption)
    End Sub

End Class
