' Presents the pick lists a user may maintain, sends reads, edits, deletes and new items for their
' entries to PickListCalls, and writes audit trail entries when auditing is enabled. GetObjects
' builds the visible lists from the session's action rights and module options, tagging each list
' with a numeric DbCode. GetListContents turns the chosen list's DbCode back into a list type and
' keeps it in PickListType and selectedList. The delete, update and new-item methods all reuse
' that kept state, so GetListContents must run for the right list before any of them.
Imports System.ComponentModel

Imports ValleRo
Imports ValleRo.RenleRo
Imports BrideLia.SelsaRel

Namespace DataAware
Public Class PicListsList : Inherits ListBase

    ''' <summary>
    ''' The enum order does not match the DbCodes that GetObjects assigns: PMEDIUM gets 1 and
    ''' PCONNECT gets 2. Translate a DbCode through GetListContents rather than casting it to Lists.
    ''' </summary>
    Public Enum Lists
        CALIBHIER
        PMEDIUM
        PCONNECT
        SIGNSTATUS
        LOGDESCTEMPLATE
        MEASUNIT
    End Enum 'Lists

    ''' <summary>
    ''' When True, GetObjects leaves out the process connection and process medium lists; no other
    ''' member of this class reads it.
    ''' </summary>
    Private _ELVILIXLight As Boolean = False

    Public ReadOnly Property getConcurrencyMessage() As String
        Get
            Return Session.UIText.GetMessageText("error_concurrency","The record you are storing has been edited by some other user. You are not allowed to store changes.")
        End Get
    End Property

    Public Property ELVILIXLight() As Boolean
        Get
            Return _ELVILIXLight
        End Get
        Set
            _ELVILIXLight = value
        End Set
    End Property

    Public Overrides Function GetObjects() As Base()

        ' The base call runs first, its return value is discarded, and the result is built here
        ' instead.
        MyBase.GetObjects()

        Dim objects As New ArrayList()
        ' The second argument is the DbCode that GetListContents later switches on, so the numbers
        ' here and in that Select Case must stay in step.
        If _session.ActionAllowed(ActionCodes.CALIBRATOR_HIEARCHY_EDIT) Then
            objects.Add(New ListObj(GetListName(Lists.CALIBHIER), 0))
        End If

        ' In ELVILIXLight mode, process connection and process medium are left out whatever the user's
        ' rights.
        If Not _ELVILIXLight Then
            If _session.ActionAllowed(ActionCodes.PROCESS_CONNECTION_EDIT) Then
                objects.Add(New ListObj(GetListName(Lists.PCONNECT), 2))
            End If

            If _session.ActionAllowed(ActionCodes.PROCESS_MEDIUM_EDIT) Then
                objects.Add(New ListObj(GetListName(Lists.PMEDIUM), 1))
            End If

        End If

        ' These two lists also need the change management module option. Because And evaluates
        ' both sides, GetSAMModuleOptions is called even when the right is missing.
        If _session.ActionAllowed(ActionCodes.SIGNATURE_STATUS_EDIT) And _session.GetSAMModuleOptions().OptionChangeManagement Then
            objects.Add(New ListObj(GetListName(Lists.SIGNSTATUS), 3))
        End If
        If _session.ActionAllowed(ActionCodes.LOGDESCTEMPLATE_EDIT) And _session.GetSAMModuleOptions().OptionChangeManagement Then
            objects.Add(New ListObj(GetListName(Lists.LOGDESCTEMPLATE), 4))
        End If
        If _session.ActionAllowed(ActionCodes.MEASUNIT_EDIT) Then
            objects.Add(New ListObj(GetListName(Lists.MEASUNIT), 5))
        End If
        ' Holds only the permitted lists, so the array is empty when the user has none of these
        ' rights.
        Return CType(objects.ToArray(GetType(ListObj)), ListObj())
    End Function 'GetObjects

    ''' <summary>
    ''' Maps a list to its localized display name, which is also used as the path segment in audit
    ''' entries; an unmatched value yields an empty string.
    ''' </summary>
    Private Function GetListName(list As Lists) As String
        Select Case list
            Case Lists.CALIBHIER
                Return Session.UIText.GetuniversalText("CALIBHIER", "Calibrator Hierarchy")
            Case Lists.PCONNECT
                Return Session.UIText.GetuniversalText("PCONNECT", "Process Connection")
            Case Lists.PMEDIUM
                Return Session.UIText.GetuniversalText("PMEDIUM", "Process Medium")
            Case Lists.SIGNSTATUS
                Return Session.UIText.GetuniversalText("SIGNSTATUS", "Signature Status")
            Case Lists.LOGDESCTEMPLATE
                Return Session.UIText.GetuniversalText("LOGDESCTEMPLATE", "Audit Trail Description")
            Case Lists.MEASUNIT
                Return Session.UIText.GetuniversalText("MEASUNIT", "User Defined Units")
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Shared state that GetListContents sets and the item methods below read. Before the first
    ''' GetListContents call, PickListType is Nothing and selectedList is CALIBHIER, the enum's
    ''' first member.
    ''' </summary>
    Private PickListType As String
    Private SetColumn As String
    Private Wherecolumn As String
    Private selectedList As Lists

    Public Function GetListContents(listObj As ListObj) As PickListObj()

        ' Example: DbCode 2 sets PickListType to "PCONNECT" and falls through to GetPickLists. A
        ' code not listed here leaves both fields as the previous call set them.
        Select Case listObj.DbCode
            Case 0
                PickListType = "CALIBHIER"
                selectedList = Lists.CALIBHIER
            Case 2
                PickListType = "PCONNECT"
                selectedList = Lists.PCONNECT
            Case 1
                PickListType = "PMEDIUM"
                selectedList = Lists.PMEDIUM
            Case 3
                PickListType = "SIGNSTATUS"
                selectedList = Lists.SIGNSTATUS
            Case 4
                PickListType = "LOGDESCTEMPLATE"
                selectedList = Lists.LOGDESCTEMPLATE
            Case 5
                PickListType = "MEASUNIT"
                selectedList = Lists.MEASUNIT
                ' Measurement units return here through the unit-specific call; every other list
                ' reaches the generic GetPickLists below.
                Return PickListCalls.GetUnitLists(PickListType, DirectCast(_session, Session))
        End Select
        Return PickListCalls.GetPickLists(PickListType, DirectCast(_session, Session))
    End Function 'GetListContents

    Public Sub SetListContents(listObj As ListObj, dataArray() As Base)

        Select Case listObj.DbCode
            Case 0
            Case 2
            Case 1
            Case 3
            Case 4
            Case 5
        End Select

    End Sub 'SetListContents

    Public Sub DeletePicklistItem(PickObj As PickListObj, bCanceled As Boolean, Optional ByVal deleteReplace As PickListCalls.Actions = PickListCalls.Actions.NONE, Optional ByVal replaceValue As ListObj = Nothing)
        Dim replaceValueDbCode As Integer

        Try

            ' Without a replacement, the code 0 is passed to the data layer.
            If replaceValue Is Nothing Then
                replaceValueDbCode = 0
            Else
                replaceValueDbCode = replaceValue.DbCode
            End If

            ' The delete runs even when bCanceled is True; that flag only suppresses the audit
            ' entry.
            PickListCalls.DeletePickListItem(PickListType, PickObj, _session, deleteReplace, replaceValueDbCode)
            If Not bCanceled Then
                If Session.AppSettings.AuditTrail.Enabled Then
                    ' A replace is logged as a modification from the deleted item's text to the
                    ' replacement's text, so REPLACE expects replaceValue to be set. A plain
                    ' delete is logged with empty before and after values.
                    If deleteReplace = PickListCalls.Actions.REPLACE Then
                        _session.DbhAuditTrail.ProcessAuditTrailLog(Session.UIText.GetuniversalText("LISTS", "Lists") & "/" & GetListName(selectedList), PickObj.ToString(), CType(Session.User, ListObj).DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), PickListType, "", "", PickObj.ToString(), replaceValue.ToString())
                    Else
                        _session.DbhAuditTrail.ProcessAuditTrailLog(Session.UIText.GetuniversalText("LISTS", "Lists") & "/" & GetListName(selectedList), PickObj.ToString(), CType(Session.User, ListObj).DbCode, "", Session.UIText.GetuniversalText("DELETED", "Deleted"), PickListType, "", "", "", "")
                    End If
                End If
            End If
        Catch thrown As BxNoErrorMessageException
        Catch ex As BxErrorMessageException
            ' A BxNoErrorMessageException is caught with no action, so the method returns without
            ' an audit entry. Error-message exceptions go on to the caller.
            Throw ex
        End Try
    End Sub

    Public Sub UpdatePicklistItem(PickObj As PickListObj, editedValue As String, bMassUpdate As Boolean)
        ' The choice of update call depends on selectedList from the last GetListContents call.
        If (selectedList = Lists.MEASUNIT) Then
            PickListCalls.UpdateUnitListItem(PickListType, PickObj, editedValue, _session)
        Else
            PickListCalls.UpdatePickListItem(PickListType, PickObj, editedValue, _session)
        End If
        If Session.AppSettings.AuditTrail.Enabled Then
            ' An item whose text is empty counts as newly created and is logged as Created with
            ' the edited value. Otherwise the entry is Modified, from the old text to editedValue.
            If PickObj.ToString() = "" Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Session.UIText.GetuniversalText("LISTS", "Lists") & "/" & GetListName(selectedList), editedValue, CType(Session.User, ListObj).DbCode, "", Session.UIText.GetuniversalText("CREATED", "Created"), PickListType, "", "", "", "")
            Else
                _session.DbhAuditTrail.ProcessAuditTrailLog(Session.UIText.GetuniversalText("LISTS", "Lists") & "/" & GetListName(selectedList), editedValue, CType(Session.User, ListObj).DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), PickListType, "", "", PickObj.ToString(), editedValue)
                ' A mass update adds a second entry whose object name is the list name alone and
                ' whose key is the localized Mass Update text.
                If bMassUpdate = True Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(GetListName(selectedList), Session.UIText.GetuniversalText("MASSUPDATE", "Mass Update"), CType(Session.User, ListObj).DbCode, "", Session.UIText.GetuniversalText("MODIFIED", "Modified"), PickListType, "", "", PickObj.ToString(), editedValue)
                End If
            End If
        End If
    End Sub 'UpdatePicklistItem

    Public Sub NewPicklistItem()
        ' Uses the kept PickListType, so the new item goes into the list last opened through
        ' GetListContents.
        PickListCalls.NewPickListItem(PickListType, Session)
    End Sub

    Public Function PickListItemInUse(dbcode As Integer, PickObj As PickListObj) As Boolean
        Return PickListCalls.PickListItemInUse(dbcode, PickObj, _session)
    End Function 'PickListItemInUse


End Class 'PicListsList
End Namespace
