' Selects active, newest, not-removed calibrators whose own due date, or the earliest due date of
' their active modules, falls in an optional date range. FromDate and ToDate are each optional: a
' value equal to Date's default means that side has no bound, and with neither set only the status
' checks remain. The two branches are joined by OR inside one outer parenthesis, so the base class
' can still append its access filter with AND.
Imports ValleRo.RenleRo
Imports System.Text
Imports ValleRo.Helpers
Imports ValleRo

Namespace Calibrator

    <Serializable()> Public Class QueryDueCalibratorWithin
        Inherits QueryCalibratorBase

        ''' <summary>
        ''' Left at Date's default value, which GetWhereClause treats as no lower bound.
        ''' </summary>
        Private _fromDate As Date = Nothing
        Public Property FromDate() As Date
            Get
                Return _fromDate
            End Get
            Set(ByVal Value As Date)
                _fromDate = Value
            End Set
        End Property

        Private _toDate As Date = Nothing
        Public Property ToDate() As Date
            Get
                Return _toDate
            End Get
            Set(ByVal Value As Date)
                _toDate = Value
            End Set
        End Property

        Public Sub New(ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryDueCalibratorWithin", "Due within..."), False)

            ' Uses the same image index as the other due-date queries.
            MyBase._imageIndex = ImageIndexes.QUERY_DUE
            Tip = uiText.GetUniversalText("QueryDueCalibratorWithinDesc", "Query returns calibrators due within certain time range")
        End Sub

        ''' <summary>
        ''' Leaves both bounds at their defaults and sets no tip.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", False)
        End Sub

        ''' <summary>
        ''' All instances share one hash and, through Equals, count as equal whatever their date
        ''' range.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEWITHIN
        End Function

        Protected Overrides Function GetWhereClause() As String
            Dim oSql As New StringBuilder

            With oSql
                .Append("WHERE ((CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) ")
                ' Dates are written as MM-dd-yyyy text with the time of day dropped; month 7, day
                ' 9, for example, becomes 07-09 followed by the four-digit year. Oracle parses it
                ' with a matching TO_DATE mask, and other databases use CONVERT with style 102.
                If Not _fromDate.Equals(Nothing) Then
                    If Not IsOracle Then
                        .Append("AND (CALIBRATOR.DUEDATE >= CONVERT(DATETIME,'")
                        .Append(Format(_fromDate, "MM-dd-yyyy"))
                        .Append("', 102)) ")
                    Else
                        .Append("AND (CALIBRATOR.DUEDATE >= TO_DATE('")
                        .Append(Format(_fromDate, "MM-dd-yyyy"))
                        .Append("', 'MM-dd-yyyy')) ")
                    End If
                End If

                If Not _toDate.Equals(Nothing) Then
                    If Not IsOracle Then
                        .Append("AND (CALIBRATOR.DUEDATE <= CONVERT(DATETIME,'")
                        .Append(Format(_toDate, "MM-dd-yyyy"))
                        .Append("', 102))")
                    Else
                        .Append("AND (CALIBRATOR.DUEDATE <= TO_DATE('")
                        .Append(Format(_toDate, "MM-dd-yyyy"))
                        .Append("', 'MM-dd-yyyy'))")
                    End If
                End If
                ' Opens the module branch and repeats the status checks, because AND binds tighter
                ' than OR and the earlier checks cover only the first branch.
                If Not _fromDate.Equals(Nothing) Or Not _toDate.Equals(Nothing) Then
                    .Append(" OR (")
                    .Append("(CALIBRATOR.REMOVED = 0) AND (CALIBRATOR.ISNEWEST = 1) AND (CALIBRATOR.ISACTIVE = 1) AND ")
                End If

                ' MIN is NULL for a calibrator with no active, newest, not-removed module, so this
                ' branch fails and only the calibrator's own due date can match.
                If Not _fromDate.Equals(Nothing) Then
                    If Not IsOracle Then
                        .Append("((SELECT MIN(CALMODULE.DUEDATE) FROM CALMODULE WHERE CALIBRATOR.CODE =")
                        .Append("CALMODULE.CALIBRATORCODE AND CALMODULE.ISNEWEST = 1 AND CALMODULE.REMOVED = 0 ")
                        .Append("AND CALMODULE.ISACTIVE = 1) >= CONVERT(DATETIME, '")
                        .Append(Format(_fromDate, "MM-dd-yyyy"))
                        .Append("', 102))")
                    Else
                        .Append("((SELECT MIN(CALMODULE.DUEDATE) FROM CALMODULE WHERE CALIBRATOR.CODE =")
                        .Append("CALMODULE.CALIBRATORCODE AND CALMODULE.ISNEWEST = 1 AND CALMODULE.REMOVED = 0 ")
                        .Append("AND CALMODULE.ISACTIVE = 1) >= TO_DATE('")
                        .Append(Format(_fromDate, "MM-dd-yyyy"))
                        .Append("', 'MM-dd-yyyy'))")
                    End If
                End If

                ' With one bound no joining AND is needed; with both, the module test becomes MIN
                ' >= from AND MIN <= to.
                If Not _fromDate.Equals(Nothing) And Not _toDate.Equals(Nothing) Then
                    .Append(" AND ")
                End If

                If Not _toDate.Equals(Nothing) Then
                    If Not IsOracle Then
                        .Append("((SELECT MIN(CALMODULE.DUEDATE) FROM CALMODULE WHERE CALIBRATOR.CODE =")
                        .Append("CALMODULE.CALIBRATORCODE AND CALMODULE.ISNEWEST = 1 AND CALMODULE.REMOVED = 0 ")
                        .Append("AND CALMODULE.ISACTIVE = 1) <= CONVERT(DATETIME, '")
                        .Append(Format(_toDate, "MM-dd-yyyy"))
                        .Append("', 102))")
                    Else
                        .Append("((SELECT MIN(CALMODULE.DUEDATE) FROM CALMODULE WHERE CALIBRATOR.CODE =")
                        .Append("CALMODULE.CALIBRATORCODE AND CALMODULE.ISNEWEST = 1 AND CALMODULE.REMOVED = 0 ")
                        .Append("AND CALMODULE.ISACTIVE = 1) <= TO_DATE('")
                        .Append(Format(_toDate, "MM-dd-yyyy"))
                        .Append("', 'MM-dd-yyyy'))")
                    End If
                End If
                ' Closes the OR branch; the final parenthesis closes the one opened after WHERE,
                ' giving WHERE ((status AND own date in range) OR (status AND module date in
                ' range)).
                If Not _fromDate.Equals(Nothing) Or Not _toDate.Equals(Nothing) Then
                    .Append(")")
                End If
                .Append(")")
            End With
            Return oSql.ToString
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryDueCalibratorWithin
        End Function

    End Class

End Namespace
