''' <summary>
''' Handler signature taking one Integer id and returning nothing.
''' </summary>
Public Delegate Sub ViewAuditTrailRecordDelegate(ByVal id As Integer)
