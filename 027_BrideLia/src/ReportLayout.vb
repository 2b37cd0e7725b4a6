''' <summary>
''' This class is the session-based handler for the report layouts.
''' </summary>
Partial Public Class ReportLayout
    Inherits MarshalByRefObject
    Implements ValleRo.IReportLayoutServices, System.ComponentModel.IEditableObject
    ''' <summary>
    ''' Holds the error text from the most recent GetList call that reported one; a later call
    ''' without an error leaves it unchanged, so only ClearInvalidLayoutNames resets it.
    ''' </summary>
    Private sInvalidLayoutNames As String = ""


    ''' <summary>
    ''' All permission checks, settings, database access and audit logging go through this session
    ''' object.
    ''' </summary>
    Sub New(ByVal session As Session)
        _session = session
    End Sub

    ''' <summary>
    ''' IEditableObject is implemented only nominally: BeginEdit, EndEdit and CancelEdit each throw
    ''' NotSupportedException, so any binding code that calls them fails.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        Throw New NotSupportedException
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        Throw New NotSupportedException
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        Throw New NotSupportedException
    End Sub


    ''' <summary>
    ''' Needs both the licensed module option and the user's action right; AndAlso skips the rights
    ''' check when the option is off.
    ''' </summary>
    Public Function IsLayoutDesignAllowed() As Boolean Implements ValleRo.IReportLayoutServices.IsLayoutDesignAllowed
        Return _session.GetSAMModuleOptions().OptionReportDesign AndAlso _
         _session.ActionAllowed(ActionCodes.DOCUMENT_LAYOUT_DESIGN)
    End Function

    ''' <summary>
    ''' Same pattern as design: change-management option and audit-trail print right must both be
    ''' true.
    ''' </summary>
    Public Function IsATPrintingAllowed() As Boolean Implements ValleRo.IReportLayoutServices.IsATPrintingAllowed
        Return _session.GetSAMModuleOptions().OptionChangeManagement AndAlso _
         _session.ActionAllowed(ActionCodes.PRINTING_AUDIT_TRAIL)
    End Function

    ''' <summary>
    ''' History-trend option and its print right must both be true.
    ''' </summary>
    Public Function IsHistoryTrendPrintingAllowed() As Boolean Implements ValleRo.IReportLayoutServices.IsHistoryTrendPrintingAllowed
        Return _session.GetSAMModuleOptions().OptionHistoryTrend AndAlso _
         _session.ActionAllowed(ActionCodes.PRINTING_HISTORY_TREND)
    End Function

    ''' <summary>
    ''' Certificate, report and label printing depend on the user's action right alone, with no
    ''' license option checked.
    ''' </summary>
    Public Function IsCertificatePrintingAllowed() As Boolean Implements ValleRo.IReportLayoutServices.IsCertificatePrintingAllowed
        Return _session.ActionAllowed(ActionCodes.PRINTING_CALIBRATION_CERTIFICATE)
    End Function

    Public Function IsReportPrintingAllowed() As Boolean Implements ValleRo.IReportLayoutServices.IsReportPrintingAllowed
        Return _session.ActionAllowed(ActionCodes.PRINTING_REPORTS)
    End Function

    Public Function IsLabelPrintingAllowed() As Boolean Implements ValleRo.IReportLayoutServices.IsLabelPrintingAllowed
        Return _session.ActionAllowed(ActionCodes.PRINTING_LABELS)
    End Function

    Public Function GetAutoScale() As Boolean Implements ValleRo.IReportLayoutServices.GetAutoScale
        Return _session.AppSettings.Calibration.AutomaticGraphScaling
    End Function

    ''' <summary>
    ''' Each call builds a fresh DbhReport helper. Its error text is copied to sInvalidLayoutNames
    ''' only when non-empty, which lets the caller fetch the names of layouts that could not be
    ''' listed after the list itself comes back.
    ''' </summary>
    Private Function GetList(ByVal type As ValleRo.ReportTypes) As ArrayList
        Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)
        Dim list As ArrayList = dbhReport.GetReportList(type)
        If (dbhReport.errorMessage <> "") Then
            sInvalidLayoutNames = dbhReport.errorMessage
        End If

        dbhReport.errorMessage = ""
        Return list
    End Function

    Public Function GetInvalidLayoutNames() As String Implements ValleRo.IReportLayoutServices.GetInvalidLayoutNames
        Return sInvalidLayoutNames
    End Function

    Public Sub ClearInvalidLayoutNames() Implements ValleRo.IReportLayoutServices.ClearInvalidLayoutNames
        Me.sInvalidLayoutNames = ""
    End Sub

    ''' <summary>
    ''' Each typed list method converts the ArrayList with ToArray(Type), which throws
    ''' InvalidCastException if any element is not a ReportItem.
    ''' </summary>
    Public Function GetReportList() As ValleRo.BxData.ReportItem() Implements ValleRo.IReportLayoutServices.GetReportList
        Return CType(GetList(ValleRo.ReportTypes.Report).ToArray(GetType(ValleRo.BxData.ReportItem)), ValleRo.BxData.ReportItem())
    End Function

    Public Function GetCertificateList() As ValleRo.BxData.ReportItem() Implements ValleRo.IReportLayoutServices.GetCertificateList
        Return CType(GetList(ValleRo.ReportTypes.Certificate).ToArray(GetType(ValleRo.BxData.ReportItem)), ValleRo.BxData.ReportItem())
    End Function

    Public Function GetLabelList() As ValleRo.BxData.ReportItem() Implements ValleRo.IReportLayoutServices.GetLabelList
        Return CType(GetList(ValleRo.ReportTypes.Label).ToArray(GetType(ValleRo.BxData.ReportItem)), ValleRo.BxData.ReportItem())
    End Function

    Public Function GetHistoryTrendList() As ValleRo.BxData.ReportItem() Implements ValleRo.IReportLayoutServices.GetHistoryTrendList
        Return CType(GetList(ValleRo.ReportTypes.HistoryTrend).ToArray(GetType(ValleRo.BxData.ReportItem)), ValleRo.BxData.ReportItem())
    End Function

    Public Function GetAuditTrailList() As ValleRo.BxData.ReportItem() Implements ValleRo.IReportLayoutServices.GetAuditTrailList
        Return CType(GetList(ValleRo.ReportTypes.AUDITTRAIL).ToArray(GetType(ValleRo.BxData.ReportItem)), ValleRo.BxData.ReportItem())
    End Function

    ''' <summary>
    ''' Layouts are read by report code. An audit record is written only for an export with the
    ''' audit trail enabled; plain reads are not logged.
    ''' </summary>
    Public Function GetFileData(ByVal bExport As Boolean, ByVal report As ValleRo.BxData.ReportItem) As String Implements ValleRo.IReportLayoutServices.GetFileData
        Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)
        GetFileData = dbhReport.GetLayout(report.Code)

        If bExport AndAlso _session.AppSettings.AuditTrail.Enabled Then
            _session.AddNewRecordToLog(_session.UIText.GetuniversalText("ReportLayoutExport", "Report Layout, Export"), report.Filename, "", _
               _session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "")
        End If

        Return GetFileData

    End Function

    ''' <summary>
    ''' Passes the path straight to the database helper and returns its result unchanged.
    ''' </summary>
    Public Function GetUnderlyingPosition(ByVal path As String) As Integer Implements ValleRo.IReportLayoutServices.GetUnderlyingPosition
        Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)
        Return dbhReport.getUnderlyingPosition(path)

    End Function

    ''' <summary>
    ''' An empty Description selects the update that leaves the stored description alone; any other
    ''' value updates layout and description together. The audit entry is written whatever Boolean
    ''' the update returned, labelled as import or ordinary edit, both as Modified. Any exception,
    ''' including one from the log write after the layout is saved, is rethrown as
    ''' BxErrorMessageException carrying the file name.
    ''' </summary>
    Public Function PutFileData(ByVal bImport As Boolean, ByVal report As ValleRo.BxData.ReportItem, ByVal layoutData As String) As Boolean _
    Implements ValleRo.IReportLayoutServices.PutFileData

        Try
            Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)
            If report.Description = "" Then
                PutFileData = dbhReport.UpdateLayout(report.Code, layoutData)
            Else
                PutFileData = dbhReport.UpdateLayoutAndDesc(report.Code, layoutData, report.Description)
            End If


            If _session.AppSettings.AuditTrail.Enabled Then
                If bImport Then
                    _session.AddNewRecordToLog(_session.UIText.GetuniversalText("ReportLayoutImport", "Report Layout, Import"), report.Filename, "", _
                            _session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", "", "", "")
                Else
                    _session.AddNewRecordToLog(_session.UIText.GetuniversalText("ReportLayout", "Report Layout"), report.Filename, "", _
                       _session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", "", "", "")
                End If

            End If
        Catch ex As Exception
            Throw New ValleRo.BxErrorMessageException(ex.Message, report.Filename)
        End Try

    End Function

    ''' <summary>
    ''' Lookup by name and type code; failures are rethrown with the report name attached for the
    ''' client's message.
    ''' </summary>
    Public Function GetReportCode(ByVal reportName As String, ByVal reportTypeCode As Integer) As Integer Implements ValleRo.IReportLayoutServices.GetReportCode
        Try
            Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)

            Return dbhReport.GetReportCodeByName(reportName, reportTypeCode)
        Catch ex As Exception
            Throw New ValleRo.BxErrorMessageException(ex.Message, reportName)
        End Try
    End Function

    ''' <summary>
    ''' The new row is created from the type code, file name, description and layout text, and
    ''' logged as Created with an import or ordinary label.
    ''' </summary>
    Public Function InsertReport(ByVal bImport As Boolean, ByVal report As ValleRo.BxData.ReportItem, ByVal reportTypeCode As Integer, ByVal layoutData As String) As Boolean Implements ValleRo.IReportLayoutServices.InsertReport
        Try
            Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)
            InsertReport = dbhReport.InsertReport(reportTypeCode, report.Filename, report.Description, layoutData)
            If _session.AppSettings.AuditTrail.Enabled Then
                If bImport Then
                    _session.AddNewRecordToLog(_session.UIText.GetuniversalText("ReportLayoutImport", "Report Layout, Import"), report.Filename, "", _
                       _session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "")
                Else
                    _session.AddNewRecordToLog(_session.UIText.GetuniversalText("ReportLayout", "Report Layout"), report.Filename, "", _
                       _session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "")
                End If
            End If

        Catch ex As Exception
            Throw New ValleRo.BxErrorMessageException(ex.Message, report.Filename)
        End Try
    End Function


    ''' <summary>
    ''' Deletes by report code; the audit entry uses the file name from the passed item, not a value
    ''' read back from the database.
    ''' </summary>
    Public Function DeleteReport(ByVal report As ValleRo.BxData.ReportItem) As Boolean Implements ValleRo.IReportLayoutServices.DeleteReport
        Try

            Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)
            DeleteReport = dbhReport.DeleteReport(report.Code)
            If _session.AppSettings.AuditTrail.Enabled Then _
                _session.AddNewRecordToLog(_session.UIText.GetuniversalText("ReportLayout", "Report Layout"), report.Filename, "", _
                   _session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", "", "", "")

        Catch ex As Exception
            Throw New ValleRo.BxErrorMessageException(ex.Message, report.Filename)
        End Try
    End Function


    ''' <summary>
    ''' The old name is read only when auditing is on, and before the rename, since afterwards the
    ''' database would return the new name. Old and new names fill the last two log fields; with
    ''' auditing off the old name stays empty and is never used.
    ''' </summary>
    Public Function RenameReport(ByVal report As ValleRo.BxData.ReportItem) As Boolean Implements ValleRo.IReportLayoutServices.RenameReport
        Try
            Dim dbhReport As New FensaVik.DbhReport(_session, _session.UIText)
            Dim sOldReportName As String = ""


            If _session.AppSettings.AuditTrail.Enabled Then
                sOldReportName = dbhReport.GetReportName(report.Code)
            End If
            RenameReport = dbhReport.RenameReport(report.Code, report.Filename, report.Description)
            If _session.AppSettings.AuditTrail.Enabled Then _
                _session.AddNewRecordToLog(_session.UIText.GetuniversalText("ReportLayout", "Report Layout"), report.Filename, "", _
                   _session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", "", sOldReportName, report.Filename)

        Catch ex As Exception
            Throw New ValleRo.BxErrorMessageException(ex.Message, report.Filename)
        End Try
    End Function

    ''' <summary>
    ''' Longer lease than a license session: 14 minutes initially, 60 s for sponsors to answer, and
    ''' each call extends the lease to at least 100 s.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Dim lease As System.Runtime.Remoting.Lifetime.ILease = _
      CType(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)
        If lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
            lease.InitialLeaseTime = TimeSpan.FromMinutes(14)
            lease.SponsorshipTimeout = TimeSpan.FromSeconds(60)
            lease.RenewOnCallTime = TimeSpan.FromSeconds(100)
        End If
        Return lease
    End Function
End Class
