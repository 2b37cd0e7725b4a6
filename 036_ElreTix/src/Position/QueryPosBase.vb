' Builds the SQL text for a position search over POSITION and its related tables, as an abstract
' base whose subclasses supply part of the FROM clause and the WHERE clause. Callers set the user,
' plant path, signature and repeat criteria, row limit, saved query and filter-only flag first,
' then call GetSQL. GetSQL picks one of three modes: a full screening query, a filter-only query,
' or reuse of a saved query text. It assembles SELECT, FROM, WHERE, GROUP BY and ORDER BY text,
' adding conditions from GetApprovedWhere, GetRepeatsWhere and ApplyKnownFilters. Those conditions
' refer to table aliases that GetSQL joins only under matching conditions. Row limiting uses a
' rownum wrapper on Oracle and TOP on other databases.
Imports System.Text
Imports ValleRo.RenleRo

Namespace Position

    ''' <summary>
    ''' GetSQL reads every setting from the members below at the time it is called, so they must all
    ''' be set before it runs.
    ''' </summary>
    <Serializable()> Public MustInherit Class QueryPosBase

        Inherits QueryBase
        Implements ITip

        ''' <summary>
        ''' Plant path prefix. Nothing means no plant restriction. When it is set, both FROM
        ''' branches join PLANTSTRUCTURE, and the normal and saved modes add a LIKE prefix
        ''' condition.
        ''' </summary>
        Public path As String

#Region " Declareations"
        ''' <summary>
        ''' Must be set through SetUser before GetSQL, because every branch of GetSQL reads its
        ''' Supervisor flag. For non-supervisors, DbCode is written into the accessibility
        ''' condition.
        ''' </summary>
        Private _UserObj As User
        ''' <summary>
        ''' When True, GetSQL builds a filter-only query even if saved text exists. With a filter it
        ''' has no row limit, a fixed base WHERE, and no access condition, path condition, GROUP BY
        ''' or ORDER BY.
        ''' </summary>
        Private _getOnlyFilterSQLQuery As Boolean = False
        ''' <summary>
        ''' Nothing means the query is built from scratch. Otherwise GetSQL reuses this text, and on
        ''' non-Oracle databases it rewrites the field in place.
        ''' </summary>
        Private _useSavedSQLQuery As String = Nothing
        ''' <summary>
        ''' The query asks for this number plus one rows, so the default of 0 yields a limit of 1.
        ''' </summary>
        Private _ShownPositionNumber As Integer = 0
