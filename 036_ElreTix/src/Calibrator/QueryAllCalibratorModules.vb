' Lists every calibrator module that is neither removed nor superseded. The base class builds the
' SELECT and the access filter, and this class supplies only the WHERE clause, display text and
' tip.
Imports ValleRo

Namespace Calibrator

    <Serializable()> Public Class QueryAllCalibratorModules
        Inherits QueryCalibratorModuleBase

        Public Sub New(ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryAllCalibratorModules", "All modules"), False)

            Tip = uiText.GetUniversalText("QueryAllCalibratorModulesTip", "Query returns a list of all Calibrator modules.")
        End Sub

        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.ALL
        End Function

        Protected Overrides Function GetWhereClause() As String
            Return "WHERE (CALMODULE.REMOVED = 0) AND (CALMODULE.ISNEWEST = 1)"
        End Function

        ''' <summary>
        ''' Any instance equals any other, which matches the constant hash code.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryAllCalibratorModules
        End Function
    End Class

End Namespace
