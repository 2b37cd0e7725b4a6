' Defines a position query that only carries a localized caption. Every SQL-related override
' throws NotSupportedException, and equality depends only on the type.
Imports ValleRo.RenleRo

Namespace Position
    <Serializable()> Public NotInheritable Class QueryNew
        Inherits QueryBase
        Public Sub New(ByVal uiText As ValleRo.IUIText)

            MyBase.New(uiText.GetUniversalText("QueryNewPositions", "New positions"), True)
        End Sub
        ''' <summary>
        ''' Calling GetSQL, getOnlyFilterSQLQuery, useSavedSQLQuery or SetShownNodes on this query
        ''' throws, so code that handles it like other QueryBase queries will fail here.
        ''' </summary>
        Public Overrides Function GetSQL(ByVal filter As ValleRo.RenleRo.Filter) As String
            Throw New NotSupportedException
        End Function
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryNew
        End Function
        Public Overrides Sub getOnlyFilterSQLQuery(flag As Boolean)
            Throw New NotSupportedException
        End Sub
        Public Overrides Sub useSavedSQLQuery(sqlQuery As String)
            Throw New NotSupportedException
        End Sub
        Public Overrides Sub SetShownNodes(ShownPositionNumber As Integer)
            Throw New NotSupportedException
        End Sub
    End Class

End Namespace
