' Collects a change reason for each audit log row that the audit trail service passes back, and
' returns the batch to that service. The interface overload of HandleLogRows stores the rows and
' rights in fields under a lock, then runs the parameterless HandleLogRows either directly or on a
' new thread it joins. The parameterless method reads those fields, so it relies on the overload
' setting them first. Returning Nothing from InitializeLifetimeService gives the remoted object an
' unlimited lease.
Imports ValleRo.AuditTrail

Public Class AuditTrailHandler
    Inherits MarshalByRefObject
    Implements ValleRo.AuditTrail.IAuditTrailClient

    Private auditTrailServices As ValleRo.AuditTrail.IAuditTrailServices
    ''' <summary>
    ''' Last description entered in the dialog, reused for later rows while OkForAll is True.
    ''' </summary>
    Private tmpDesc As String = ""
    Private isDescriptionNeeded As IsDescriptionNeededDelegate
    Private m_Mutex As New System.Threading.Mutex
    Private m_HandleLock As New Object
    Private m_frmOwner As System.Windows.Forms.Form
    Private bATRights As Boolean = False

    Public Sub New(ByVal auditTrailServices As ValleRo.AuditTrail.IAuditTrailServices, ByVal isDescriptionNeeded As IsDescriptionNeededDelegate, _
            ByVal frmOwner As System.Windows.Forms.Form)
        Me.auditTrailServices = auditTrailServices
        ' Registration lets the service call back the interface HandleLogRows with each batch.
        auditTrailServices.RegisterClient(Me)
        Me.isDescriptionNeeded = isDescriptionNeeded
        m_frmOwner = frmOwner
    End Sub

    ''' <summary>
    ''' Batch handed from the interface overload to the parameterless HandleLogRows.
    ''' </summary>
    Dim m_atLogRows As ValleRo.AuditTrail.AuditLogRowCollection

    Friend Property OkForAll() As Boolean

    Public Sub HandleLogRows()
        Try
            Dim atLogRows = m_atLogRows
            ' Batches are processed one at a time; the Finally block releases the mutex.
            m_Mutex.WaitOne()

            For Each logRow As AuditLogRow In atLogRows
                Dim dlg As New frmChangeReason(Me, bATRights)
                dlg.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                ' When the delegate returns False, no dialog is shown and the description is set
                ' to an empty string.
                If isDescriptionNeeded.Invoke Then
                    If OkForAll = False Then
                        ' The field name is appended only when present, giving "ref, field"
                        ' instead of just "ref".
                        If (Not logRow.FriendField Is Nothing) AndAlso logRow.FriendField.Length > 0 Then
                            dlg.lblFieldDescription.Text = TalbedexLang.LangMan.GetDialogText("AuditTrail_reason", "Give change reason for %1 : %2", auditTrailServices.GetFriendlyObjectName(logRow.ObjectName), logRow.ObjectRef + ", " + logRow.FriendField)
                        Else
                            dlg.lblFieldDescription.Text = TalbedexLang.LangMan.GetDialogText("AuditTrail_reason", "Give change reason for %1 : %2", auditTrailServices.GetFriendlyObjectName(logRow.ObjectName), logRow.ObjectRef)
                        End If
                        Dim strs As ArrayList = auditTrailServices.GetDescriptions()
                        dlg.cboDescription.Items.Clear()
                        Dim i As Integer
                        For i = 0 To strs.Count - 1
                            dlg.cboDescription.Items.Add(strs(i).ToString)
                        Next
                        dlg.ShowDialog()
                        ' Whatever text is in the combo after the dialog closes becomes the
                        ' description; the dialog result is not checked.
                        logRow.ChangeDescription = dlg.cboDescription.Text
                        tmpDesc = dlg.cboDescription.Text
                        If dlg.chkSaveAsTemplate.Checked = True Then
                            ' Saved with the row's user details so that GetDescriptions can offer
                            ' it in later dialogs.
                            auditTrailServices.SetDescription(dlg.cboDescription.Text, logRow.UserId, logRow.UserName, logRow.UserTitle)
                            dlg.chkSaveAsTemplate.Checked = False
                        End If
                    Else
                        logRow.ChangeDescription = tmpDesc
                    End If
                Else
                    logRow.ChangeDescription = ""
                End If
                dlg.Dispose()
            Next
            ' The whole batch goes back in one call, and OkForAll is reset so the next batch
            ' prompts again.
            auditTrailServices.updateDescription(atLogRows)
            OkForAll = False
        Finally
            m_Mutex.ReleaseMutex()
        End Try
    End Sub

    Public Sub HandleLogRows(ByVal atLogRows As ValleRo.AuditTrail.AuditLogRowCollection, bURights As Boolean) Implements ValleRo.AuditTrail.IAuditTrailClient.HandleLogRows
        SyncLock m_HandleLock
            ' remember these to be used by HandleLogRows
            m_atLogRows = atLogRows
            bATRights = bURights
            ' Off the form's thread, the dialogs run on a new thread; Join makes this call wait
            ' until every row has a description.
            If m_frmOwner.InvokeRequired Then
                Dim dlgThread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf HandleLogRows))
                dlgThread.Start()
                dlgThread.Join()
            Else
                HandleLogRows()
            End If
        End SyncLock
    End Sub

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

End Class
