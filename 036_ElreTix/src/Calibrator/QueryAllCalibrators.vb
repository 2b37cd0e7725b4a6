' Lists every calibrator that is not removed and is flagged newest, by feeding this WHERE clause
' into the calibrator SELECT built by QueryCalibratorBase.
Imports ValleRo

Namespace Calibrator

    <Serializable()> Public Class QueryAllCalibrators
        Inherits QueryCalibratorBase

        Public Sub New(ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryAllCalibrators", "All calibrators"), False)

            Tip = uiText.GetUniversalText("QueryAllCalibratorsTip", "Query returns a list of all Calibrators.")
        End Sub

        ''' <summary>
        ''' Shares DefaultQueries.ALL with the module query; Equals still tells the two apart by
        ''' type.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.ALL
        End Function

        Protected Overrides Function GetWhereClause() As String
            Return "WHERE (CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1)"
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryAllCalibrators
        End Function
    End Class

End Namespace
