' Returns the methods for the chosen InputOutput code: the enum is stored as its integer value and
' passed, with the session, to DbhFunction.GetMethodList after the base GetObjects has run.
Namespace DataAware
Public Class MethodList
	Inherits ListBase

	Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
		MyBase.GetObjects()
		Return FensaVik.DbhFunction.GetMethodList(_IOcode, _session)
	End Function

    Sub New()
        Me.new(Nothing)
    End Sub
    Sub New(ByVal session As DataAwareSession)
		MyBase.new(session)
	End Sub

	Private _IOcode As Integer

	Public Property InputOutput() As ValleRo.InOutCodes
		Get
			Return CType(_IOcode, ValleRo.InOutCodes)
		End Get
		Set(ByVal Value As ValleRo.InOutCodes)
			_IOcode = CInt(Value)
		End Set
	End Property
End Class
End Namespace
