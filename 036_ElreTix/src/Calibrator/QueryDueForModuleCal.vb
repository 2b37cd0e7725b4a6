' Selects active, newest, not-removed calibrator modules whose due date is on or before a limit
' date given at construction, for use inside the module SELECT built by QueryCalibratorModuleBase.
Imports ValleRo.RenleRo
Imports System.Text
Imports ValleRo.Helpers
Imports ValleRo

Namespace Calibrator

    <Serializable()> Public Class QueryDueForModuleCal
        Inherits QueryCalibratorModuleBase

        ''' <summary>
        ''' Formatted as MM-dd-yyyy text when the clause is built, so its time of day has no effect.
        ''' </summary>
        Private dueForCalibratorCalibrationGetLimitDate As Date

        Public Sub New(ByVal dueForCalibratorCalibrationGetLimitDate As Date, ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryDueForModuleCal", "Due for calibration"), False)
            Me.dueForCalibratorCalibrationGetLimitDate = dueForCalibratorCalibrationGetLimitDate
            MyBase._imageIndex = ImageIndexes.QUERY_DUE
            Tip = uiText.GetUniversalText("QueryDueForModuleCalDesc", "Query returns calibrator modules due for calibration")
        End Sub

        ''' <summary>
        ''' Leaves the limit at Date's default value and sets no tip.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", False)
        End Sub

        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEFOR
        End Function

        Protected Overrides Function GetWhereClause() As String
            Dim oSql As New StringBuilder
            With oSql
                ' The clause contains no OR, so the base class can append its AND access filter
                ' without extra parentheses.
                .Append("WHERE (CALMODULE.REMOVED = 0) AND (CALMODULE.ISNEWEST = 1) ")
                .Append("AND (CALMODULE.ISACTIVE = 1) ")
                .Append("AND (CALMODULE.DUEDATE ")
                ' Oracle gets TO_DATE with a matching mask, and other databases get CONVERT with
                ' style 102.
                If Not IsOracle Then
                    .Append("<= CONVERT(DATETIME,'")
                    .Append(Format(dueForCalibratorCalibrationGetLimitDate, "MM-dd-yyyy"))
                    .Append("', 102)) ")
                Else
                    .Append("<= TO_DATE('")
                    .Append(Format(dueForCalibratorCalibrationGetLimitDate, "MM-dd-yyyy"))
                    .Append("', 'MM-dd-yyyy')) ")
                End If
            End With
            Return oSql.ToString
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryDueForModuleCal
        End Function

    End Class

End Namespace
