' Defines four predefined device queries, each supplying two SQL fragments to QueryDevBase: a
' filter condition from GetWhereClause and a join tail from GetFromClause. The bAsAnd flag decides
' whether the condition opens a new WHERE or extends an existing one with AND. Each query's
' identity depends only on its class. Equals checks only the runtime type, and GetHashCode returns
' a fixed DefaultQueries constant, so two instances of the same class compare equal whatever dates
' they hold. Captions and tips come from IUIText, with an English fallback text passed alongside
' each key.
Imports ValleRo
Imports ValleRo.RenleRo

Namespace Device
    ''' <summary>
    ''' Matches every device whose DEVCODE is non-zero.
    ''' </summary>
    <Serializable()> Public Class QueryAllDevices
        Inherits QueryDevBase

        Public Sub New(ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryAllDevices", "All devices"), True)
            Tip = uiText.GetUniversalText("QueryAllDevicesTip", "Query returns a list of all devices.")
        End Sub
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.ALL
        End Function
        ''' <summary>
        ''' With bAsAnd True the result is " AND  DEVICE.DEVCODE &lt;&gt; 0 ", so it can follow a
        ''' WHERE built elsewhere. With False it starts its own WHERE.
        ''' </summary>
        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sSQL As New System.Text.StringBuilder
            If bAsAnd Then
                sSQL.Append(" AND ")
            Else
                sSQL.Append(" WHERE ")
            End If
            sSQL.Append(" DEVICE.DEVCODE <> 0 ")
            Return sSQL.ToString
        End Function
        Protected Overrides Function GetFromClause() As String
            Dim sSQL As New System.Text.StringBuilder
            ' The fragment begins at a table name and its ON condition, so it continues a join
            ' from DEVICE rather than standing alone. The LEFT OUTER join keeps devices that have
            ' no FUNC rows.
            sSQL.Append("EVENTHISTORY ON DEVICE.DEVCODE = EVENTHISTORY.DEVCODE LEFT OUTER JOIN ")
            sSQL.Append("FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE ")
            Return sSQL.ToString
        End Function
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryAllDevices
        End Function
    End Class
    ''' <summary>
    ''' Matches devices that are not installed, i.e. devices with no JOINT row whose JOINTSTATUS is
    ''' 1.
    ''' </summary>
    <Serializable()> Public Class QueryFreeDevices
        Inherits QueryDevBase
        Public Sub New(ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryFreeDevices", "Free devices"), True)
            Tip = uiText.GetUniversalText("QueryFreeDevicesTip", "Query returns devices not installed in any position.")
        End Sub
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.FREE
        End Function
        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sSQL As New System.Text.StringBuilder
            If bAsAnd Then
                sSQL.Append(" AND ")
            Else
                sSQL.Append(" WHERE ")
            End If
            ' Devices with no JOINT rows at all, or only rows with other statuses, pass this NOT
            ' EXISTS test and count as free.
            sSQL.Append(" NOT EXISTS (SELECT 'X' FROM JOINT")
            sSQL.Append(" WHERE DEVICE.DEVCODE=JOINT.DEVCODE AND JOINT.JOINTSTATUS=1)")
            Return sSQL.ToString
        End Function
        Protected Overrides Function GetFromClause() As String
            ' This join to JOINT is separate from the filter, which checks JOINT through its own
            ' correlated subquery.
            Return "JOINT ON DEVICE.DEVCODE = JOINT.DEVCODE "
        End Function
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryFreeDevices
        End Function
    End Class
    <Serializable()> Public Class QueryDevDueForCal
        Inherits QueryDevBase

        ''' <summary>
        ''' Inclusive upper bound, because the generated condition uses &lt;= on
        ''' CALPROCEDURE.DUEDATE.
        ''' </summary>
        Private dueForCalibrationGetLimitDate As Date

        Public Sub New(ByVal dueForCalibrationGetLimitDate As Date, ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryDevDueForCal", "Due for calibration"), True)
            Me.dueForCalibrationGetLimitDate = dueForCalibrationGetLimitDate
            _imageIndex = ImageIndexes.QUERY_DUE
            Tip = uiText.GetUniversalText("QueryDevDueForCalDesc", "Query returns functions due for calibration")
        End Sub
        ''' <summary>
        ''' Leaves dueForCalibrationGetLimitDate at the default Date value and sets no tip or image
        ''' index.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", True)
        End Sub
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEFOR
        End Function
        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sSQL As New System.Text.StringBuilder
            If bAsAnd Then
                sSQL.Append(" AND ")
            Else
                sSQL.Append(" WHERE ")
            End If
            ' Three conditions must all hold: the device is active, no JOINT row for it has status
            ' 1 (COUNT(*) = 0), and at least one of its functions has an active calibration
            ' procedure due by the limit date.
            sSQL.Append(" (DEVICE.ISACTIVE = 1) AND ")
            sSQL.Append("((SELECT COUNT(*) FROM JOINT WHERE DEVICE.DEVCODE = JOINT.DEVCODE ")
            sSQL.Append("AND JOINT.JOINTSTATUS = 1) = 0) ")
            sSQL.Append("AND (DEVICE.DEVCODE IN (SELECT DISTINCT FUNC.DEVCODE ")
            sSQL.Append("FROM FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
            sSQL.Append(" WHERE (CALPROCEDURE.ISACTIVE = 1) AND (CALPROCEDURE.DUEDATE ")
            ' Both branches render the date with the "MM-dd-yyyy" pattern. SQL Server gets a
            ' CONVERT to DATETIME, and Oracle gets TO_DATE with the matching mask.
            If Not Helpers.IsOracle Then
                sSQL.Append("<= CONVERT(DATETIME,'")
                sSQL.Append(Format(dueForCalibrationGetLimitDate, "MM-dd-yyyy"))
                ' The four closing parentheses close, in order, the CONVERT call, the DUEDATE
                ' comparison group, the subquery, and the IN group opened earlier. The Oracle
                ' branch closes the same four.
                sSQL.Append("', 102)))) ")
            Else
                sSQL.Append("<= TO_DATE('")
                sSQL.Append(Format(dueForCalibrationGetLimitDate, "MM-dd-yyyy"))
                sSQL.Append("', 'MM-dd-yyyy')))) ")
            End If
            Return sSQL.ToString
        End Function
        Protected Overrides Function GetFromClause() As String
            Dim sSQL As New System.Text.StringBuilder
            ' All three tables are LEFT OUTER joined. The actual due-date and installation
            ' filtering happens in the WHERE subqueries.
            sSQL.Append("FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE LEFT OUTER JOIN ")
            sSQL.Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN ")
            sSQL.Append("JOINT ON DEVICE.DEVCODE = JOINT.DEVCODE ")
            Return sSQL.ToString
        End Function
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryDevDueForCal
        End Function
    End Class
    ''' <summary>
    ''' Like QueryDevDueForCal, but bounds the due date by an optional FromDate/ToDate range instead
    ''' of a single cutoff.
    ''' </summary>
    <Serializable()> Public Class QueryDevDueWithin
        Inherits QueryDevBase

        Public Sub New(ByVal uiText As IUIText)
            MyBase.New(uiText.GetUniversalText("QueryDevDueWithin", "Due within..."), True)
            _imageIndex = ImageIndexes.QUERY_DUE
            Tip = uiText.GetUniversalText("QueryDevDueWithinDesc", "Query returns functions due within certain time range")
        End Sub
        ''' <summary>
        ''' Date.MinValue equals the default Date value that GetWhereClause treats as "not set", so
        ''' an untouched bound adds no condition.
        ''' </summary>
        Private _fromDate As Date = Date.MinValue
        Public Property FromDate() As Date
            Get
                Return _fromDate
            End Get
            Set(ByVal Value As Date)
                _fromDate = Value
            End Set
        End Property
        Private _toDate As Date = Date.MinValue
        Public Property ToDate() As Date
            Get
                Return _toDate
            End Get
            Set(ByVal Value As Date)
                _toDate = Value
            End Set
        End Property
        ''' <summary>
        ''' Leaves both bounds unset, which gives no date restriction.
        ''' </summary>
        Public Sub New()
            MyBase.New("!Bug!", True)
        End Sub
        Public Overrides Function GetHashCode() As Integer
            Return DefaultQueries.DUEWITHIN
        End Function
        Protected Overrides Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
            Dim sSQL As New System.Text.StringBuilder
            If bAsAnd Then
                sSQL.Append(" AND ")
            Else
                sSQL.Append(" WHERE ")
            End If
            sSQL.Append(" (DEVICE.ISACTIVE = 1) AND ")
            sSQL.Append("((SELECT COUNT(*) FROM JOINT WHERE DEVICE.DEVCODE = JOINT.DEVCODE ")
            sSQL.Append("AND JOINT.JOINTSTATUS = 1) = 0) ")
            sSQL.Append("AND (DEVICE.DEVCODE IN ")
            sSQL.Append("(SELECT DISTINCT FUNC.DEVCODE FROM FUNC INNER JOIN ")
            sSQL.Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE ")
            sSQL.Append("(CALPROCEDURE.ISACTIVE = 1) ")
            ' d holds the default Date value. A bound equal to it is skipped. If only ToDate is
            ' set, only the <= condition is added. If neither is set, any active calibration
            ' procedure qualifies.
            Dim d As Date
            If Not _fromDate.Equals(d) Then
                If Not Helpers.IsOracle Then
                    ' Each date condition closes its own parentheses, so these conditions can be
                    ' added or skipped independently.
                    sSQL.Append("AND (CALPROCEDURE.DUEDATE >= CONVERT(DATETIME,'")
                    sSQL.Append(Format(_fromDate, "MM-dd-yyyy"))
                    sSQL.Append("', 102))")
                Else
                    sSQL.Append("AND (CALPROCEDURE.DUEDATE >= TO_DATE('")
                    sSQL.Append(Format(_fromDate, "MM-dd-yyyy"))
                    sSQL.Append("', 'MM-dd-yyyy'))")
                End If
            End If
            If Not _toDate.Equals(d) Then
                If Not Helpers.IsOracle Then
                    sSQL.Append("AND (CALPROCEDURE.DUEDATE <= CONVERT(DATETIME,'")
                    sSQL.Append(Format(_toDate, "MM-dd-yyyy"))
                    sSQL.Append("', 102))")
                Else
                    sSQL.Append("AND (CALPROCEDURE.DUEDATE <= TO_DATE('")
                    sSQL.Append(Format(_toDate, "MM-dd-yyyy"))
                    sSQL.Append("', 'MM-dd-yyyy'))")
                End If
            End If
            ' Closes the subquery and the IN group. This runs whether or not any date condition
            ' was added.
            sSQL.Append("))")
            Return sSQL.ToString
        End Function
        Protected Overrides Function GetFromClause() As String
            Dim sSQL As New System.Text.StringBuilder
            ' Same join tail as QueryDevDueForCal. The filtering itself comes from the WHERE
            ' subqueries.
            sSQL.Append("FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE LEFT OUTER JOIN ")
            sSQL.Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN ")
            sSQL.Append("JOINT ON DEVICE.DEVCODE = JOINT.DEVCODE ")
            Return sSQL.ToString
        End Function
        ''' <summary>
        ''' FromDate and ToDate play no part in equality, so instances with different ranges compare
        ''' equal.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is QueryDevDueWithin
        End Function
    End Class
End Namespace
