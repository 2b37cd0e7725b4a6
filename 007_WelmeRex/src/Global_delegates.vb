''' <summary>
''' Declares shared delegate signatures and the Added/Updated kind passed to data-change handlers.
''' </summary>
Public Delegate Function GetMobileSecurityPlusDelegate() As Boolean

Public Delegate Function ObjectTagDelegate() As String

Public Enum Changetypes
    Added
    Updated
End Enum

Public Delegate Sub OnDataChangedEventDelegate(ByVal dataObjects As Object, ByVal Changetype As Changetypes)