#End Region

        ''' <summary>
        ''' In normal mode this text follows the FROM clause directly, and every later fragment
        ''' starts with AND, so the result must open the WHERE clause. In saved mode it is called
        ''' with bAsAnd set to True.
        ''' </summary>
        Protected MustOverride Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
        ''' <summary>
        ''' This text is appended after "FROM POSITION LEFT OUTER JOIN " and optional joins that
        ''' also end in LEFT OUTER JOIN. It must therefore begin with a table reference that
        ''' completes that trailing join.
        ''' </summary>
        Protected MustOverride Function GetFromClause() As String

        Public Sub New(ByVal sText As String, ByVal fHistory As Boolean)

            MyBase.New(sText, True)

        End Sub

        Public Sub SetPlantPathCriteria(ByVal path As String)
            Me.path = path
        End Sub

        Public Sub SetUser(ByVal User As User)
            _UserObj = User
        End Sub
        Public Overrides Sub getOnlyFilterSQLQuery(ByVal flag As Boolean)
            _getOnlyFilterSQLQuery = flag
        End Sub

        Public Overrides Sub useSavedSQLQuery(ByVal sqlQuery As String)
            _useSavedSQLQuery = sqlQuery
        End Sub

        Public Overrides Sub SetShownNodes(ByVal ShownPositionNumber As Integer)
            _ShownPositionNumber = ShownPositionNumber
        End Sub

        ''' <summary>
        ''' The mode comes from two fields. Filter-only applies when the flag is True. Full
        ''' screening applies when there is no saved text and the flag is False. Saved mode applies
        ''' when there is saved text and the flag is False. The filter's criteria choose the
        ''' optional joins, and the filter's presence decides between the wide and the short FROM
        ''' clause.
        ''' </summary>
        Public Overrides Function GetSQL(ByVal filter As ValleRo.RenleRo.Filter) As String

            ' Only DEVICE, CALPROCEDURE and FUNC criteria change the FROM clause. POSITION,
            ' CALREPEATHISTORY and any other table fall through with no effect. A Nothing filter
            ' leaves all three flags False.
            Dim ContainsDevice As Boolean = False
            Dim ContainsCalProcedure As Boolean = False
            Dim ContainsFunc As Boolean = False
            If Not filter Is Nothing Then
                With filter
                    For Each criteria As ValleRo.RenleRo.FilterCriteria In filter.Criterias
                        With criteria
                            Select Case .Table.ToString
                                Case "POSITION" : ' nothing
                                Case "DEVICE" : ContainsDevice = True
                                Case "CALPROCEDURE" : ContainsCalProcedure = True
                                Case "FUNC" : ContainsFunc = True
                                Case "CALREPEATHISTORY" : ' nothing
                                Case Else : ' nothing
                            End Select
                        End With
                    Next
                End With
            End If

            Dim sql As New StringBuilder

            With sql

                ' The filter-only flag takes priority: with it set, the query is built fresh even
                ' when saved text exists.
                If _useSavedSQLQuery Is Nothing Or _getOnlyFilterSQLQuery Then
                    ' The row-limited select is used when there is no filter or when not in
                    ' filter-only mode. On Oracle the limit is applied later by closing the opened
                    ' wrapper with rownum. Elsewhere TOP is used, so with _ShownPositionNumber at
                    ' 20 this produces TOP 21.
                    If filter Is Nothing Or (Not (_getOnlyFilterSQLQuery)) Then
                        ' normal search for screening
                        If ValleRo.Helpers.IsOracle Then
                            .Append("SELECT * FROM (")
                            .Append(" SELECT DISTINCT POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, ")
                        Else
                            .Append(" SELECT DISTINCT TOP " & (_ShownPositionNumber + 1).ToString & " POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, ")
                        End If

                    Else
                        ' search for filters - only select primary key codes
                        .Append(" SELECT DISTINCT POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, ")

                    End If
                    ' EARLIESTDUEDATE is the minimum due date over the active calibration
                    ' procedures of the position's functions. NDEV counts JOINT rows with
                    ' JOINTSTATUS 1. Both subqueries depend only on POSITION.POSCODE, which is in
                    ' the GROUP BY list.
                    .Append("(SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE ")
                    .Append("RIGHT OUTER JOIN FUNC ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
                    .Append("WHERE (POSITION.POSCODE = FUNC.POSCODE AND ")
                    .Append("CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, ")
                    .Append("(SELECT COUNT(*) FROM JOINT WHERE POSITION.POSCODE = JOINT.POSCODE AND JOINT.JOINTSTATUS = 1) AS NDEV ")

                    ' With a filter, a wide FROM clause is built that uses nested joins with
                    ' deferred ON clauses ("A JOIN B JOIN C ON b=c ON a=b"). Each optional
                    ' fragment ends in "LEFT OUTER JOIN " so the next one can attach.
                    ' CALREPEATHISTORY at the end closes the chain, and its second ON ties the
                    ' position group to the scale result group.
                    If Not filter Is Nothing Then

                        ' CALMODULE and CALIBRATOR are joined twice here, under the WICAL input
                        ' and output aliases that ApplyKnownFilters refers to.
                        .Append("FROM SCALERESULTPOINT RIGHT OUTER JOIN ")
                        .Append("SCALEWEIGHT LEFT OUTER JOIN ")
                        .Append("CALMODULE WICAL_MOD_INPUT ON SCALEWEIGHT.WEIGHTCODE = WICAL_MOD_INPUT.CODE LEFT OUTER JOIN ")
                        .Append("CALIBRATOR WICAL_INPUT ON SCALEWEIGHT.WEIGHTSETCODE = WICAL_INPUT.CODE LEFT OUTER JOIN ")
                        .Append("CALMODULE WICAL_MOD_OUTPUT ON SCALEWEIGHT.WEIGHTCODE = WICAL_MOD_OUTPUT.CODE LEFT OUTER JOIN ")
                        .Append("CALIBRATOR WICAL_OUTPUT ON SCALEWEIGHT.WEIGHTSETCODE = WICAL_OUTPUT.CODE ON ")
                        .Append("SCALERESULTPOINT.CODE = SCALEWEIGHT.SCALERESULTPOINTCODE FULL OUTER JOIN ")
                        .Append("POSITION LEFT OUTER JOIN ")

                        ' This uses the same condition as the position block in GetApprovedWhere,
                        ' which refers to POSITIONSIGNATURE. The two conditions have to change
                        ' together.
                        If Not (Me.POSApproved = ApproveState.Indeterminate) Or (Me.POSStatusCode <> 0) Then
                            .Append("SIGNATURE POSITIONSIGNATURE ON POSITION.POSCODE = POSITIONSIGNATURE.POSCODE LEFT OUTER JOIN ")
                        End If

                        .Append("EVENTHISTORY ON POSITION.POSCODE = EVENTHISTORY.POSCODE LEFT OUTER JOIN ")

                        ' This matches the event block condition in GetApprovedWhere, which refers
                        ' to EVENTSIGNATURE.
                        If Not (Me.RESApproved = ApproveState.Indeterminate) Or (Me.RESStatusCode <> 0) Then
                            .Append("SIGNATURE EVENTSIGNATURE ON EVENTHISTORY.EVENTCODE = EVENTSIGNATURE.EVENTCODE LEFT OUTER JOIN ")
                        End If

                        ' The access condition's "POSITIONACCESSIBILITY.POSCODE IS NULL" term
                        ' needs this join for non-supervisors. In filter-only mode the join is
                        ' added for every user.
                        If Not (_UserObj.Supervisor) Or (Me._getOnlyFilterSQLQuery) Then
                            .Append("POSITIONACCESSIBILITY ON POSITION.POSCODE = POSITIONACCESSIBILITY.POSCODE LEFT OUTER JOIN ")
                        End If

                        If Not path Is Nothing Or (Me._getOnlyFilterSQLQuery) Then
                            .Append("PLANTSTRUCTURE ON POSITION.PLANTCODE = PLANTSTRUCTURE.CODE LEFT OUTER JOIN ")
                        End If

                        ' FUNC is joined only when the filter has FUNC criteria. ApplyKnownFilters
                        ' then refers to FUNC.FUNCCODE.
                        If ContainsFunc Then
                            .Append("FUNC ON POSITION.POSCODE = FUNC.POSCODE LEFT OUTER JOIN ")
                        End If

                        ' If FUNC is already joined above, CALPROCEDURE attaches to it. Otherwise
                        ' a nested FUNC INNER JOIN CALPROCEDURE is joined to POSITION instead, so
                        ' the FUNC alias is present in both cases.
                        If ContainsCalProcedure Then
                            If ContainsFunc Then
                                .Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN ")
                            Else
                                .Append("FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ON FUNC.POSCODE = POSITION.POSCODE LEFT OUTER JOIN ")
                            End If
                        End If

                        ' DEVICE is reached through JOINT. It is also joined when device signature
                        ' criteria are set, because DEVICESIGNATURE below and the device block of
                        ' GetApprovedWhere both refer to DEVICE.DEVCODE.
                        If ContainsDevice Or Not (Me.DEVApproved = ApproveState.Indeterminate) Or (Me.DEVStatusCode <> 0) Then
                            .Append("DEVICE INNER JOIN ")
                            .Append("JOINT ON DEVICE.DEVCODE = JOINT.DEVCODE ON POSITION.POSCODE = JOINT.POSCODE LEFT OUTER JOIN ")
                        End If

                        If Not (Me.DEVApproved = ApproveState.Indeterminate) Or (Me.DEVStatusCode <> 0) Then
                            .Append("SIGNATURE DEVICESIGNATURE ON DEVICE.DEVCODE = DEVICESIGNATURE.DEVCODE LEFT OUTER JOIN ")
                        End If

                        ' This fragment has no trailing join; its two ON clauses close both the
                        ' position chain and the scale group.
                        .Append("CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE ON ")
                        .Append("SCALERESULTPOINT.REPEATCODE = CALREPEATHISTORY.CODE FULL OUTER JOIN ")
                        ' This is the switch result point group. CALIBRATOR and CALMODULE each
                        ' appear twice, under SET and RESET aliases, and the group attaches to
                        ' CALREPEATHISTORY through SWITCHRESULTPOINT.REPEATCODE.
                        .Append("CALIBRATOR CALIBRATOR_RESET RIGHT OUTER JOIN ")
                        .Append("CALMODULE CALMODULE_SET RIGHT OUTER JOIN ")
                        .Append("SWITCHRESULTPOINTREFERENCES ON CALMODULE_SET.CODE = SWITCHRESULTPOINTREFERENCES.CALMODULECODE LEFT OUTER JOIN ")
                        .Append("SWITCHRESULTPOINT ON SWITCHRESULTPOINTREFERENCES.SWITCHRESULTPOINTCODE = SWITCHRESULTPOINT.CODE LEFT OUTER JOIN ")
                        .Append("CALIBRATOR CALIBRATOR_SET ON SWITCHRESULTPOINTREFERENCES.CALIBRATORCODE = CALIBRATOR_SET.CODE ON ")
                        .Append("CALIBRATOR_RESET.CODE = SWITCHRESULTPOINTREFERENCES.CALIBRATORCODE LEFT OUTER JOIN ")
                        .Append("CALMODULE CALMODULE_RESET ON SWITCHRESULTPOINTREFERENCES.CALMODULECODE = CALMODULE_RESET.CODE ON ")
                        .Append("CALREPEATHISTORY.CODE = SWITCHRESULTPOINT.REPEATCODE FULL OUTER JOIN ")
                        ' This is the regular result point group, with INPUT and OUTPUT aliases,
                        ' attached through REGULARRESULTPOINT.REPEATCODE. The FROM clause ends
                        ' here.
                        .Append("CALMODULE CALMODULE_OUTPUT RIGHT OUTER JOIN ")
                        .Append("CALIBRATOR CALIBRATOR_OUTPUT RIGHT OUTER JOIN ")
                        .Append("CALIBRATOR CALIBRATOR_INPUT RIGHT OUTER JOIN ")
                        .Append("REGULARRESULTPOINT RIGHT OUTER JOIN ")
                        .Append("REGULARRESULTPOINTREFERENCES ON REGULARRESULTPOINT.CODE = REGULARRESULTPOINTREFERENCES.REGULARRESULTPOINTCODE ON ")
                        .Append("CALIBRATOR_INPUT.CODE = REGULARRESULTPOINTREFERENCES.CALIBRATORCODE ON ")
                        .Append("CALIBRATOR_OUTPUT.CODE = REGULARRESULTPOINTREFERENCES.CALIBRATORCODE ON ")
                        .Append("CALMODULE_OUTPUT.CODE = REGULARRESULTPOINTREFERENCES.CALMODULECODE LEFT OUTER JOIN ")
                        .Append("CALMODULE CALMODULE_INPUT ON REGULARRESULTPOINTREFERENCES.CALMODULECODE = CALMODULE_INPUT.CODE ON ")
                        .Append("CALREPEATHISTORY.CODE = REGULARRESULTPOINT.REPEATCODE ")

                    Else

                        ' Without a filter only POSITION and the access and path tables are joined
                        ' here. The subclass's GetFromClause completes the trailing LEFT OUTER
                        ' JOIN.
                        .Append("FROM POSITION LEFT OUTER JOIN ")

                        If Not (_UserObj.Supervisor) Then
                            .Append("POSITIONACCESSIBILITY ON POSITION.POSCODE = POSITIONACCESSIBILITY.POSCODE LEFT OUTER JOIN ")
                        End If

                        If Not path Is Nothing Then
                            .Append("PLANTSTRUCTURE ON POSITION.PLANTCODE = PLANTSTRUCTURE.CODE LEFT OUTER JOIN ")
                        End If

                        .Append(Me.GetFromClause())

                    End If

                Else
                    ' On non-Oracle databases, everything before " POSITION.POSCODE" is cut off
                    ' and a fresh TOP prefix is inserted, so the limit follows the current
                    ' _ShownPositionNumber. For example, "SELECT DISTINCT TOP 11 POSITION.POSCODE,
                    ' ..." with 50 becomes "SELECT DISTINCT TOP 51  POSITION.POSCODE, ...". The
                    ' result is stored back into the field, so later calls start from the
                    ' rewritten text. If the marker is absent, IndexOf returns -1 and Remove
                    ' throws ArgumentOutOfRangeException.
                    If Not ValleRo.Helpers.IsOracle Then
                        Me._useSavedSQLQuery = Me._useSavedSQLQuery.Remove(0, Me._useSavedSQLQuery.IndexOf(" POSITION.POSCODE"))
                        Me._useSavedSQLQuery = Me._useSavedSQLQuery.Insert(0, "SELECT DISTINCT TOP " & (_ShownPositionNumber + 1).ToString & " ")
                    End If
                    .Append(Me._useSavedSQLQuery)

                End If


                ' In normal mode the subclass opens the WHERE clause. Saved mode asks for the
                ' bAsAnd form. Filter-only mode uses a fixed condition so that every following "
                ' AND ..." fragment has a WHERE to attach to.
                If Not Me._getOnlyFilterSQLQuery Then
                    If Me._useSavedSQLQuery Is Nothing Then
                        .Append(Me.GetWhereClause)

                    Else
                        .Append(Me.GetWhereClause(bAsAnd:=True))

                    End If

                Else
                    .Append(" WHERE POSITION.POSCODE <> 0 ")
                End If

                If Not Me._getOnlyFilterSQLQuery Then

                    ' A position passes if it is listed in POSITIONACCESSIBILITY for a group that
                    ' PERSONLINK ties to the user's DbCode, or if it has no accessibility row at
                    ' all. The left join yields NULL for positions with no row.
                    If Not _UserObj.Supervisor Then
                        .Append(" AND (POSITION.POSCODE IN (SELECT DISTINCT POSCODE FROM POSITIONACCESSIBILITY ")
                        .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                        .Append(_UserObj.DbCode)
                        .Append(")) OR POSITIONACCESSIBILITY.POSCODE IS NULL) ")

                    End If
                End If

                ' Signature conditions are added only when the query is built fresh and a filter
                ' exists, because the aliases they use are joined only in the wide FROM clause. In
                ' saved mode they are not added again.
                If (Me._useSavedSQLQuery Is Nothing Or Me._getOnlyFilterSQLQuery) AndAlso
                    Not filter Is Nothing Then
                    .Append(Me.GetApprovedWhere)
                End If

                ' The same rule applies here. GetRepeatsWhere reads filter when a repeat setting
                ' is Checked, and this condition ensures it is never given Nothing.
                If (Me._useSavedSQLQuery Is Nothing Or Me._getOnlyFilterSQLQuery) AndAlso
                    Not filter Is Nothing Then
                    .Append(Me.GetRepeatsWhere(filter))
                End If

                ' This is a prefix match. For example, path "P1.P2" becomes LIKE 'P1.P2%', which
                ' matches that path and every path starting with that text.
                If Not Me._getOnlyFilterSQLQuery And Not path Is Nothing Then
                    .Append(" AND PLANTSTRUCTURE.PATH LIKE '" & ValleRo.Helpers.DuplicateApostrophe(path) & "%'")
                End If


                ' ApplyKnownFilters returns empty text for a Nothing filter, so without one this
                ' call adds nothing.
                If (Me._useSavedSQLQuery Is Nothing) Or
                    (Me._getOnlyFilterSQLQuery) Then
                    .Append(Me.ApplyKnownFilters(filter))
                End If

                ' The GROUP BY lists the five selected POSITION columns. Together with DISTINCT it
                ' collapses the rows multiplied by the outer joins into one row per position, and
                ' the row limit then takes the first rows in POSID order.
                If Not Me._getOnlyFilterSQLQuery Then
                    .Append(" GROUP BY POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE ")
                    .Append(" ORDER BY POSITION.POSID ")
                End If

                ' This closes the "SELECT * FROM (" opened earlier. Because rownum is applied
                ' outside the ordered inner query, for example 20 gives "rownum <= 21", which
                ' keeps the first 21 positions by POSID.
                If ValleRo.Helpers.IsOracle And Not (Me._getOnlyFilterSQLQuery) Then
                    ' normal search for screening
                    .Append(") WHERE rownum <= " & (_ShownPositionNumber + 1).ToString & " ")
                End If
            End With

            ' The generated text is written to the console, prefixed with this object's ToString.
            Console.WriteLine(Me.ToString & " " & ("Exec") & " -> " & sql.ToString)

            Return sql.ToString

        End Function

        ''' <summary>
        ''' Builds AND conditions from the position, event and device signature settings. A block is
        ''' active when its Approved value is not Indeterminate or its status code is nonzero. Only
        ''' the latest SIGNVERSION of a signature counts. The result is empty when nothing is set
        ''' and SearchHistory is True.
        ''' </summary>
        Protected Function GetApprovedWhere() As String
            Dim where As New StringBuilder

            With where

                '-----------------------POSITIONSIGNATURE-APPROVED
                If Not (Me.POSApproved = ApproveState.Indeterminate) Or (Me.POSStatusCode <> 0) Then
                    .Append(" AND (POSITION.POSCODE IN (SELECT     POSITION.POSCODE FROM POSITION WHERE ")
                    ' With Unchecked and no status code, positions with no signature row also
                    ' pass.
                    If (Me.POSApproved = ApproveState.Unchecked) And (Me.POSStatusCode = 0) Then
                        .Append(" POSITIONSIGNATURE.POSCODE IS NULL OR ")
                    End If

                    If Not (Me.POSApproved = ApproveState.Indeterminate) Or (Me.POSStatusCode <> 0) Then
                        .Append("(")
                    End If

                    ' When both are given, the approval test and the status test are joined with
                    ' AND, for example "ISAPPROVED = ... AND SIGNSTATUSCODE = 3".
                    If Me.POSApproved <> ApproveState.Indeterminate Then
                        .Append(" POSITIONSIGNATURE.ISAPPROVED = " & CStr(Me.POSApproved) & " ")
                        If Me.POSStatusCode <> 0 Then
                            .Append(" AND ")
                        End If
                    End If

                    If Me.POSStatusCode <> 0 Then
                        .Append(" POSITIONSIGNATURE.SIGNSTATUSCODE = " & Me.POSStatusCode & " ")
                    End If

                    .Append(" AND POSITIONSIGNATURE.SIGNVERSION = ")
                    .Append(" (SELECT     MAX(POSITIONSIGNATURE.SIGNVERSION) AS MAXSIGN FROM SIGNATURE POSITIONSIGNATURE")
                    .Append(" WHERE      POSITION.POSCODE = POSITIONSIGNATURE.POSCODE)) ")

                    If (Me.RESApproved = ApproveState.Indeterminate) And (Me.RESStatusCode = 0) Then
                        .Append(")")
                    End If
                    If Not (Me.POSApproved = ApproveState.Indeterminate) Or (Me.POSStatusCode <> 0) Then
                        .Append(")")
                    End If

                End If

                '-----------------------EVENTSIGNATURE-APPROVED
                If Not (Me.RESApproved = ApproveState.Indeterminate) Or (Me.RESStatusCode <> 0) Then
                    .Append(" AND ")

                    ' With Unchecked and no status code, events that exist but have no signature
                    ' also pass. When SearchHistory is False, these are narrowed to the latest
                    ' event time per function of the position.
                    If (Me.RESApproved = ApproveState.Unchecked) And (Me.RESStatusCode = 0) Then
                        .Append(" ((EVENTSIGNATURE.EVENTCODE IS NULL AND EVENTHISTORY.EVENTCODE IS NOT NULL) ")

                        If Not (Me.SearchHistory) Then
                            .Append(" AND (EVENTHISTORY.EVENTTIME IN (SELECT MAX(EVENTHISTORY.EVENTTIME) AS MAXCAL FROM EVENTHISTORY ")
                            .Append(" INNER JOIN  FUNC ON FUNC.FUNCCODE = EVENTHISTORY.POSFUNCCODE WHERE EVENTHISTORY.POSCODE = POSITION.POSCODE GROUP BY FUNC.FUNCCODE)) ")
                        End If

                        .Append(" OR ")
                    End If

                    If Not (Me.RESApproved = ApproveState.Indeterminate) Or (Me.RESStatusCode <> 0) Then
                        .Append("(")
                    End If

                    If Me.RESApproved <> ApproveState.Indeterminate Then
                        .Append(" EVENTSIGNATURE.ISAPPROVED = " & CStr(Me.RESApproved) & " ")
                        If Me.RESStatusCode <> 0 Then
                            .Append(" AND ")
                        End If
                    End If

                    If Me.RESStatusCode <> 0 Then
                        .Append(" EVENTSIGNATURE.SIGNSTATUSCODE = " & Me.RESStatusCode & " ")
                    End If

                    ' This paren is closed by the ")" at 329 when SearchHistory is True. Otherwise
                    ' the "))) " at 339 closes it, together with the event-time subquery.
                    .Append(" AND (EVENTSIGNATURE.SIGNVERSION = ")
                    .Append(" (SELECT     MAX(EVENTSIGNATURE.SIGNVERSION) AS MAXSIGN FROM SIGNATURE EVENTSIGNATURE ")
                    .Append(" WHERE     EVENTHISTORY.EVENTCODE = EVENTSIGNATURE.EVENTCODE) ")

                    If (Me.SearchHistory) Then
                        .Append(")")
                    Else
                        ' Each function contributes its maximum EVENTTIME, and only events at one
                        ' of those times pass.
                        .Append(" AND (EVENTHISTORY.EVENTTIME IN (SELECT MAX(EVENTHISTORY.EVENTTIME) AS MAXCAL ")
                        .Append(" FROM EVENTHISTORY INNER JOIN  FUNC ON FUNC.FUNCCODE = EVENTHISTORY.POSFUNCCODE ")

                        ' When RESApproved and RESStatusCode are both nonzero, the time subquery
                        ' is not correlated to the position. Otherwise it is restricted to
                        ' EVENTHISTORY rows of the current position.
                        If (Me.RESApproved <> 0) And (Me.RESStatusCode <> 0) Then
                            .Append(" WHERE(FUNC.FUNCCODE = EVENTHISTORY.POSFUNCCODE) ")
                        Else
                            .Append(" WHERE EVENTHISTORY.POSCODE = POSITION.POSCODE ")
                        End If
                        .Append(" GROUP BY FUNC.FUNCCODE))) ")
                    End If

                    ' This closes the "((" group opened at 299, so the no-signature alternative
                    ' and the signed alternative sit in one OR.
                    If (Me.RESApproved = ApproveState.Unchecked) And (Me.RESStatusCode = 0) Then
                        .Append(") ")
                    End If

                    If Not (Me.RESApproved = ApproveState.Indeterminate) Or (Me.RESStatusCode <> 0) Then
                        .Append(")")
                    End If
                    If Not (Me.POSApproved = ApproveState.Indeterminate) Or (Me.POSStatusCode <> 0) Then
                        .Append(") ")
                    End If

                ElseIf Not SearchHistory Then

                    .Append(" AND (EVENTHISTORY.EVENTTIME IN (SELECT MAX(EVENTHISTORY.EVENTTIME) AS MAXCAL ")
                    .Append(" FROM EVENTHISTORY INNER JOIN  FUNC ON FUNC.FUNCCODE = EVENTHISTORY.POSFUNCCODE ")
                    .Append(" WHERE(FUNC.FUNCCODE = EVENTHISTORY.POSFUNCCODE) ")
                    .Append(" GROUP BY FUNC.FUNCCODE)) ")

                End If

                '-----------------------DEVICESIGNATURE-APPROVED
                If Not (Me.DEVApproved = ApproveState.Indeterminate) Or (Me.DEVStatusCode <> 0) Then
                    ' The device block mirrors the position block but closes all of its own
                    ' parens, so it does not interact with the other blocks.
                    .Append(" AND (DEVICE.DEVCODE IN (SELECT     DEVICE.DEVCODE FROM DEVICE WHERE ")

                    If (Me.DEVApproved = ApproveState.Unchecked) And (Me.DEVStatusCode = 0) Then
                        .Append(" DEVICESIGNATURE.DEVCODE IS NULL OR ")
                    End If

                    If Not (Me.DEVApproved = ApproveState.Indeterminate) Or (Me.DEVStatusCode <> 0) Then
                        .Append("(")
                    End If

                    If Me.DEVApproved <> ApproveState.Indeterminate Then
                        .Append(" DEVICESIGNATURE.ISAPPROVED = " & CStr(Me.DEVApproved) & " ")
                        If Me.DEVStatusCode <> 0 Then
                            .Append(" AND ")
                        End If
                    End If

                    If Me.DEVStatusCode <> 0 Then
                        .Append(" DEVICESIGNATURE.SIGNSTATUSCODE = " & Me.DEVStatusCode & " ")
                    End If

                    .Append(" AND DEVICESIGNATURE.SIGNVERSION = ")
                    .Append(" (SELECT     MAX(DEVICESIGNATURE.SIGNVERSION) AS MAXSIGN FROM SIGNATURE DEVICESIGNATURE")
                    .Append(" WHERE      DEVICE.DEVCODE = DEVICESIGNATURE.DEVCODE))) ")

                    If Not (Me.DEVApproved = ApproveState.Indeterminate) Or (Me.DEVStatusCode <> 0) Then
                        .Append(")")
                    End If

                End If
            End With

            Return where.ToString

        End Function


#Region " Public Properties"



        ''' <summary>
        ''' Indeterminate is the default and adds no position signature condition. The same holds
        ''' for the RES and DEV properties below.
        ''' </summary>
        Private _POSApproved As ApproveState = ApproveState.Indeterminate
        Public Property POSApproved() As ApproveState
            Get
                Return Me._POSApproved
            End Get
            Set(ByVal Value As ApproveState)
                Me._POSApproved = Value
            End Set
        End Property

        Private _RESApproved As ApproveState = ApproveState.Indeterminate
        Public Property RESApproved() As ApproveState
            Get
                Return Me._RESApproved
            End Get
            Set(ByVal Value As ApproveState)
                Me._RESApproved = Value
            End Set
        End Property

        Private _DEVApproved As ApproveState = ApproveState.Indeterminate
        Public Property DEVApproved() As ApproveState
            Get
                Return Me._DEVApproved
            End Get
            Set(ByVal Value As ApproveState)
                Me._DEVApproved = Value
            End Set
        End Property

#Region " StatusCodes"
        ''' <summary>
        ''' 0 is the default and adds no status condition.
        ''' </summary>
        Private _POSStatusCode As Integer = 0
        Public Property POSStatusCode() As Integer
            Get
                Return Me._POSStatusCode
            End Get
            Set(ByVal Value As Integer)
                Me._POSStatusCode = Value
            End Set
        End Property

        Private _DEVStatusCode As Integer = 0
        Public Property DEVStatusCode() As Integer
            Get
                Return Me._DEVStatusCode
            End Get
            Set(ByVal Value As Integer)
                Me._DEVStatusCode = Value
            End Set
        End Property

        Private _RESStatusCode As Integer = 0
        Public Property RESStatusCode() As Integer
            Get
                Return Me._RESStatusCode
            End Get
            Set(ByVal Value As Integer)
                Me._RESStatusCode = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' True is the default and considers every event. False keeps only events at the latest
        ''' time per function.
        ''' </summary>
        Private _SearchHistory As Boolean = True
        Public Property SearchHistory() As Boolean
            Get
                Return Me._SearchHistory
            End Get
            Set(ByVal Value As Boolean)
                Me._SearchHistory = Value
            End Set
        End Property
