''' <summary>
''' Fields placed automatically after a previous field, optionally owned by a parallel field.
''' </summary>
Public Interface IAutoPos
   Property BxPreviousField() As IAutoPos
   Property BxParallelParentField() As ICtrl 'Parallel field who is owner of this control.
   Property BxNextField() As IAutoPos 'Field whose previous field is this control.
End Interface

Public Interface ICtrl : Inherits IAutoPos
   Property BxLabelField() As ILabel
   Property BxParallelField() As ICtrl 'Parallel field whose y-cordinates need to be keept up-to-date with this control.
End Interface

''' <summary>
''' Caption linked to a field. It only switches between selected and normal looks.
''' </summary>
Public Interface ILabel : Inherits IAutoPos
    Sub SetSelectedLook()
    Sub SetNormalLook()
End Interface
