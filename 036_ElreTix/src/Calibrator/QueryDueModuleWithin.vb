' Selects active, newest, not-removed calibrator modules whose own due date lies within an
' optional range set through FromDate and ToDate. Each bound is added only when it differs from
' Date's default value, so with neither set the query lists every active, newest, not-removed
' module.
Imports ValleRo.RenleRo
Imports System.Text
Imports ValleRo.Helpers
Imports ValleRo

Namespace Calibrator

    <Serializable()> Public Class QueryDueModuleWithin
        Inherits QueryCalibratorModuleBase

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
            MyBase.New(uiText.GetUniversalText("QueryDueModuleWithin", "Due within..."), False)

            MyBase._imageIndex = ImageIndexes.QUERY_DUE
            Tip = uiText.GetUniversalText("QueryDueModuleWithinDesc", "Query returns calibrator modules due within certain time range")
        End Sub

        ''' <summary>
        ''' Leaves both bounds at Date's default value, so the query starts unbounded, and sets no
        ''' tip.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", False)
        End Sub

        ''' <summary>
        ''' Shares DefaultQueries.DUEWITHIN with the calibrator range query; Equals makes all
        ''' instances equal whatever their dates.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEWITHIN
        End Function

        Protected Overrides Function GetWhereClause() As String
            Dim oSql As New StringBuilder
            With oSql
                .Append("WHERE (CALMODULE.REMOVED = 0) AND (CALMODULE.ISNEWEST = 1) ")
                .Append("AND (CALMODULE.ISACTIVE = 1) ")

                ' Each bound is a plain AND condition, so the two combine into an inclusive range;
                ' with both set this gives DUEDATE >= from AND DUEDATE <= to.
                If Not _fromDate.Equals(Nothing) Then
                    ' Date text is MM-dd-yyyy without the time; Oracle reads it through TO_DATE
                    ' with the same mask, and other databases through CONVERT with style 102.
                    If Not IsOracle Then
                        .Append("AND (CALMODULE.DUEDATE >= CONVERT(DATETIME,'")
                        .Append(Format(_fromDate, "MM-dd-yyyy"))
                        .Append("', 102)) ")
                    Else
                        .Append("AND (CALMODULE.DUEDATE >= TO_DATE('")
                        .Append(Format(_fromDate, "MM-dd-yyyy"))
                        .Append("', 'MM-dd-yyyy')) ")
                    End If
                End If

                ' Unlike the calibrator range query, there is no OR branch here, and only the
                ' module's own due date is tested.
                If Not _toDate.Equals(Nothing) Then
                    If Not IsOracle Then
                        .Append("AND (CALMODULE.DUEDATE <= CONVERT(DATETIME,'")
                        .Append(Format(_toDate, "MM-dd-yyyy"))
                        .Append("', 102))")
                    Else
                        .Append("AND (CALMODULE.DUEDATE <= TO_DATE('")
                        .Append(Format(_toDate, "MM-dd-yyyy"))
                        .Append("', 'MM-dd-yyyy'))")
                    End If
                End If
            End With
            Return oSql.ToString
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryDueModuleWithin
        End Function

    End Class

End Namespace
