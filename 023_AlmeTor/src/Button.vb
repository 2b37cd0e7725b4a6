Imports System.ComponentModel

''' <summary>
''' Button that takes part in automatic layout. It follows one previous field and owns at most
''' one parallel field and one label, whose Top it keeps in step.
''' </summary>
Public Class Button
    Inherits System.Windows.Forms.Button
    Implements ICtrl

    ''' <summary>
    ''' Field this button is placed below; the enclosing AutoPosControlBase reads it in its layout
    ''' pass to compute Top.
    ''' </summary>
    Private _BxPreviousField As IAutoPos
    <Description("The field previous to this field in the user interface. The location is set automatically in relation to this field. If previous field is unvisible, this control automatically takes it's place.")>
    Public Property BxPreviousField As IAutoPos Implements IAutoPos.BxPreviousField
        Get
            Return _BxPreviousField
        End Get
        Set(value As IAutoPos)
            ' The value is stored first, and then this button is registered as the previous
            ' field's next field. Outside the designer that throws when the previous field already
            ' has a next field, so two fields cannot share one previous field.
            _BxPreviousField = value
            If Not _BxPreviousField Is Nothing Then
                _BxPreviousField.BxNextField = Me
                ' Top is computed at once only in the designer, as previous Top + Height + 4; at
                ' run time the container's layout pass sets it.
                If DesignMode Then AutoPosControlBase.CalculateCordinates(Me, _BxPreviousField)
            End If
        End Set
    End Property

    Private _BxNextField As IAutoPos
    Friend Property BxNextField As IAutoPos Implements IAutoPos.BxNextField
        Get
            Return _BxNextField
        End Get
        Set(Value As IAutoPos)
            ' Only the stored value is checked, so outside the designer even reassigning the same
            ' next field throws.
            If Not DesignMode And Not _BxNextField Is Nothing Then Throw New NotSupportedException("To many next fields for control. The problem is that you have several fields pointing to this field as previous field. Remove all but one of these references.")
            _BxNextField = Value
        End Set
    End Property

    Private _BxParallelField As ICtrl
    <Browsable(True), Description("Parallel field whose y-cordinates need to be keept up-to-date with this control.")>
    Public Property BxParallelField As ICtrl Implements ICtrl.BxParallelField
        Get
            Return _BxParallelField
        End Get
        Set(Value As ICtrl)
            ' Returning on self or on the current value keeps the paired setters from calling each
            ' other without end.
            If Value Is Me Or Value Is _BxParallelField Then Exit Property
            If Not _BxParallelField Is Nothing Then
                Dim Ctrl As ICtrl = _BxParallelField
                ' The field is cleared before the old partner is told, so the partner finds it is
                ' no longer this button's parallel field and does not call back.
                _BxParallelField = Nothing
                Ctrl.BxParallelParentField = Nothing
            End If
            _BxParallelField = Value
            ' The partner's BxParallelParentField setter assigns this property again with the same
            ' value, and the first check ends it.
            If Not _BxParallelField Is Nothing Then _BxParallelField.BxParallelParentField = Me
        End Set
    End Property

    Private _BxLabelField As ILabel
    <Browsable(True), Description("Label field whose y-cordinates need to be keept up-to-date with this control. If visibility changed of main field, changes are also mirrored to label field.")>
    Public Property BxLabelField As ILabel Implements ICtrl.BxLabelField
        Get
            Return _BxLabelField
        End Get
        Set(Value As ILabel)
            If Value Is Me Or Value Is _BxLabelField Then Exit Property
            If Not _BxLabelField Is Nothing Then
                Dim Ctrl As ILabel = _BxLabelField
                ' The old label is unlinked before the new label gets this button as its owner.
                _BxLabelField = Nothing
                Ctrl.BxParallelParentField = Nothing
            End If
            _BxLabelField = Value
            If Not _BxLabelField Is Nothing Then _BxLabelField.BxParallelParentField = Me
        End Set
    End Property

    Private _BxParallelParentField As ICtrl
    <Browsable(True), Description("Parallel field who is owner of this control.")>
    Public Property BxParallelParentField As ICtrl Implements IAutoPos.BxParallelParentField
        Get
            Return _BxParallelParentField
        End Get
        Set(Value As ICtrl)
            If Value Is _BxParallelParentField Or Value Is Me Then Exit Property
            If Not _BxParallelParentField Is Nothing Then
                Dim Ctrl As ICtrl = _BxParallelParentField
                _BxParallelParentField = Nothing
                ' The old owner is touched only if it still points here, so a reassignment started
                ' from the owner's side is left alone.
                If Ctrl.BxParallelField Is Me Then Ctrl.BxParallelField = Nothing
            End If
            _BxParallelParentField = Value
            ' Linking the new owner runs its BxParallelField setter, which detaches its earlier
            ' field and calls back here with the same owner.
            If Not Value Is Nothing Then _BxParallelParentField.BxParallelField = Me
        End Set
    End Property

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' The label mirrors this button's visibility. Layout is not redone here; the container's
        ' BxReCreateLayout has to be called for the freed space to be taken.
        If Not _BxLabelField Is Nothing Then CType(_BxLabelField, Control).Visible = Visible
        MyBase.OnVisibleChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(e As EventArgs)
        MyBase.OnLocationChanged(e)
        ' Label and parallel field follow Top only in the designer or during the parent
        ' container's layout pass.
        If DesignMode Or (Not Parent Is Nothing AndAlso TypeOf Parent Is AutoPosControlBase AndAlso CType(Parent, AutoPosControlBase).IsRecreatingLayout) Then
            If Not _BxLabelField Is Nothing Then CType(_BxLabelField, Control).Top = Top
            If Not _BxParallelField Is Nothing Then CType(_BxParallelField, Control).Top = Top
        End If
    End Sub

End Class
