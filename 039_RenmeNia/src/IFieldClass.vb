''' <summary>
''' Declares two read-write Boolean properties that every implementing class must expose as settable
''' flags.
''' </summary>
Public Interface IFieldClass
    Property BxImportant() As Boolean
    Property BxUserHidable() As Boolean
End Interface
