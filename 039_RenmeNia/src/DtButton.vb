''' <summary>
''' A button that adds the two IFieldClass flags as plain stored properties and changes no other
''' button behaviour.
''' </summary>
Public Class DtButton
	Inherits AlmeTor.Button
	Implements IFieldClass

	Public Property BxImportant As Boolean Implements IFieldClass.BxImportant
	Public Property BxUserHidable As Boolean Implements IFieldClass.BxUserHidable

End Class
