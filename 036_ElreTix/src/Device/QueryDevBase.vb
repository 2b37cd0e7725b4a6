Imports ValleRo.RenleRo

Namespace Device
''' <summary>
''' Builds the device-list SQL for a device query. Subclasses supply the basic FROM and WHERE text.
''' The approval, status, history and repeat properties below add extra joins and conditions.
''' SetUser must be called before GetSQL, because GetSQL reads the user's Supervisor flag on most of
''' its paths.
''' </summary>
<Serializable()> Public MustInherit Class QueryDevBase
    Inherits ValleRo.RenleRo.QueryBase
    Implements ValleRo.RenleRo.ITip

    ''' <summary>
    ''' Set only through SetUser. GetSQL reads Supervisor to decide on the accessibility join and
    ''' clause, and appends DbCode into the person-group subquery.
    ''' </summary>
    Dim _UserObj As User
    ''' <summary>
    ''' When True, GetSQL builds the filter-only form. It uses a fixed base WHERE, always joins
    ''' DEVICEACCESSIBILITY, adds no accessibility clause, and leaves out GROUP BY and ORDER BY.
    ''' </summary>
    Dim _getOnlyFilterSQLQuery As Boolean
    ''' <summary>
    ''' Nothing means GetSQL builds SELECT and FROM itself. Any other value is appended in their
    ''' place, and the subclass WHERE is then requested with bAsAnd = True.
    ''' </summary>
    Dim _useSavedSQLQuery As String = Nothing
    ''' <summary>
    ''' Base for the row limit. Both the TOP and the rownum forms use this value plus one, so the
    ''' default 0 limits the result to a single row.
    ''' </summary>
    Dim _ShownDeviceNumber As Integer = 0

    ''' <summary>
    ''' Its text is appended right after the FROM part. Every fragment added after it begins with "
    ''' AND", so the returned text must leave a WHERE condition open.
    ''' </summary>
    Protected MustOverride Function GetWhereClause(Optional ByVal bAsAnd As Boolean = False) As String
    ''' <summary>
    ''' Used only when no filter is given. It is appended after "FROM DEVICE LEFT OUTER JOIN" (and
    ''' the optional accessibility join), so it must begin with a table to join and its ON
    ''' condition.
    ''' </summary>
    Protected MustOverride Function GetFromClause() As String


    Sub New(ByVal sText As String, ByVal fHistory As Boolean)
        MyBase.New(sText, fHistory)
        ' Marks the base query as a device query; the rest of the setup is left to QueryBase.
        Me.IsDevQuery = True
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

    Public Overrides Sub SetShownNodes(ByVal ShownDeviceNumber As Integer)
        _ShownDeviceNumber = ShownDeviceNumber
    End Sub

    ''' <summary>
    ''' Assembles the statement in a fixed order: SELECT, FROM, subclass WHERE, access clause,
    ''' signature and history conditions, repeat conditions, filter criteria, then GROUP BY and
    ''' ORDER BY. The signature, repeat and filter steps run only when the SQL is built here rather
    ''' than taken from the saved text. Example: SQL Server, _ShownDeviceNumber = 50, no saved SQL,
    ''' not supervisor gives "SELECT DISTINCT TOP 51 ...", the new-filter joins, GetWhereClause(),
    ''' the accessibility clause, the filter fragments and the GROUP BY.
    ''' </summary>
    Public Overrides Function GetSQL(ByVal filter As Filter) As String

        Dim isDevice As Boolean = False
        Dim isCalProcedure As Boolean = False
        Dim isCalFunc As Boolean = False

        ' Scans the criteria only to learn which optional joins the FROM part needs. POSITION
        ' criteria force the POSITION/JOINT join, and CALPROCEDURE and FUNC criteria add their
        ' tables.
        If Not filter Is Nothing Then
            Dim fEnumerator As FilterCriteriaCollection.FilterCriteriaEnumerator = filter.Criterias.GetEnumerator
            While fEnumerator.MoveNext
                Dim fCriterion As FilterCriteria = fEnumerator.Current

                If fCriterion.Table.ToString = "POSITION" Then
                    isDevice = True
                End If

                If fCriterion.Table.ToString = "DEVICE" Then
                End If

                If fCriterion.Table.ToString = "CALPROCEDURE" Then
                    isCalProcedure = True
                End If

                If fCriterion.Table.ToString = "FUNC" Then
                    isCalFunc = True
                End If

                If fCriterion.Table.ToString = "CALREPEATHISTORY" Then
                End If

            End While
        End If

        Dim query As New Text.StringBuilder

        With query

            'Do not call getSQLQuery, because there are no results
            If _useSavedSQLQuery Is Nothing Or _getOnlyFilterSQLQuery Then

                ' Oracle has no TOP, so the inner query is wrapped and limited later with rownum.
                ' SQL Server limits directly. With 20 shown devices, both forms ask for 21 rows.
                If ValleRo.Helpers.IsOracle Then

                    .Append("SELECT * FROM (")
                    .Append(" SELECT DISTINCT DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, DEVICE.ISACTIVE, ")
                Else
                    .Append(" SELECT DISTINCT TOP " + (_ShownDeviceNumber + 1).ToString + " DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, DEVICE.ISACTIVE, ")

                End If

                ' A correlated scalar subquery that gives each device the earliest DUEDATE among
                ' its active calibration procedures, reached through FUNC.DEVCODE.
                .Append("(SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE ")
                .Append("RIGHT OUTER JOIN FUNC ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")
                .Append("WHERE (DEVICE.DEVCODE = FUNC.DEVCODE AND ")
                .Append("CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, ")

                ' Two correlated counts over JOINT for the same device, one per JOINTSTATUS value
                ' (1 and 2).
                .Append("(SELECT COUNT(*) FROM JOINT WHERE DEVICE.DEVCODE = JOINT.DEVCODE AND JOINT.JOINTSTATUS = 1) AS NPOS, ")
                .Append("(SELECT COUNT(*) FROM JOINT WHERE DEVICE.DEVCODE = JOINT.DEVCODE AND JOINT.JOINTSTATUS = 2) AS NSPARE ")

                ' This chain uses nested join syntax. Several ON clauses come later than the table
                ' they belong to, so inserting or removing a join line needs the matching ON moved
                ' too. Every alias used by GetApprovedWhere, GetRepeatsWhere and ApplyKnownFilters
                ' comes from this branch.
                If Not filter Is Nothing Then
                    'BUILDING FROM NEW FILTER
                    .Append("FROM SCALERESULTPOINT RIGHT OUTER JOIN ")
                    .Append("SCALEWEIGHT LEFT OUTER JOIN ")
                    .Append("CALMODULE WICAL_MOD_INPUT ON SCALEWEIGHT.WEIGHTCODE = WICAL_MOD_INPUT.CODE LEFT OUTER JOIN ")
                    .Append("CALIBRATOR WICAL_INPUT ON SCALEWEIGHT.WEIGHTSETCODE = WICAL_INPUT.CODE LEFT OUTER JOIN ")
                    .Append("CALMODULE WICAL_MOD_OUTPUT ON SCALEWEIGHT.WEIGHTCODE = WICAL_MOD_OUTPUT.CODE LEFT OUTER JOIN ")
                    .Append("CALIBRATOR WICAL_OUTPUT ON SCALEWEIGHT.WEIGHTSETCODE = WICAL_OUTPUT.CODE ON ")
                    .Append("SCALERESULTPOINT.CODE = SCALEWEIGHT.SCALERESULTPOINTCODE FULL OUTER JOIN ")
                    .Append("DEVICE LEFT OUTER JOIN ")
                    ' Uses the same test as the device section of GetApprovedWhere, which is the
                    ' only code that refers to DEVICESIGNATURE. The two conditions must stay
                    ' identical, or the WHERE will name an alias that was never joined.
                    If DEVApproved <> ApproveState.Indeterminate Or DEVStatusCode <> 0 Then
                        .Append("SIGNATURE DEVICESIGNATURE ON DEVICE.DEVCODE = DEVICESIGNATURE.DEVCODE LEFT OUTER JOIN ")
                    End If
                    .Append("EVENTHISTORY ON DEVICE.DEVCODE = EVENTHISTORY.DEVCODE LEFT OUTER JOIN ")
                    If RESApproved <> ApproveState.Indeterminate Or RESStatusCode <> 0 Then
                        .Append("SIGNATURE EVENTSIGNATURE ON EVENTHISTORY.EVENTCODE = EVENTSIGNATURE.EVENTCODE LEFT OUTER JOIN ")
                    End If
                    ' Joined for non-supervisors because the later access clause tests
                    ' DEVICEACCESSIBILITY.DEVCODE IS NULL. Joined in filter-only mode even for
                    ' supervisors.
                    If (Not _UserObj.Supervisor) Or (_getOnlyFilterSQLQuery) Then .Append("DEVICEACCESSIBILITY ON DEVICE.DEVCODE = DEVICEACCESSIBILITY.DEVCODE LEFT OUTER JOIN ")
                    If isCalFunc Then
                        .Append("FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE LEFT OUTER JOIN ")
                    End If
                    ' If FUNC is already joined, CALPROCEDURE hangs off it. Otherwise a nested
                    ' FUNC INNER JOIN CALPROCEDURE block is joined to DEVICE in one step, so FUNC
                    ' appears only once.
                    If isCalProcedure Then
                        If isCalFunc Then
                            .Append("CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN ")

                        Else
                            .Append("FUNC INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ON FUNC.DEVCODE = DEVICE.DEVCODE LEFT OUTER JOIN ")
                        End If
                    End If
                    ' POSITION is reached through JOINT. It is needed both for POSITION criteria
                    ' and for the POSITIONSIGNATURE join and conditions that follow.
                    If isDevice Or POSApproved <> ApproveState.Indeterminate Or POSStatusCode <> 0 Then
                        .Append("POSITION INNER JOIN ")
                        .Append("JOINT ON POSITION.POSCODE = JOINT.POSCODE ON DEVICE.DEVCODE = JOINT.DEVCODE LEFT OUTER JOIN ")
                    End If
                    If POSApproved <> ApproveState.Indeterminate Or POSStatusCode <> 0 Then
                        .Append("SIGNATURE POSITIONSIGNATURE ON POSITION.POSCODE = POSITIONSIGNATURE.POSCODE LEFT OUTER JOIN ")
                    End If
                    ' Its trailing ON closes the nested join that opened with SCALERESULTPOINT
                    ' RIGHT OUTER JOIN SCALEWEIGHT, tying weight results to their repeat rows.
                    .Append("CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE ON ")
                    .Append("SCALERESULTPOINT.REPEATCODE = CALREPEATHISTORY.CODE FULL OUTER JOIN ")
                    ' Switch result points are joined with two calibrator aliases (SET/RESET) and
                    ' two module aliases. ApplyKnownFilters tests all four.
                    .Append("CALIBRATOR CALIBRATOR_RESET RIGHT OUTER JOIN ")
                    .Append("CALMODULE CALMODULE_SET RIGHT OUTER JOIN ")
                    .Append("SWITCHRESULTPOINTREFERENCES ON CALMODULE_SET.CODE = SWITCHRESULTPOINTREFERENCES.CALMODULECODE LEFT OUTER JOIN ")
                    .Append("SWITCHRESULTPOINT ON SWITCHRESULTPOINTREFERENCES.SWITCHRESULTPOINTCODE = SWITCHRESULTPOINT.CODE LEFT OUTER JOIN ")
                    .Append("CALIBRATOR CALIBRATOR_SET ON SWITCHRESULTPOINTREFERENCES.CALIBRATORCODE = CALIBRATOR_SET.CODE ON ")
                    .Append("CALIBRATOR_RESET.CODE = SWITCHRESULTPOINTREFERENCES.CALIBRATORCODE LEFT OUTER JOIN ")
                    .Append("CALMODULE CALMODULE_RESET ON SWITCHRESULTPOINTREFERENCES.CALMODULECODE = CALMODULE_RESET.CODE ON ")
                    .Append("CALREPEATHISTORY.CODE = SWITCHRESULTPOINT.REPEATCODE FULL OUTER JOIN ")
                    ' Regular result points get INPUT/OUTPUT aliases for calibrator and module;
                    ' the final ON ties them to CALREPEATHISTORY.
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
                    'BUILDING FROM OLD QUERY
                    .Append("FROM DEVICE LEFT OUTER JOIN ")
                    ' Same accessibility rule as the new-filter branch, but only for
                    ' non-supervisors; the subclass then supplies the remaining joins.
                    If Not _UserObj.Supervisor Then .Append("DEVICEACCESSIBILITY ON DEVICE.DEVCODE = DEVICEACCESSIBILITY.DEVCODE LEFT OUTER JOIN ")
                    .Append(GetFromClause)
                End If
            Else
                ' The saved text stands in for both SELECT and FROM, so no row limit or joins are
                ' added here.
                .Append(_useSavedSQLQuery)
            End If

            ' In filter-only mode the subclass WHERE is replaced by "DEVCODE <> 0", which gives
            ' the AND fragments after it a WHERE to extend.
            If Not _getOnlyFilterSQLQuery Then
                If _useSavedSQLQuery Is Nothing Then
                    .Append(GetWhereClause)
                Else
                    .Append(GetWhereClause(True))
                End If
            Else
                .Append(" WHERE DEVICE.DEVCODE <> 0 ")
            End If

            ' Keeps devices whose accessibility rows belong to a person group linked to the user's
            ' DbCode, plus devices with no accessibility row at all (the left join gives NULL).
            If Not _getOnlyFilterSQLQuery AndAlso Not _UserObj.Supervisor Then
                .Append(" AND (DEVICE.DEVCODE IN (SELECT DISTINCT DEVCODE FROM DEVICEACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(_UserObj.DbCode)
                .Append(")) OR DEVICEACCESSIBILITY.DEVCODE IS NULL) ")
            End If

            'Or getOnlyFilterSQLQuery = True also applies to the counter query
            If (_useSavedSQLQuery Is Nothing Or _getOnlyFilterSQLQuery) AndAlso Not filter Is Nothing Then
                ' Only when a filter is given, because its conditions use aliases that only the
                ' new-filter FROM chain joins.
                .Append(GetApprovedWhere)
            End If

            If (_useSavedSQLQuery Is Nothing Or _getOnlyFilterSQLQuery) AndAlso Not filter Is Nothing Then
                ' Same condition as the approval step; the repeat conditions use EVENTHISTORY and
                ' CALREPEATHISTORY from the new-filter chain.
                .Append(GetRepeatsWhere(filter))
            End If

            If _useSavedSQLQuery Is Nothing Or _getOnlyFilterSQLQuery Then
                ' Runs without a filter check of its own, since ApplyKnownFilters returns an empty
                ' string when filter is Nothing.
                .Append(Me.ApplyKnownFilters(filter))
            End If

            If Not _getOnlyFilterSQLQuery Then
                ' Grouping on the five device columns collapses the many rows the outer joins
                ' produce into one row per device.
                .Append(" GROUP BY DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, DEVICE.ISACTIVE ")
                .Append(" ORDER BY DEVICE.DEVID ")
            End If


            If ValleRo.Helpers.IsOracle And Not _getOnlyFilterSQLQuery Then
                ' Closes the Oracle wrapper opened before the inner SELECT and applies the same
                ' plus-one limit as TOP.
                .Append(") WHERE rownum <= " + (_ShownDeviceNumber + 1).ToString + " ")
            End If

        End With

        ' Writes the query's type name and the full SQL text to the console on every call.
        Console.WriteLine("{0} Exec -> {1}", Me.ToString(), query.ToString())

        Return query.ToString

    End Function

    ''' <summary>
    ''' Three independent sections (device, event, position), each added only when its approval
    ''' state or status code is set. Every section begins with " AND", so the caller must already
    ''' have an open WHERE.
    ''' </summary>
    Protected Function GetApprovedWhere() As String
        Dim Where As New Text.StringBuilder

        With Where

            'DEVICE & STATUS SIGNATURES
            If DEVApproved <> ApproveState.Indeterminate Or DEVStatusCode <> 0 Then
                ' Opens two parens here and a third at the "(" below. The subquery's "))" closes
                ' the third. The last two closes depend on whether an event filter follows.
                .Append(" AND (DEVICE.DEVCODE IN (SELECT     DEVICE.DEVCODE FROM DEVICE WHERE ")

                ' An unchecked state with no status code also admits devices that have no
                ' signature row at all.
                If DEVApproved = ApproveState.unchecked And DEVStatusCode = 0 Then
                    .Append(" DEVICESIGNATURE.DEVCODE IS NULL OR ")
                End If
                If (DEVApproved <> ApproveState.Indeterminate) Or (DEVStatusCode <> 0) Then
                    .Append("(")
                End If
                If DEVApproved <> ApproveState.Indeterminate Then
                    .Append(" DEVICESIGNATURE.ISAPPROVED = " & CInt(DEVApproved) & " ")
                    If DEVStatusCode <> 0 Then .Append(" AND ")
                End If
                If DEVStatusCode <> 0 Then
                    .Append(" DEVICESIGNATURE.SIGNSTATUSCODE = " & DEVStatusCode & " ")
                End If

                ' Compares against the highest SIGNVERSION for the device, so only each device's
                ' latest signature counts.
                .Append(" AND DEVICESIGNATURE.SIGNVERSION = ")

                .Append(" (SELECT     MAX(DEVICESIGNATURE.SIGNVERSION) AS MAXSIGN FROM SIGNATURE DEVICESIGNATURE")
                .Append(" WHERE      DEVICE.DEVCODE = DEVICESIGNATURE.DEVCODE)) ")

                ' With an event filter active, this close is deferred to the end of the event
                ' section. The event conditions then end up inside the device subquery.
                If (RESApproved = ApproveState.Indeterminate) And (RESStatusCode = 0) Then
                    .Append(")")
                End If
                If (DEVApproved <> ApproveState.Indeterminate) Or (DEVStatusCode <> 0) Then
                    .Append(")")
                End If

            End If

            'EVENT & STATUS SIGNATURES
            If RESApproved <> ApproveState.Indeterminate Or RESStatusCode <> 0 Then
                ' Unchecked with no status code also admits events that exist but have no
                ' signature. Without history search, that branch is limited to each function's
                ' newest event time.
                .Append(" AND ")
                If RESApproved = ApproveState.unchecked And RESStatusCode = 0 Then
                    .Append(" ((EVENTSIGNATURE.EVENTCODE IS NULL AND EVENTHISTORY.EVENTCODE IS NOT NULL) ")

                    'serachHistory = false , so only take actual version of certificate
                    If SearchHistory = False Then
                        .Append(" AND (EVENTHISTORY.EVENTTIME IN (SELECT MAX(EVENTHISTORY.EVENTTIME) AS MAXCAL FROM EVENTHISTORY ")
                        .Append(" INNER JOIN  FUNC ON FUNC.FUNCCODE = EVENTHISTORY.DEVFUNCCODE WHERE EVENTHISTORY.DEVCODE = DEVICE.DEVCODE GROUP BY FUNC.FUNCCODE)) ")
                    End If

                    .Append(" OR ")
                End If

                If (RESApproved <> ApproveState.Indeterminate) Or (RESStatusCode <> 0) Then
                    .Append("(")
                End If

                If RESApproved <> ApproveState.Indeterminate Then
                    .Append(" EVENTSIGNATURE.ISAPPROVED = " & CInt(RESApproved) & " ")
                    If RESStatusCode <> 0 Then .Append(" AND ")
                End If
                If RESStatusCode <> 0 Then
                    .Append(" EVENTSIGNATURE.SIGNSTATUSCODE = " & RESStatusCode & " ")
                End If
                ' Limits the match to the event's latest signature version. This paren is closed
                ' by the ")" in the history branch or by the "))) " in the non-history branch.
                .Append(" AND (EVENTSIGNATURE.SIGNVERSION = ")

                .Append(" (SELECT     MAX(EVENTSIGNATURE.SIGNVERSION) AS MAXSIGN FROM SIGNATURE EVENTSIGNATURE ")
                .Append(" WHERE     EVENTHISTORY.EVENTCODE = EVENTSIGNATURE.EVENTCODE) ")


                'serachHistory = true, so also take old versions of certificate
                If SearchHistory = True Then
                    .Append(")")
                Else

                    ' Without history search, the event must also carry the newest EVENTTIME
                    ' recorded for some function.
                    .Append(" AND (EVENTHISTORY.EVENTTIME IN (SELECT MAX(EVENTHISTORY.EVENTTIME) AS MAXCAL ")
                    .Append(" FROM EVENTHISTORY INNER JOIN  FUNC ON FUNC.FUNCCODE = EVENTHISTORY.DEVFUNCCODE ")

                    ' When both the numeric approval value and the status code are nonzero, the
                    ' newest-time subquery is not restricted to the current device. Otherwise it
                    ' uses only this device's events.
                    If RESApproved <> 0 And RESStatusCode <> 0 Then

                        .Append(" WHERE(FUNC.FUNCCODE = EVENTHISTORY.DEVFUNCCODE) ")
                    Else

                        .Append(" WHERE(EVENTHISTORY.DEVCODE = DEVICE.DEVCODE) ")
                    End If

                    .Append(" GROUP BY FUNC.FUNCCODE))) ")

                End If

                ' Closing order: the unsigned-events group, then the group opened before
                ' ISAPPROVED, then the device IN paren deferred from the device section.
                If (RESApproved = ApproveState.unchecked) And (RESStatusCode = 0) Then .Append(") ")
                If (RESApproved <> ApproveState.Indeterminate) Or (RESStatusCode <> 0) Then .Append(")")
                If (DEVApproved <> ApproveState.Indeterminate) Or (DEVStatusCode <> 0) Then .Append(") ")

            Else
                'if searching history is off...
                If SearchHistory = False Then

                    ' With no event signature filter, turning off history search still keeps only
                    ' event rows whose time is the newest for some function.
                    .Append(" AND (EVENTHISTORY.EVENTTIME IN (SELECT MAX(EVENTHISTORY.EVENTTIME) AS MAXCAL ")
                    .Append(" FROM EVENTHISTORY INNER JOIN  FUNC ON FUNC.FUNCCODE = EVENTHISTORY.DEVFUNCCODE ")
                    .Append(" WHERE(FUNC.FUNCCODE = EVENTHISTORY.DEVFUNCCODE) ")
                    .Append(" GROUP BY FUNC.FUNCCODE)) ")
                End If
            End If

            'POSITION & STATUS SIGNATURES
            If POSApproved <> ApproveState.Indeterminate Or POSStatusCode <> 0 Then
                ' Same pattern as the device section but self-contained: the closing "))) " plus
                ' the final ")" balance its four opening parens.
                .Append(" AND (POSITION.POSCODE IN (SELECT     POSITION.POSCODE FROM POSITION WHERE ")
                If POSApproved = ApproveState.unchecked And POSStatusCode = 0 Then
                    .Append(" POSITIONSIGNATURE.POSCODE IS NULL OR ")
                End If
                If (POSApproved <> ApproveState.Indeterminate) Or (POSStatusCode <> 0) Then
                    .Append("(")
                End If
                If POSApproved <> ApproveState.Indeterminate Then
                    .Append(" POSITIONSIGNATURE.ISAPPROVED = " & CInt(POSApproved) & " ")
                    If POSStatusCode <> 0 Then .Append(" AND ")
                End If
                If POSStatusCode <> 0 Then
                    .Append(" POSITIONSIGNATURE.SIGNSTATUSCODE = " & POSStatusCode & " ")
                End If
                .Append(" AND POSITIONSIGNATURE.SIGNVERSION = ")

                .Append(" (SELECT     MAX(POSITIONSIGNATURE.SIGNVERSION) AS MAXSIGN FROM SIGNATURE POSITIONSIGNATURE")
                .Append(" WHERE      POSITION.POSCODE = POSITIONSIGNATURE.POSCODE))) ")
                If (POSApproved <> ApproveState.Indeterminate) Or (POSStatusCode <> 0) Then
                    .Append(")")
                End If
            End If

        End With


        Return Where.ToString

    End Function

    ''' <summary>
    ''' Indeterminate (the default) means no device signature join or condition. The enum's integer
    ''' value is written as ISAPPROVED.
    ''' </summary>
    Dim _DEVApproved As ApproveState = ApproveState.Indeterminate
    Public Property DEVApproved As ApproveState
        Get
            Return _DEVApproved
        End Get
        Set(ByVal value As ApproveState)
            _DEVApproved = value
        End Set
    End Property

    ''' <summary>
    ''' Controls the event signature join and conditions in the same way as DEVApproved.
    ''' </summary>
    Dim _RESApproved As ApproveState = ApproveState.Indeterminate
    Public Property RESApproved As ApproveState
        Get
            Return _RESApproved
        End Get
        Set(ByVal value As ApproveState)
            _RESApproved = value
        End Set
    End Property

    ''' <summary>
    ''' Also forces the POSITION/JOINT join in GetSQL.
    ''' </summary>
    Dim _POSApproved As ApproveState = ApproveState.Indeterminate
    Public Property POSApproved As ApproveState
        Get
            Return _POSApproved
        End Get
        Set(ByVal value As ApproveState)
            _POSApproved = value
        End Set
    End Property

    ''' <summary>
    ''' Zero means no filter on position SIGNSTATUSCODE. Any other value is written into the SQL as
    ''' is.
    ''' </summary>
    Dim _POSStatusCode As Integer = 0
    Public Property POSStatusCode As Integer
        Get
            Return _POSStatusCode
        End Get
        Set(ByVal value As Integer)
            _POSStatusCode = value
        End Set
    End Property

    ''' <summary>
    ''' Zero means no filter on device SIGNSTATUSCODE.
    ''' </summary>
    Dim _DEVStatusCode As Integer = 0
    Public Property DEVStatusCode As Integer
        Get
            Return _DEVStatusCode
        End Get
        Set(ByVal value As Integer)
            _DEVStatusCode = value
        End Set
    End Property

    ''' <summary>
    ''' Zero means no filter on event SIGNSTATUSCODE.
    ''' </summary>
    Dim _RESStatusCode As Integer = 0
    Public Property RESStatusCode As Integer
        Get
            Return _RESStatusCode
        End Get
        Set(ByVal value As Integer)
            _RESStatusCode = value
        End Set
    End Property

    ''' <summary>
    ''' True by default, which keeps every event version. False adds the
    ''' newest-EVENTTIME-per-function limits in GetApprovedWhere.
    ''' </summary>
    Dim _SearchHistory As Boolean = True
    Public Property SearchHistory As Boolean
        Get
            Return _SearchHistory
        End Get
        Set(ByVal value As Boolean)
            _SearchHistory = value
        End Set
    End Property

    ''' <summary>
    ''' Each set flag adds an IN or NOT IN test on EVENTHISTORY.EVENTCODE against events that have
    ''' repeat rows with the matching ASFOUND value. An Indeterminate flag adds nothing.
    ''' </summary>
    Protected Function GetRepeatsWhere(ByVal filter As Filter) As String

        Dim Where As New Text.StringBuilder

        With Where

            'search only historic devices with aggregated results ("AsFoundRepeat=true" and/or "AsLeftRepeat=true")
            'otherwise take non-historic devices

            If AsFoundRepeat <> ApproveState.Indeterminate Then
                .Append(" AND (EVENTHISTORY.EVENTCODE ")
                'only historic devices with aggregated results (.ASFOUND= TRUE)
                If AsFoundRepeat = 0 Then
                    ' NOT is chosen by the enum's numeric value being 0. A zero value therefore
                    ' excludes events that have ASFOUND = 1 repeats.
                    .Append(" NOT ")
                End If
                'take the info of ASFOUND from repeathistory "AsFoundRepeat=true OR AsFoundRepeat=false" 

                .Append(" IN (SELECT EVENTHISTORY.EVENTCODE FROM  EVENTHISTORY INNER JOIN")
                .Append(" CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE")
                .Append(" WHERE (CALREPEATHISTORY.ASFOUND = 1)")


                ' Only the checked state also pushes the filter's CALREPEATHISTORY criteria into
                ' the subquery.
                If AsFoundRepeat = ApproveState.checked Then
                    Dim sSQL As String = filter.BuildSQL("CALREPEATHISTORY", "CODE")
                    If Not sSQL Is Nothing Then
                        .Append(" AND ")
                        ' Keeps only the condition after " WHERE ". InStr is 1-based and Substring
                        ' is 0-based, so +6 skips the 7-character marker. Example: "SELECT CODE
                        ' FROM T WHERE X=1" gives InStr 19, Substring(25) gives "X=1". Without the
                        ' marker, InStr is 0 and the first six characters are dropped.
                        .Append(sSQL.Substring(InStr(sSQL, " WHERE ") + 6))
                    End If

                End If
                .Append(")) ")

            End If


            ' Mirrors the AsFound block but matches repeat rows with ASFOUND = 0.
            If AsLeftRepeat <> ApproveState.Indeterminate Then
                .Append(" AND (EVENTHISTORY.EVENTCODE ")
                'only historic devices with aggregated results (.ASFOUND= FALSE)
                If AsLeftRepeat = 0 Then
                    .Append(" NOT ")
                End If

                'take the info of ASFOUND from repeathistory "AsLeftRepeat=true OR AsLeftRepeat=false" 
                .Append(" IN (SELECT EVENTHISTORY.EVENTCODE FROM  EVENTHISTORY INNER JOIN")
                .Append(" CALREPEATHISTORY ON EVENTHISTORY.EVENTCODE = CALREPEATHISTORY.EVENTCODE")
                .Append(" WHERE (CALREPEATHISTORY.ASFOUND = 0)")

                If AsLeftRepeat = ApproveState.checked Then
                    Dim sSQL As String = filter.BuildSQL("CALREPEATHISTORY", "CODE")
                    If Not sSQL Is Nothing Then
                        .Append(" AND ")
                        .Append(sSQL.Substring(InStr(sSQL, " WHERE ") + 6))
                    End If
                End If
                .Append(")) ")
            End If


        End With

        Return Where.ToString

    End Function

    ''' <summary>
    ''' Indeterminate (the default) adds no ASFOUND = 1 condition.
    ''' </summary>
    Dim _AsFoundRepeat As ApproveState = ApproveState.Indeterminate
    Public Property AsFoundRepeat As ApproveState
        Get
            Return (_AsFoundRepeat)
        End Get
        Set(ByVal value As ApproveState)
            _AsFoundRepeat = value
        End Set
    End Property

    ''' <summary>
    ''' Indeterminate (the default) adds no ASFOUND = 0 condition.
    ''' </summary>
    Dim _AsLeftRepeat As ApproveState = ApproveState.Indeterminate
    Public Property AsLeftRepeat As ApproveState
        Get
            Return (_AsLeftRepeat)
        End Get
        Set(ByVal value As ApproveState)
            _AsLeftRepeat = value
        End Set
    End Property

    ''' <summary>
    ''' Turns each table's criteria into an "AND key IN (subquery)" fragment through
    ''' filter.BuildSQL. Nothing means that table has no fragment. A null filter yields an empty
    ''' string.
    ''' </summary>
    Protected Function ApplyKnownFilters(ByVal filter As Filter) As String

        Dim returnFilter As New System.Text.StringBuilder

        With returnFilter

            If Not filter Is Nothing Then
                Dim sSQL As String

                ' Each of the six tables is filtered on its own key column. The fragments are
                ' ANDed, so a row must pass every table that has criteria.
                sSQL = filter.BuildSQL("DEVICE", "DEVCODE")
                If Not (sSQL Is Nothing) Then
                    .Append(" AND DEVICE.DEVCODE IN (" + sSQL + ")")
                End If

                sSQL = filter.BuildSQL("POSITION", "POSCODE")
                If Not (sSQL Is Nothing) Then
                    .Append(" AND POSITION.POSCODE IN (" + sSQL + ")")
                End If

                sSQL = filter.BuildSQL("FUNC", "FUNCCODE")
                If Not (sSQL Is Nothing) Then
                    .Append(" AND FUNC.FUNCCODE IN (" + sSQL + ")")
                End If

                sSQL = filter.BuildSQL("CALPROCEDURE", "CODE")
                If Not (sSQL Is Nothing) Then
                    .Append(" AND CALPROCEDURE.CODE IN (" + sSQL + ")")
                End If

                sSQL = filter.BuildSQL("EVENTHISTORY", "EVENTCODE")
                If Not (sSQL Is Nothing) Then
                    .Append(" AND EVENTHISTORY.EVENTCODE IN (" + sSQL + ")")
                End If

                sSQL = filter.BuildSQL("CALREPEATHISTORY", "CODE")
                If Not (sSQL Is Nothing) Then
                    .Append(" AND CALREPEATHISTORY.CODE IN (" + sSQL + ")")
                End If

                Dim sSQLCalibrators As String = filter.BuildSQL("CALIBRATOR", "CODE")
                Dim sSQLModules As String = filter.BuildSQL("CALMODULE", "CODE")
                ' Calibrator and module criteria are combined per result-point family (regular,
                ' weight, switch) rather than as separate ANDed lists.
                If (Not sSQLCalibrators Is Nothing) And (Not sSQLModules Is Nothing) Then
                    ' Only the first criterion's value is checked. When it is the literal "-5555",
                    ' IS NULL tests on the joined aliases are used instead of IN lists. These
                    ' tests are correlated with the outer query's aliases.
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
                        ' A row matches when, within any one family, a calibrator alias and a
                        ' module alias both fall in their lists. The three families are ORed.
                        .Append(" AND (((CALIBRATOR_INPUT.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR CALIBRATOR_OUTPUT.CODE IN (" + sSQLCalibrators + "))")
                        .Append(" AND (CALMODULE_INPUT.CODE IN (" + sSQLModules + ")")
                        .Append(" OR CALMODULE_OUTPUT.CODE IN (" + sSQLModules + ")))")
                        .Append(" OR ((WICAL_INPUT.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR WICAL_OUTPUT.CODE IN (" + sSQLCalibrators + "))")
                        .Append(" AND (WICAL_MOD_INPUT.CODE IN (" + sSQLModules + ")")
                        .Append(" OR WICAL_MOD_OUTPUT.CODE IN (" + sSQLModules + ")))")
                        .Append(" OR ((CALIBRATOR_SET.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR CALIBRATOR_RESET.CODE IN (" + sSQLCalibrators + "))")
                        .Append(" AND (CALMODULE_SET.CODE IN (" + sSQLModules + ")")
                        .Append(" OR CALMODULE_RESET.CODE IN (" + sSQLModules + "))))")
                    End If
                ElseIf Not sSQLCalibrators Is Nothing Then
                    If filter.Criterias(0).Value.ToString = "-5555" Then
                        .Append(" AND CALREPEATHISTORY.CODE IN (SELECT CALREPEATHISTORY.CODE FROM CALREPEATHISTORY")
                        .Append(" WHERE ((CALIBRATOR_INPUT.CODE IS NULL")
                        .Append(" OR CALIBRATOR_OUTPUT.CODE IS NULL)")
                        .Append(" AND (WICAL_INPUT.CODE IS NULL")
                        .Append(" OR WICAL_OUTPUT.CODE IS NULL)")
                        .Append(" AND (CALIBRATOR_SET.CODE IS NULL")
                        .Append(" OR CALIBRATOR_RESET.CODE IS NULL)))")
                    Else
                        ' With only calibrator criteria, any of the six calibrator aliases in the
                        ' list is enough.
                        .Append(" AND (CALIBRATOR_INPUT.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR CALIBRATOR_OUTPUT.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR WICAL_INPUT.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR WICAL_OUTPUT.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR CALIBRATOR_SET.CODE IN (" + sSQLCalibrators + ")")
                        .Append(" OR CALIBRATOR_RESET.CODE IN (" + sSQLCalibrators + "))")
                    End If
                ElseIf Not sSQLModules Is Nothing Then
                    If filter.Criterias(0).Value.ToString = "-5555" Then
                        .Append(" AND CALREPEATHISTORY.CODE IN (SELECT CALREPEATHISTORY.CODE FROM CALREPEATHISTORY")
                        .Append(" WHERE ((CALMODULE_INPUT.CODE IS NULL")
                        .Append(" OR CALMODULE_OUTPUT.CODE IS NULL)")
                        .Append(" AND (WICAL_MOD_INPUT.CODE IS NULL")
                        .Append(" OR WICAL_MOD_OUTPUT.CODE IS NULL)")
                        .Append(" AND (CALMODULE_SET.CODE IS NULL")
                        .Append(" OR CALMODULE_RESET.CODE IS NULL)))")
                    Else
                        ' With only module criteria, any of the six module aliases in the list is
                        ' enough.
                        .Append(" AND (CALMODULE_INPUT.CODE IN (" + sSQLModules + ")")
                        .Append(" OR CALMODULE_OUTPUT.CODE IN (" + sSQLModules + ")")
                        .Append(" OR WICAL_MOD_INPUT.CODE IN (" + sSQLModules + ")")
                        .Append(" OR WICAL_MOD_OUTPUT.CODE IN (" + sSQLModules + ")")
                        .Append(" OR CALMODULE_SET.CODE IN (" + sSQLModules + ")")
                        .Append(" OR CALMODULE_RESET.CODE IN (" + sSQLModules + "))")
                    End If
                End If

            End If
        End With

        Return returnFilter.ToString

    End Function

    Dim _Tip As String
    ''' <summary>
    ''' Plain storage for ITip.Tip; nothing in this class reads it.
    ''' </summary>
    Property Tip As String Implements ITip.Tip
        Get
            Return _Tip
        End Get
        Set(Value As String)
            _Tip = Value
        End Set
    End Property
End Class
End Namespace
