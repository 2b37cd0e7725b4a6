''' <summary>
''' Signature for handlers given one Boolean, the new locked state.
''' </summary>
Public Delegate Sub UIEditLockChangedEventDelegate(ByVal locked As Boolean)
