' Contract for data controls: table and field binding, getting and setting the value, clearing,
' editability and maximum length.
Option Strict On
Public Delegate Function ExternalValidatorDelegate(tableDatas As TableDataCollection, isSubView As Boolean) As Boolean

Public Interface IDtControl
    Sub BxClear()
    Property BxTableId() As String
    Property BxFieldId() As String
    Sub BxSetData(ByVal value As Object)
    Function BxGetData() As Object
    Property BxEditable() As Boolean

    Sub BxSetMaxLength(ByVal maxLength As Integer)
End Interface