#End Region


        ''' <summary>
        ''' Each repeat setting that is not Indeterminate adds an IN test on EVENTHISTORY.EVENTCODE
        ''' against events that have a CALREPEATHISTORY row with ASFOUND 1 (AsFoundRepeat) or
        ''' ASFOUND 0 (AsLeftRepeat). A value equal to 0 turns the test into NOT IN. A Checked value
        ''' also adds the filter's CALREPEATHISTORY conditions inside the subquery.
        ''' </summary>
        Protected Function GetRepeatsWhere(ByVal filter As ValleRo.RenleRo.Filter) As String
            Dim where As New StringBuilder
            Dim sInnerSQL As String

            If (Me.AsFoundRepeat <> ApproveState.Indeterminate) Then
                where.Append(" AND (EVENTHISTORY.EVENTCODE ")
                If Me.AsFoundRepeat = 0 Then
                    where.Append(" NOT ")
                End If
                where.Append(" IN (SELECT EVENTHISTORY.EVENTCODE FROM  EVENTHISTORY INNER JOIN")
                where.Append(" CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE")
                where.Append(" WHERE (CALREPEATHISTORY.ASFOUND = 1)")

                If (Me.AsFoundRepeat = ApproveState.Checked) Then
                    sInnerSQL = filter.BuildSQL("CALREPEATHISTORY", "CODE")
                    If sInnerSQL IsNot Nothing Then
                        where.Append(" AND ")
                        ' InStr is 1-based and Substring is 0-based, so adding 6 starts just after
                        ' the seven characters of " WHERE ". For example, in "SELECT CODE FROM X
                        ' WHERE A=1", InStr gives 19 and Substring(25) gives "A=1". If " WHERE "
                        ' is missing, InStr returns 0 and the first six characters are dropped.
                        where.Append(sInnerSQL.Substring(InStr(sInnerSQL, " WHERE ") + 6))
                    End If
                End If

                where.Append(")) ")
            End If

            If (Me.AsLeftRepeat <> ApproveState.Indeterminate) Then
                where.Append(" AND (EVENTHISTORY.EVENTCODE ")
                If Me.AsLeftRepeat = 0 Then
                    where.Append(" NOT ")
                End If
                where.Append(" IN (SELECT EVENTHISTORY.EVENTCODE FROM  EVENTHISTORY INNER JOIN")
                where.Append(" CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE")
                where.Append(" WHERE (CALREPEATHISTORY.ASFOUND = 0)")

                If (Me.AsLeftRepeat = ApproveState.Checked) Then
                    sInnerSQL = filter.BuildSQL("CALREPEATHISTORY", "CODE")
                    If sInnerSQL IsNot Nothing Then
                        where.Append(" AND ")
                        ' This is the same extraction as for the as-found subquery, applied inside
                        ' the ASFOUND = 0 subquery.
                        where.Append(sInnerSQL.Substring(InStr(sInnerSQL, " WHERE ") + 6))
                    End If
                End If

                where.Append(")) ")

            End If

            Return where.ToString
        End Function

