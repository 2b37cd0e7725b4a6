' Selects active, newest, not-removed calibrators that are due for calibration by a limit date
' fixed at construction. A calibrator qualifies when its own due date, or the earliest due date of
' its active, newest, not-removed modules, is on or before that date. The clause is emitted in an
' Oracle form using TO_DATE and in another form using CONVERT, and both follow the same logic.
Imports ValleRo.RenleRo
Imports System.Text
Imports ValleRo.Helpers
Imports ValleRo

Namespace Calibrator

    <Serializable()> Public Class QueryDueForCalibratorCal
        Inherits QueryCalibratorBase

        ''' <summary>
        ''' Only the date part counts, because it is formatted as MM-dd-yyyy when the clause is
        ''' built.
        ''' </summary>
        Private dueForCalibratorCalibrationGetLimitDate As Date

        Public Sub New(ByVal dueForCalibratorCalibrationGetLimitDate As Date, ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryDueForCalibratorCal", "Due for calibration"), False)
            Me.dueForCalibratorCalibrationGetLimitDate = dueForCalibratorCalibrationGetLimitDate
            MyBase._imageIndex = ImageIndexes.QUERY_DUE
            Tip = uiText.GetUniversalText("QueryDueForCalibratorCalDesc", "Query returns calibrators due for calibration")
        End Sub

        ''' <summary>
        ''' Leaves the limit at Date's default value and sets no tip.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", False)
        End Sub

        ''' <summary>
        ''' Shares DefaultQueries.DUEFOR with the module due query; Equals ignores the limit date.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEFOR
        End Function

        Protected Overrides Function GetWhereClause() As String
            Dim oSql As New StringBuilder

            With oSql
                ' The whole clause sits inside one outer parenthesis, so the base class's appended
                ' AND applies to both OR branches. The status checks repeat in the second branch
                ' because AND binds tighter than OR.
                If Not IsOracle Then
                    .Append("WHERE ((CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) ")
                    .Append("AND (CALIBRATOR.DUEDATE <= CONVERT(DATETIME, '")
                    .Append(Format(dueForCalibratorCalibrationGetLimitDate, "MM-dd-yyyy"))
                    .Append("', 102)) OR ")
                    .Append("(CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) AND ")
                    ' A calibrator without qualifying modules gets a NULL MIN, so only its own due
                    ' date can select it.
                    .Append("((SELECT MIN(CALMODULE.DUEDATE) FROM CALMODULE WHERE CALIBRATOR.CODE =")
                    .Append("CALMODULE.CALIBRATORCODE AND CALMODULE.ISNEWEST = 1 AND CALMODULE.REMOVED = 0 ")
                    .Append("AND CALMODULE.ISACTIVE = 1) <= CONVERT(DATETIME, '")
                    .Append(Format(dueForCalibratorCalibrationGetLimitDate, "MM-dd-yyyy"))
                    .Append("', 102)))")
                Else
                    .Append("WHERE ((CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) ")
                    .Append("AND (CALIBRATOR.DUEDATE <= TO_DATE('")
                    .Append(Format(dueForCalibratorCalibrationGetLimitDate, "MM-dd-yyyy"))
                    .Append("', 'MM-dd-yyyy')) OR ")
                    .Append("(CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) AND ")
                    .Append("((SELECT MIN(CALMODULE.DUEDATE) FROM CALMODULE WHERE CALIBRATOR.CODE =")
                    .Append("CALMODULE.CALIBRATORCODE AND CALMODULE.ISNEWEST = 1 AND CALMODULE.REMOVED = 0 ")
                    .Append("AND CALMODULE.ISACTIVE = 1) <= TO_DATE('")
                    .Append(Format(dueForCalibratorCalibrationGetLimitDate, "MM-dd-yyyy"))
                    .Append("', 'MM-dd-yyyy')))")
                End If
            End With
            Return oSql.ToString
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryDueForCalibratorCal
        End Function

    End Class

End Namespace
