' Serves the filter list and filter maintenance screens. It lists saved filters and creates,
' updates and deletes them through FilterListCalls, writing audit-trail entries for these changes.
' isPos selects the position-specific filter layer for listing and changes how many WHERE clauses
' saveFilterCriterias skips when comparing old and new criteria. Rights checks read the session's
' action codes, and filter accessibility is read and saved through FilterListCalls as well.
Imports System.Windows.Forms
Namespace DataAware
Public Class Filter
    Inherits ListBase
    Implements ValleRo.IDeletable
    Private _isPos As Boolean 'To indicate that this is an alternative layer specific for position filtering

    Public Function IsAccessibilityViewAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_VIEW) AndAlso Not _session.GetSAMModuleOptions.OptionLightVersion
    End Function

    Public Function IsAccessibilityEditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_EDIT)
    End Function

    Public Function IsFilterMaintainAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.FILTER_MAINTAIN)
    End Function

    Public Function IsFilterSQLEditorAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.FILTER_SQL_EDITOR)
    End Function

    Public Sub Delete() Implements ValleRo.IDeletable.Delete

    End Sub

    Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
        MyBase.GetObjects()
        ' The isPos flag chooses which filter layer is returned.
        Return FilterListCalls.GetFilterLists(Me.isPos, Me._session)
    End Function


    Public Property isPos As Boolean
        Get
            Return _isPos
        End Get
        Set(ByVal value As Boolean)
            _isPos = value
        End Set
    End Property


    Public Function saveFilterCriterias(ByVal sFilterName As String, ByVal OnlyForUserCode As Integer, ByVal sqlQuery As String, ByVal filterCriterias As String, ByVal description As String, ByVal isPos As Boolean, Optional ByVal filterObj As ValleRo.RenleRo.ListObj = Nothing) As ValleRo.RenleRo.ListObj
        ' A non-zero user code is replaced by a value looked up in PERSON; zero skips the lookup
        ' and is passed on as is.
        If OnlyForUserCode <> 0 Then
            OnlyForUserCode = FensaVik.DbhGeneral.GetValueWhereX(OnlyForUserCode, "PERSONCODE", "PERSON", "CODE", Me.Session)
        End If
        Dim newFilter As ValleRo.RenleRo.ListObj = Nothing
        ' Without an existing filter object a new filter is created and a Created entry is logged
        ' under its name.
        If filterObj Is Nothing Then
            newFilter = FilterListCalls.NewFilterItem(sFilterName, OnlyForUserCode, sqlQuery, filterCriterias, description, isPos, Me.Session)
            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.UIText.GetuniversalText("FILTER", "Filter"), sFilterName, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
            Return newFilter
        Else

            Dim sOldFilterCriteria As String = Nothing
            Dim sNewFilterCriteria As String = Nothing
            ' Old values are read from the stored filter before UpdateFilterItem overwrites them.
            sOldFilterCriteria = getFilterCriterias(filterObj.DbCode)
            'when oldfiltercriteria is nothing, check if the formerly used sql query exists. It doesn't for the dashboard related filters.
            If sOldFilterCriteria = "" Then
                sOldFilterCriteria = getSQLQuery(filterObj.DbCode)
            End If
            ' The new side follows the same rule as the old one: the criteria text, or the SQL
            ' query when no criteria are given.
            If filterCriterias = "" Then
                sNewFilterCriteria = sqlQuery
            Else
                sNewFilterCriteria = filterCriterias
            End If
            'Remove the first three "WHERE" from both sql statements for comparison
            Dim position As Integer
            If Not sOldFilterCriteria = Nothing Then
                ' Each search starts 6 characters past the previous hit, just beyond the five
                ' letters of WHERE. A position filter keeps text from its third WHERE and any
                ' other filter from its fourth. Example: WHEREs at 10, 40, 70 and 100 with isPos
                ' False leave position at 100. When too few are found position becomes -1 and the
                ' whole text is compared.
                position = sOldFilterCriteria.IndexOf("WHERE", 0)
                If position <> -1 Then position = sOldFilterCriteria.IndexOf("WHERE", position + 6)
                If position <> -1 Then position = sOldFilterCriteria.IndexOf("WHERE", position + 6)
                If Not isPos AndAlso position <> -1 Then
                    position = sOldFilterCriteria.IndexOf("WHERE", position + 6)
                End If
                If Not (position = -1) Then
                    sOldFilterCriteria = sOldFilterCriteria.Substring(position, sOldFilterCriteria.Length - position)
                End If
            End If

            If Not sNewFilterCriteria = Nothing Then
                ' The same trimming is applied to the new text so both sides start at the same
                ' clause.
                position = sNewFilterCriteria.IndexOf("WHERE", 0)
                If position <> -1 Then position = sNewFilterCriteria.IndexOf("WHERE", position + 6)
                If position <> -1 Then position = sNewFilterCriteria.IndexOf("WHERE", position + 6)
                If Not isPos AndAlso position <> -1 Then
                    position = sNewFilterCriteria.IndexOf("WHERE", position + 6)
                End If
                If Not (position = -1) Then
                    sNewFilterCriteria = sNewFilterCriteria.Substring(position, sNewFilterCriteria.Length - position)
                End If
            End If

            ' Read before the update so a changed description can be logged with its old value.
            Dim oldDescription As String = FilterListCalls.GetDescription(filterObj.DbCode, Me.Session)
            newFilter = FilterListCalls.UpdateFilterItem(filterObj.DbCode, sFilterName, OnlyForUserCode, sqlQuery, filterCriterias, description, Me.Session)
            ' Nothing is logged when criteria, name and description are all unchanged; otherwise
            ' each changed item gets its own Modified entry with before and after values.
            If Not sOldFilterCriteria = sNewFilterCriteria Or Not filterObj.ToString() = sFilterName Or Not oldDescription = description Then
                If Not sOldFilterCriteria = sNewFilterCriteria Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.UIText.GetuniversalText("FILTER", "Filter"), sFilterName, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", "", sOldFilterCriteria, sNewFilterCriteria, False, 0, False)
                End If
                If Not filterObj.ToString() = sFilterName Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.UIText.GetuniversalText("FILTER", "Filter"), sFilterName, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetExistingFormText("FilterView1", "lblFilterName", "Filter Name"), filterObj.ToString(), sFilterName, False, 0, False)
                End If
                If Not oldDescription = description Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.UIText.GetuniversalText("FILTER", "Filter"), sFilterName, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetExistingFormText("FilterView1", "lblFilterDescription", "Description"), oldDescription, description, False, 0, False)
                End If
            End If
            ' If the update returns no object, one is built from the new name and the existing
            ' code, so the caller always receives a filter object.
            If newFilter Is Nothing Then
                newFilter = New ValleRo.RenleRo.ListObj(sFilterName, filterObj.DbCode)
            End If
            Return newFilter
        End If
    End Function

    Public Function getFilterCriterias(ByVal filtercode As Integer) As String
        Return FilterListCalls.GetFilterCrit(filtercode, Me.Session)
    End Function

    Public Function getDescription(ByVal filtercode As Integer) As String
        Return FilterListCalls.GetDescription(filtercode, Me.Session)
    End Function

    Public Function getSQLQuery(ByVal filtercode As Integer) As String
        Return FilterListCalls.GetSQLQuery(filtercode, Me.Session)
    End Function

    Public Sub DeleteFilter(ByVal filterObj As ValleRo.RenleRo.ListObj)
        FilterListCalls.DeleteFilter(filterObj.DbCode, Me.Session)
        ' The audit entry uses the name of the filter that was just deleted.
        _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.UIText.GetuniversalText("FILTER", "Filter"), filterObj.ToString(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("DELETED", "Deleted"), "FILTER", "", "", "", "", False, 0, False)
    End Sub

    Public Function getLastAddedFilterItem() As Integer
        Return FilterListCalls.getLastAddedFilterItem(Me.Session.DbConnection, Me.Session.DbTransaction)
    End Function

    Public Function getFilterAccessibility(ByVal filterCode As Integer) As String
        Return FilterListCalls.GetFilterAccessibility(filterCode, Me._session)
    End Function

    Public Sub SaveFilterAccessibility(ByVal filterObj As ValleRo.RenleRo.ListObj, ByVal al As System.Collections.ArrayList, ByVal bAccessibilityAuditTrail As Boolean, ByVal sFriendFieldName As String, ByVal sBefore As String, ByVal sAfter As String)
        ' Saves the accessibility list, then writes a Modified entry only when both the caller's
        ' flag and the audit trail setting are on.
        FilterListCalls.saveFilterAcessibility(al, filterObj.DbCode, Me.Session)
        If bAccessibilityAuditTrail Then
            If Me.Session.AppSettings.AuditTrail.Enabled Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.UIText.GetuniversalText("FILTER", "Filter"), filterObj.ToString(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", sFriendFieldName, sBefore, sAfter, False, 0, False)
            End If
        End If
    End Sub


End Class
End Namespace