#Region " Public Properties"

        ''' <summary>
        ''' Indeterminate is the default and adds no repeat condition; the same holds for
        ''' AsLeftRepeat.
        ''' </summary>
        Private _AsFoundRepeat As ApproveState = ApproveState.Indeterminate
        Public Property AsFoundRepeat() As ApproveState
            Get
                Return Me._AsFoundRepeat
            End Get
            Set(ByVal Value As ApproveState)
                Me._AsFoundRepeat = Value
            End Set
        End Property

        Private _AsLeftRepeat As ApproveState = ApproveState.Indeterminate
        Public Property AsLeftRepeat() As ApproveState
            Get
                Return Me._AsLeftRepeat
            End Get
            Set(ByVal Value As ApproveState)
                Me._AsLeftRepeat = Value
            End Set
        End Property
#End Region


        ''' <summary>
        ''' For each table, filter.BuildSQL returns a subquery of key values, or Nothing when it
        ''' returns nothing for that table. Each non-Nothing result becomes "AND key IN (subquery)".
        ''' The DEVICE, FUNC and CALPROCEDURE references rely on GetSQL having joined those tables
        ''' from the same criteria.
        ''' </summary>
        Protected Function ApplyKnownFilters(ByVal filter As ValleRo.RenleRo.Filter) As String

            Dim innerSQL As String
            Dim innerSQL_WICAL As String
            Dim innerSQL_MOD As String
            Dim sql As New StringBuilder

            If Not filter Is Nothing Then

                With sql

                    innerSQL = filter.BuildSQL("POSITION", "POSCODE")
                    If innerSQL IsNot Nothing Then
                        .Append(" AND POSITION.POSCODE IN (" & innerSQL & ")")
                    End If

                    innerSQL = filter.BuildSQL("DEVICE", "DEVCODE")
                    If innerSQL IsNot Nothing Then
                        .Append(" AND DEVICE.DEVCODE IN (" & innerSQL & ")")
                    End If

                    innerSQL = filter.BuildSQL("FUNC", "FUNCCODE")
                    If innerSQL IsNot Nothing Then
                        .Append(" AND FUNC.FUNCCODE IN (" & innerSQL & ")")
                    End If

                    innerSQL = filter.BuildSQL("CALPROCEDURE", "CODE")
                    If innerSQL IsNot Nothing Then
                        .Append(" AND CALPROCEDURE.CODE IN (" & innerSQL & ")")
                    End If

                    innerSQL = filter.BuildSQL("EVENTHISTORY", "EVENTCODE")
                    If innerSQL IsNot Nothing Then
                        .Append(" AND EVENTHISTORY.EVENTCODE IN (" & innerSQL & ")")
                    End If

                    innerSQL = filter.BuildSQL("CALREPEATHISTORY", "CODE")
                    If innerSQL IsNot Nothing Then
                        .Append(" AND CALREPEATHISTORY.CODE IN (" & innerSQL & ")")
                    End If


                    ' Calibrator and module criteria are tested against every aliased copy of
                    ' those tables joined in GetSQL.
                    innerSQL_WICAL = filter.BuildSQL("CALIBRATOR", "CODE")
                    innerSQL_MOD = filter.BuildSQL("CALMODULE", "CODE")

                    If (innerSQL_WICAL IsNot Nothing And innerSQL_MOD IsNot Nothing) Then

                        ' Only the first criterion of the filter is examined, whatever its table.
                        ' When its value text equals this literal, IS NULL tests on the aliases
                        ' replace the IN lists. The subquery's WHERE refers to the outer row's
                        ' aliases.
                        If filter.Criterias(0).Value.ToString = "-5555" Then
                            .Append(" AND CALREPEATHISTORY.CODE IN (SELECT CALREPEATHISTORY.CODE FROM CALREPEATHISTORY")
                            .Append(" WHERE (((CALIBRATOR_INPUT.CODE IS NULL")
                            .Append(" OR CALIBRATOR_OUTPUT.CODE IS NULL)")
                            .Append(" AND (CALMODULE_INPUT.CODE IS NULL")
                            .Append(" OR CALMODULE_OUTPUT.CODE IS NULL))")
                            .Append(" AND ((WICAL_INPUT.CODE IS NULL")
                            .Append(" OR WICAL_OUTPUT.CODE IS NULL)")
                            .Append(" AND (WICAL_MOD_INPUT.CODE IS NULL")
                            .Append(" OR WICAL_MOD_OUTPUT.CODE IS NULL))")
                            .Append(" AND ((CALIBRATOR_SET.CODE IS NULL")
                            .Append(" OR CALIBRATOR_RESET.CODE IS NULL)")
                            .Append(" AND (CALMODULE_SET.CODE IS NULL")
                            .Append(" OR CALMODULE_RESET.CODE IS NULL))))")
                        Else
                            ' Paren trace: the text reads AND (A AND B OR C). A is the regular
                            ' input and output pair, B is the WICAL pair and C is the switch SET
                            ' and RESET pair. By SQL precedence this evaluates as (A AND B) OR C.
                            .Append(" AND (((CALIBRATOR_INPUT.CODE IN (" & innerSQL_WICAL & ")")
                            .Append(" OR CALIBRATOR_OUTPUT.CODE IN (" & innerSQL_WICAL & "))")
                            .Append(" AND (CALMODULE_INPUT.CODE IN (" & innerSQL_MOD & ")")
                            .Append(" OR CALMODULE_OUTPUT.CODE IN (" & innerSQL_MOD & ")))")
                            .Append(" AND ((WICAL_INPUT.CODE IN (" & innerSQL_WICAL & ")")
                            .Append(" OR WICAL_OUTPUT.CODE IN (" & innerSQL_WICAL & "))")
                            .Append(" AND (WICAL_MOD_INPUT.CODE IN (" & innerSQL_MOD & ")")
                            .Append(" OR WICAL_MOD_OUTPUT.CODE IN (" & innerSQL_MOD & ")))")
                            .Append(" OR ((CALIBRATOR_SET.CODE IN (" & innerSQL_WICAL & ")")
                            .Append(" OR CALIBRATOR_RESET.CODE IN (" & innerSQL_WICAL & "))")
                            .Append(" AND (CALMODULE_SET.CODE IN (" & innerSQL_MOD & ")")
                            .Append(" OR CALMODULE_RESET.CODE IN (" & innerSQL_MOD & "))))")
                        End If

                    ElseIf (innerSQL_WICAL IsNot Nothing) Then

                        If filter.Criterias(0).Value.ToString = "-5555" Then
                            .Append(" AND CALREPEATHISTORY.CODE IN (SELECT CALREPEATHISTORY.CODE FROM CALREPEATHISTORY")
                            .Append(" WHERE ((CALIBRATOR_INPUT.CODE IS NULL")
                            .Append(" OR CALIBRATOR_OUTPUT.CODE IS NULL)")
                            .Append(" AND (CALIBRATOR_SET.CODE IS NULL")
                            .Append(" OR CALIBRATOR_RESET.CODE IS NULL)")
                            .Append(" AND (WICAL_INPUT.CODE IS NULL")
                            .Append(" OR WICAL_OUTPUT.CODE IS NULL)))")
                        Else
                            ' With only calibrator criteria, a match on any of the six calibrator
                            ' aliases passes.
                            .Append(" AND (CALIBRATOR_INPUT.CODE IN (" & innerSQL_WICAL & ")")
                            .Append(" OR CALIBRATOR_OUTPUT.CODE IN (" & innerSQL_WICAL & ")")

                            .Append(" OR CALIBRATOR_SET.CODE IN (" & innerSQL_WICAL & ")")
                            .Append(" OR CALIBRATOR_RESET.CODE IN (" & innerSQL_WICAL & ")")

                            .Append(" OR WICAL_INPUT.CODE IN (" & innerSQL_WICAL & ")")
                            .Append(" OR WICAL_OUTPUT.CODE IN (" & innerSQL_WICAL & "))")
                        End If

                    ElseIf (innerSQL_MOD IsNot Nothing) Then

                        If filter.Criterias(0).Value.ToString = "-5555" Then
                            .Append(" AND CALREPEATHISTORY.CODE IN (SELECT CALREPEATHISTORY.CODE FROM CALREPEATHISTORY")
                            .Append(" WHERE ((CALMODULE_INPUT.CODE IS NULL")
                            .Append(" OR CALMODULE_OUTPUT.CODE IS NULL)")
                            .Append(" AND (CALMODULE_SET.CODE IS NULL")
                            .Append(" OR CALMODULE_RESET.CODE IS NULL)")
                            .Append(" AND (WICAL_MOD_INPUT.CODE IS NULL")
                            .Append(" OR WICAL_MOD_OUTPUT.CODE IS NULL)))")
                        Else
                            ' With only module criteria, a match on any of the six module aliases
                            ' passes.
                            .Append(" AND (CALMODULE_INPUT.CODE IN (" & innerSQL_MOD & ")")
                            .Append(" OR CALMODULE_OUTPUT.CODE IN (" & innerSQL_MOD & ")")

                            .Append(" OR WICAL_MOD_INPUT.CODE IN (" & innerSQL_MOD & ")")
                            .Append(" OR WICAL_MOD_OUTPUT.CODE IN (" & innerSQL_MOD & ")")

                            .Append(" OR CALMODULE_SET.CODE IN (" & innerSQL_MOD & ")")
                            .Append(" OR CALMODULE_RESET.CODE IN (" & innerSQL_MOD & "))")
                        End If

                    End If


                End With

            End If

            Return sql.ToString

        End Function


        ''' <summary>
        ''' Stores the ITip text. None of the query-building methods read it.
        ''' </summary>
        Private _Tip As String
        Public Property Tip() As String Implements ITip.Tip
            Get
                Return Me._Tip
            End Get
            Set(ByVal Value As String)
                Me._Tip = Value
            End Set
        End Property
    End Class
End Namespace
