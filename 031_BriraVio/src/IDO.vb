''' <summary>
''' The permission codes of BrideLia.ActionCodes under the names the client's handlers use.
''' </summary>
Friend Enum IDO
    CalibrationExecute = BrideLia.ActionCodes.MANUAL_CALIBRATION_DATA_ENTRY
    CalibrationConfiguration_DateTime = BrideLia.ActionCodes.MANUALENTRY_DATETIME_EDIT
    CalibratorCommunicationSend = BrideLia.ActionCodes.SEND_TO_CALIBRATOR
    CalibratorCommunicationReceive = BrideLia.ActionCodes.RECEIVE_FROM_CALIBRATOR
    MenuViewSets = BrideLia.ActionCodes.SET_MAINTAIN
    ''' <summary>Updating a work order's to-do/done state and its actual start and end dates.</summary>
    WoUpdate_Others_ToDoDone_ActualStartEndDates = BrideLia.ActionCodes.WORKORDER_COMPLETE
    CertPrint = BrideLia.ActionCodes.PRINTING_CALIBRATION_CERTIFICATE
    PrintHistory = BrideLia.ActionCodes.PRINTING_HISTORY_TREND
    ReportDesign = BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN
    ReportXML_WRITE = BrideLia.ActionCodes.DOCUMENT_LAYOUT_IMPORT_EXPORT
    AuditTrailView = BrideLia.ActionCodes.AUDIT_TRAIL_VIEW
    AuditTrailWrite = BrideLia.ActionCodes.AUDIT_TRAIL_EDIT
End Enum
