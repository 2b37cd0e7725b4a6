''' <summary>
''' Implementers supply one method that receives the Windows Forms control passed in as selected.
''' </summary>
Public Interface IUIEditHandler
    Sub BxOnSelect(ByVal selectedControl As System.Windows.Forms.Control)
End Interface
