' Finds "text" attributes that differ between an old and a new XML document and reports them to
' the audit trail. getTextChanges checks that the session is logged in and that auditing is
' enabled. compareText then walks the new document to five levels deep and finds each node's match
' in the old document by following the same chain of names. It builds a row through addrow for
' each new or changed text, and all rows go to the audit trail services in one batch at the end.
' All three members rely on the session stored by the constructor.
Imports ValleRo
Imports BrideLia.DataAware
Imports FensaVik
Imports ValtaRa
Imports ValleRo.AuditTrail


Partial Public Class UIChangesToAT
    Friend DbhAuditTrail As FensaVik.DbhAuditTrail

    ''' <summary>
    ''' Stores the session that getTextChanges, compareText and addrow all read, so it must be
    ''' supplied before any comparison runs.
    ''' </summary>
    Public Sub New(ByVal session As Session)
        _session = session
    End Sub

    ''' <summary>
    ''' Does nothing unless the user is logged in and the audit trail is enabled in the app
    ''' settings. The old document may lack nodes that exist in the new one.
    ''' </summary>
    Public Sub getTextChanges(ByVal xmlOldDoc As Xml.XmlDocument, ByVal xmlNewDoc As Xml.XmlDocument)
        If _session.SessionState = Session.SessionStates.LOGGED_IN AndAlso
            _session.AppSettings.AuditTrail.Enabled Then
            compareText(xmlOldDoc, xmlNewDoc)
        End If
    End Sub
    ''' <summary>
    ''' Only nodes at depth three to five (counted from the document's own children) are checked for
    ''' a "text" attribute; levels one and two are only walked through. For example, new
    ''' &lt;root&gt;&lt;Form1&gt;&lt;btnOk text="Okay"/&gt;&lt;/Form1&gt;&lt;/root&gt; against old
    ''' text "OK" gives one row with ObjectRef "Form1/btnOk", before "OK", after "Okay" and field
    ''' "btnOk".
    ''' </summary>
    Private Sub compareText(ByVal xmlDocOld As System.Xml.XmlDocument, ByVal xmlDocNew As System.Xml.XmlDocument)
        Dim iNumChildsOfNewDoc2 As Integer = (xmlDocNew.ChildNodes.Count)
        Dim sTextBefore As String
        Dim sTextAfter As String
        Dim sObjectRef As String
        Dim existingAuditEntries As New AuditLogRowCollection
        existingAuditEntries.Clear()

        Dim loopA As Integer = 0
        Dim loopB As Integer = 0
        Dim loopC As Integer = 0
        Dim loopD As Integer = 0

        For loopA = 0 To iNumChildsOfNewDoc2 - 1
            Dim sChildNameOfNewDoc As String = xmlDocNew.ChildNodes(loopA).Name
            Dim iNumChildsOfNewDoc As Integer = (xmlDocNew.ChildNodes(loopA).ChildNodes.Count)
            For loopB = 0 To iNumChildsOfNewDoc - 1
                Dim sChildNameOfNewDoc1 As String = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).Name
                Dim iNumChildsOfNewDoc1 As Integer = (xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes.Count)
                For loopC = 0 To iNumChildsOfNewDoc1 - 1
                    Dim sChildNameOfNewDoc3 As String = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Name
                    If Not xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Attributes("text") Is Nothing Then
                        ' If the path or its text is absent from the old document, the node
                        ' is recorded with an empty before value. A key added since the last
                        ' save therefore still gives an audit entry.
                        Try
                            ' Each SelectSingleNode step uses a node name as the XPath, so it
                            ' matches only the first child of that name. Siblings with the same
                            ' name are all compared with that first old node. Each step runs only
                            ' if the previous one found something.
                            Dim oldNode As System.Xml.XmlNode = xmlDocOld.SelectSingleNode(sChildNameOfNewDoc)
                            If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc1)
                            If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc3)
                            Dim bOldMissing As Boolean = oldNode Is Nothing OrElse oldNode.Attributes("text") Is Nothing
                            Dim sOldText As String = ""
                            If Not bOldMissing Then sOldText = oldNode.Attributes("text").Value
                            ' A row is added when the old text is missing or different. A new node
                            ' with an empty text and no old match still gives a row in which both
                            ' values are empty.
                            If bOldMissing OrElse xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Attributes("text").Value <> _
                                    sOldText Then
                                sObjectRef = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).Name & "/" & xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Name
                                sTextBefore = sOldText
                                sTextAfter = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Attributes("text").Value
                                existingAuditEntries.Add(addrow(sObjectRef, sTextBefore, sTextAfter, xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Name))
                            End If
                        Catch
                        End Try

                    End If
                    ' Descends to level four under the current level-three node, whether or not
                    ' that node had a "text" attribute itself.
                    Dim iNumGrandChildOfNewDoc2 As Integer = (xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes.Count)
                    For loopD = 0 To iNumGrandChildOfNewDoc2 - 1
                        Dim sChildNameOfNewDoc2 As String = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).Name
                        If Not xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).Attributes("text") Is Nothing Then
                            Try
                                Dim oldNode As System.Xml.XmlNode = xmlDocOld.SelectSingleNode(sChildNameOfNewDoc)
                                If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc1)
                                If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc3)
                                If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc2)
                                Dim bOldMissing As Boolean = oldNode Is Nothing OrElse oldNode.Attributes("text") Is Nothing
                                Dim sOldText As String = ""
                                If Not bOldMissing Then sOldText = oldNode.Attributes("text").Value
                                If bOldMissing OrElse xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).Attributes("text").Value <> _
                                    sOldText Then
                                    ' For level-four nodes, ObjectRef stays the
                                    ' level-two/level-three path, and the level-four node's own
                                    ' name goes into the field argument instead.
                                    sObjectRef = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).Name & "/" & xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Name
                                    sTextBefore = sOldText
                                    sTextAfter = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).Attributes("text").Value
                                    existingAuditEntries.Add(addrow(sObjectRef, sTextBefore, sTextAfter, xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).Name))
                                End If
                            Catch
                            End Try

                        End If
                        ' Level five is the deepest level visited; nodes below it are never
                        ' compared.
                        Dim iNumGrand2ChildOfNewDoc2 As Integer = (xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).ChildNodes.Count)
                        For loopE As Integer = 0 To iNumGrand2ChildOfNewDoc2 - 1
                            Dim sChildNameOfNewDoc4 As String = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).ChildNodes(loopE).Name
                            If Not xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).ChildNodes(loopE).Attributes("text") Is Nothing Then
                                Try
                                    Dim oldNode As System.Xml.XmlNode = xmlDocOld.SelectSingleNode(sChildNameOfNewDoc)
                                    If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc1)
                                    If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc3)
                                    If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc2)
                                    If oldNode IsNot Nothing Then oldNode = oldNode.SelectSingleNode(sChildNameOfNewDoc4)
                                    Dim bOldMissing As Boolean = oldNode Is Nothing OrElse oldNode.Attributes("text") Is Nothing
                                    Dim sOldText As String = ""
                                    If Not bOldMissing Then sOldText = oldNode.Attributes("text").Value
                                    If bOldMissing OrElse xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).ChildNodes(loopE).Attributes("text").Value <> _
                                        sOldText Then
                                        ' Here ObjectRef has three parts, level two, three and
                                        ' four, for example "Form1/grpBox/pnlInner", and the
                                        ' level-five name becomes the field.
                                        sObjectRef = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).Name & "/" & xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).Name & "/" & xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).Name
                                        sTextBefore = sOldText
                                        sTextAfter = xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).ChildNodes(loopE).Attributes("text").Value
                                        existingAuditEntries.Add(addrow(sObjectRef, sTextBefore, sTextAfter, xmlDocNew.ChildNodes(loopA).ChildNodes(loopB).ChildNodes(loopC).ChildNodes(loopD).ChildNodes(loopE).Name))
                                    End If
                                Catch
                                End Try
                            End If
                        Next
                    Next
                Next
            Next
        Next
        ' Rows are sent only when at least one was collected and AuditTrailServices is set. The
        ' CType calls require the session to be a DataAwareSession. The second argument is whether
        ' the session allows the LOGDESCTEMPLATE_EDIT action.
        If existingAuditEntries.Count > 0 AndAlso CType(_session, DataAwareSession).AuditTrailServices IsNot Nothing Then
            CType(_session, DataAwareSession).AuditTrailServices.ProcessAuditTrailLog(existingAuditEntries, _session.ActionAllowed(ActionCodes.LOGDESCTEMPLATE_EDIT))
        End If
    End Sub
    ''' <summary>
    ''' Builds one audit row for a single changed text, or returns Nothing when the audit trail is
    ''' disabled. ObjectName and ChangeAction come from UIText lookups keyed "UIText" and
    ''' "MODIFIED".
    ''' </summary>
    Private Function addrow(ByVal sObjectRef As String, ByVal sValueBefore As String, ByVal sValueAfter As String, ByVal sField As String) As AuditLogRow
        If Not _session.AppSettings.AuditTrail.Enabled Then Return Nothing
        Dim auditLogRow As New AuditLogRow()
        auditLogRow.ObjectName = _session.UIText.GetuniversalText("UIText", "User Interface Text")
        auditLogRow.ObjectRef = sObjectRef
        ' A user with a non-zero Code gets ID, NAME and TITLE read from the PERSON table, matched
        ' on CODE against DbCode. Otherwise a non-empty UserID and the user's ToString are used,
        ' and the title is left unset. With no user, all user fields stay unset.
        If _session.User IsNot Nothing AndAlso _session.User.Code <> 0 Then
            auditLogRow.UserId = DbhGeneral.GetValueWhereX(_session.User.DbCode, _
                                                       "ID", "PERSON", "CODE", _session)
            auditLogRow.UserName = DbhGeneral.GetValueWhereX(_session.User.DbCode, _
                                                       "NAME", "PERSON", "CODE", _session)
            auditLogRow.UserTitle = DbhGeneral.GetValueWhereX(_session.User.DbCode, _
                                                       "TITLE", "PERSON", "CODE", _session)
        ElseIf _session.User IsNot Nothing AndAlso _
            _session.User.UserID.Length > 0 Then
            auditLogRow.UserId = _session.User.UserID
            auditLogRow.UserName = _session.User.ToString
        End If
        auditLogRow.ValueBefore = sValueBefore
        auditLogRow.ValueAfter = sValueAfter
        auditLogRow.FriendField = sField
        auditLogRow.ChangeAction = _session.UIText.GetuniversalText("MODIFIED", "Modified")
        ' Every new row starts unreviewed.
        auditLogRow.Reviewed = False
        Return auditLogRow
    End Function
End Class
