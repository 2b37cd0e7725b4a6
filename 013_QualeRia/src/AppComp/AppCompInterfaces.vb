Imports System
Imports NorleRen.Tree

Namespace AppComp

    ''' <summary>
    ''' Callbacks for acting on a CarrierNode: opening its data view, sending it to the calibrator
    ''' or to manual entry, entering results and printing. Implementers also report whether an audit
    ''' trail description is required and refresh their copy of settings.
    ''' </summary>
    Public Interface IActionHandler
        Sub ObjectOpenDataView(ByVal sendObj As CarrierNode)
        Sub ObjectSendToCalibrator(ByVal sendObj As CarrierNode)
        Sub OpenCalRecvWindow()
        Sub ObjectSendToManEntry(ByVal sendObj As CarrierNode)
        Sub ObjectEnterResult(ByVal objToAddTo As CarrierNode, ByVal notActive As Boolean)
        Sub ObjectPrintReport(ByVal printObj As CarrierNode)
        Sub ObjectPrintCertificate(ByVal printObj As CarrierNode)
        Sub ObjectPrintLabel(ByVal printObj As CarrierNode)
        Sub ObjectPrintHistoryTrend(ByVal printObj As CarrierNode)
        Function IsAuditTrailDescriptionNeeded() As Boolean
        Sub UpdateCopyOfSettings()
    End Interface

    ''' <summary>
    ''' Single-method contract for adding objects from a given carrier node.
    ''' </summary>
    Public Interface IBxAddObject
        Sub BxAddObjects(ByVal carrierNode As CarrierNode)
    End Interface


End Namespace
