' Supplies four preset position queries that feed SQL fragments to QueryPosBase: each class builds
' a WHERE fragment and the tail of a FROM clause, and passes the base constructor its display name
' (looked up through IUIText with an English fallback) and True. Equality is by type only, and
' GetHashCode returns the matching DefaultQueries member, so any two instances of one class count
' as the same query whatever dates they hold. The two calibration queries select positions through
' a subquery over FUNC and CALPROCEDURE. They write their date limits as literals, using SQL
' Server CONVERT or Oracle TO_DATE syntax depending on Helpers.IsOracle.
Imports System.Text
Imports ValleRo

Namespace Position

    ''' <summary>
    ''' Matches every position except POSCODE 0, with event history and functions added as joins in
    ''' the FROM clause.
    ''' </summary>
    <Serializable()>
    Public Class QueryAllPositions
        Inherits QueryPosBase
        Public Sub New(uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryAllPositions", "All positions"), True)
            Me.Tip = uiText.GetUniversalText("QueryAllPositionsTip", "Query returns a list of all positions.")
        End Sub

        'Функция сравнения запросов
        Public Overrides Function GetHashCode() As Integer
            ' Returns 0, the value of DefaultQueries.ALL; since Equals accepts any instance of
            ' this type, equal queries always get equal hashes.
            Return DefaultQueries.ALL
        End Function

        ''' <summary>
        ''' bAsAnd picks the connective: AND when the fragment is appended to conditions already
        ''' present, WHERE when it starts the filter; every class below does the same.
        ''' </summary>
        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sb As New StringBuilder

            If bAsAnd Then
                sb.Append(" AND ")
            Else
                sb.Append(" WHERE ")
            End If
            sb.Append(" POSITION.POSCODE <> 0 ")

            Return sb.ToString
        End Function

        Protected Overrides Function GetFromClause() As String
            Dim sb As New StringBuilder
            ' The text starts at a table name rather than a join keyword, and chains a second LEFT
            ' OUTER JOIN to FUNC; both joins are keyed on POSCODE.
            sb.Append("EVENTHISTORY ON POSITION.POSCODE = EVENTHISTORY.POSCODE LEFT OUTER JOIN ")
            sb.Append("FUNC ON POSITION.POSCODE = FUNC.POSCODE ")

            Return sb.ToString()
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is QueryAllPositions
        End Function
    End Class


    ''' <summary>
    ''' Matches positions with no JOINT row whose JOINTSTATUS is 1; JOINT rows with any other status
    ''' do not stop a position from matching.
    ''' </summary>
    <Serializable()>
    Public Class QueryFreePositions
        Inherits QueryPosBase
        Public Sub New(uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryFreePositions", "Empty positions"), True)
            Me.Tip = uiText.GetUniversalText("QueryFreePositionsTip", "Query returns positions with no devices installed.")
        End Sub

        'Функция сравнения запросов
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.FREE
        End Function

        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sb As New StringBuilder

            If bAsAnd Then
                sb.Append(" AND ")
            Else
                sb.Append(" WHERE ")
            End If
            ' The correlated NOT EXISTS ties each JOINT row to the outer POSITION row; the
            ' selected constant is irrelevant, because only whether a row exists matters.
            sb.Append(" NOT EXISTS (SELECT 'X' FROM JOINT")
            sb.Append(" WHERE POSITION.POSCODE=JOINT.POSCODE AND JOINT.JOINTSTATUS=1)")

            Return sb.ToString
        End Function

        Protected Overrides Function GetFromClause() As String
            Dim sb As New StringBuilder
            sb.Append("JOINT ON POSITION.POSCODE = JOINT.POSCODE ")

            Return sb.ToString()
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is QueryFreePositions
        End Function
    End Class


    ''' <summary>
    ''' Matches active positions that have at least one function with an active calibration
    ''' procedure due on or before the limit date given to the constructor.
    ''' </summary>
    <Serializable()>
    Public Class QueryDueForCal
        Inherits QueryPosBase
        ''' <summary>
        ''' The MM-dd-yyyy format keeps only the calendar day of this value, so its time part never
        ''' reaches the SQL.
        ''' </summary>
        Private dueForCalibrationLimitDate As Date

        Public Sub New(dueForCalibrationLimitDate As Date, uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryDueForCal", "Due for calibration"), True)
            Me.dueForCalibrationLimitDate = dueForCalibrationLimitDate
            _imageIndex = RenleRo.ImageIndexes.QUERY_DUE

            Me.Tip = uiText.GetUniversalText("QueryDueForCalDesc", "Query returns functions due for calibration")
        End Sub

        ''' <summary>
        ''' Leaves the limit date at Date.MinValue and sets neither Tip nor the image index.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", True)
        End Sub

        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEFOR
        End Function

        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sb As New StringBuilder

            If bAsAnd Then
                sb.Append(" AND ")
            Else
                sb.Append(" WHERE ")
            End If
            ' The brackets opened here, in the subquery and in the date comparison are closed by
            ' the four closing brackets at the end of either dialect branch.
            sb.Append(" (POSITION.ISACTIVE = 1) AND (POSITION.POSCODE IN")
            sb.Append(" (SELECT DISTINCT FUNC.POSCODE FROM FUNC")
            sb.Append(" INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE")
            sb.Append(" WHERE (CALPROCEDURE.ISACTIVE = 1) AND (CALPROCEDURE.DUEDATE ")
            ' The SQL Server branch converts the date text with CONVERT style 102; the Oracle
            ' branch parses the same text with a matching TO_DATE mask.
            If Not Helpers.IsOracle Then
                sb.Append("<= CONVERT(DATETIME,'")
                sb.Append(Format(dueForCalibrationLimitDate, "MM-dd-yyyy"))
                sb.Append("', 102)))) ")
            Else
                sb.Append("<= TO_DATE('")
                sb.Append(Format(dueForCalibrationLimitDate, "MM-dd-yyyy"))
                sb.Append("', 'MM-dd-yyyy')))) ")
            End If

            Return sb.ToString
        End Function

        Protected Overrides Function GetFromClause() As String
            Dim sb As New StringBuilder
            ' Left outer joins never drop POSITION rows, so the due test in the WHERE subquery
            ' alone decides which positions qualify.
            sb.Append("FUNC ON POSITION.POSCODE = FUNC.POSCODE LEFT OUTER JOIN ")
            sb.Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN ")
            sb.Append("JOINT ON POSITION.POSCODE = JOINT.POSCODE ")

            Return sb.ToString
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is QueryDueForCal
        End Function
    End Class


    ''' <summary>
    ''' A date-range version of QueryDueForCal: FromDate and ToDate are set after construction, and
    ''' each bound is added to the SQL only when it has been set.
    ''' </summary>
    <Serializable()>
    Public Class QueryDueWithin
        Inherits QueryPosBase
        ''' <summary>
        ''' Date.MinValue is the value Nothing converts to for a Date, so a bound left at this value
        ''' counts as unset.
        ''' </summary>
        Private _fromDate As Date = Date.MinValue
        Private _toDate As Date = Date.MinValue

        Public Sub New(uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryDueWithin", "Due within..."), True)
            _imageIndex = RenleRo.ImageIndexes.QUERY_DUE

            Me.Tip = uiText.GetUniversalText("QueryDueWithinDesc", "Query returns functions due within certain time range")
        End Sub

        Public Property FromDate As Date
            Get
                Return _fromDate
            End Get
            Set(value As Date)
                _fromDate = value
            End Set
        End Property

        Public Property ToDate As Date
            Get
                Return _toDate
            End Get
            Set(value As Date)
                _toDate = value
            End Set
        End Property

        ''' <summary>
        ''' Leaves both bounds at Date.MinValue, so the WHERE fragment omits both date tests; Tip
        ''' and the image index are not set.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", True)
        End Sub

        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEWITHIN
        End Function

        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sb As New StringBuilder

            If bAsAnd Then
                sb.Append(" AND ")
            Else
                sb.Append(" WHERE ")
            End If
            sb.Append(" (POSITION.ISACTIVE = 1) AND (POSITION.POSCODE IN ")
            sb.Append("(SELECT DISTINCT FUNC.POSCODE FROM FUNC INNER JOIN ")
            sb.Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE ")
            sb.Append("(CALPROCEDURE.ISACTIVE = 1) ")
            ' Equals(Nothing) compares against Date.MinValue. For example, with only ToDate set,
            ' the filter matches active procedures due on or before that day with no lower limit;
            ' with neither set, only the active-procedure test remains.
            If Not _fromDate.Equals(Nothing) Then
                If Not Helpers.IsOracle Then
                    ' Each bound is a self-contained AND (...) clause with balanced brackets, so
                    ' either one can be left out without upsetting the rest.
                    sb.Append("AND (CALPROCEDURE.DUEDATE >= CONVERT(DATETIME,'")
                    sb.Append(Format(_fromDate, "MM-dd-yyyy"))
                    sb.Append("', 102))")
                Else
                    sb.Append("AND (CALPROCEDURE.DUEDATE >= TO_DATE('")
                    sb.Append(Format(_fromDate, "MM-dd-yyyy"))
                    sb.Append("', 'MM-dd-yyyy'))")
                End If
            End If
            If Not _toDate.Equals(Nothing) Then
                If Not Helpers.IsOracle Then
                    sb.Append("AND (CALPROCEDURE.DUEDATE <= CONVERT(DATETIME,'")
                    sb.Append(Format(_toDate, "MM-dd-yyyy"))
                    sb.Append("', 102))")
                Else
                    sb.Append("AND (CALPROCEDURE.DUEDATE <= TO_DATE('")
                    sb.Append(Format(_toDate, "MM-dd-yyyy"))
                    sb.Append("', 'MM-dd-yyyy'))")
                End If
            End If
            ' Closes the subquery and the POSCODE IN group opened above, whichever bounds were
            ' written.
            sb.Append("))")
            Return sb.ToString
        End Function

        Protected Overrides Function GetFromClause() As String
            Dim sb As New StringBuilder
            sb.Append("FUNC ON POSITION.POSCODE = FUNC.POSCODE LEFT OUTER JOIN ")
            sb.Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN ")
            sb.Append("JOINT ON POSITION.POSCODE = JOINT.POSCODE ")

            Return sb.ToString
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is QueryDueWithin
        End Function
    End Class
End Namespace
