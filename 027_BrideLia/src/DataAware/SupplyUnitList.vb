' Returns every supply unit from DbhFunction for the current session, after the base GetObjects
' has run; no filter applies.
Namespace DataAware
Public Class SupplyUnitList
	Inherits ListBase

	Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
		MyBase.GetObjects()
		Return FensaVik.DbhFunction.GetSupplyUnitList(_session)
	End Function

    Sub New()
        Me.new(Nothing)
    End Sub
    Sub New(ByVal session As DataAwareSession)
		MyBase.new(session)
	End Sub
End Class
End Namespace
