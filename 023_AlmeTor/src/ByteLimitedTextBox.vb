' Extends the ExtControls byte-limited text box with links that the auto-positioning layout uses.
' BxPreviousField and BxNextField chain each field to a single successor. BxParallelField,
' BxLabelField and BxParallelParentField form a two-way pairing, and each setter keeps it
' symmetric by calling the partner's opposite setter. The overrides copy Visible to the label, and
' copy Top to the label and the parallel field during designer edits or while an
' AutoPosControlBase parent rebuilds its layout.
Imports System.ComponentModel

Public Class ByteLimitedTextBox
    Inherits ExtControls.ByteLimitedTextBox
    Implements ICtrl

#Region "Public properties"
    Private _bxPreviousField As IAutoPos
    <Description("The field previous to this field in the user interface. The location is set automatically in relation to this field. If previous field is unvisible, this control automatically takes it's place.")>
    Public Property BxPreviousField As IAutoPos Implements IAutoPos.BxPreviousField
        Get
            Return _bxPreviousField
        End Get
        Set(value As IAutoPos)
            _bxPreviousField = value
            If Not _bxPreviousField Is Nothing Then
                ' Outside the designer this throws NotSupportedException when the previous field
                ' already has a next field, so one field can precede only one control.
                _bxPreviousField.BxNextField = Me
                If DesignMode Then AutoPosControlBase.CalculateCordinates(Me, _bxPreviousField)
            End If
        End Set
    End Property

    Private _bxNextField As IAutoPos
    Friend Property BxNextField As IAutoPos Implements IAutoPos.BxNextField
        Get
            Return _bxNextField
        End Get
        Set(Value As IAutoPos)
            ' Outside design mode the stored value can be written only once: after it is set, any
            ' further assignment throws, including Nothing. The designer may overwrite it.
            If Not DesignMode And Not _bxNextField Is Nothing Then Throw New NotSupportedException("To many next fields for control. The problem is that you have several fields pointing to this field as previous field. Remove all but one of these references.")
            _bxNextField = Value
        End Set
    End Property

    Private _bxParallelField As ICtrl
    <Browsable(True), Description("Parallel field whose y-cordinates need to be keept up-to-date with this control.")>
    Public Property BxParallelField As ICtrl Implements ICtrl.BxParallelField
        Get
            Return _bxParallelField
        End Get
        Set(Value As ICtrl)
            ' This early exit ends the mutual calls, because the partner's BxParallelParentField
            ' setter calls back here with the value already stored.
            If Value Is Me Or Value Is _bxParallelField Then
                Exit Property
            End If

            If Not _bxParallelField Is Nothing Then
                ' The link is cleared here before the old partner is told, so the partner's setter
                ' finds no reference back to this control and does not call in again.
                Dim Ctrl As ICtrl = _bxParallelField
                _bxParallelField = Nothing
                Ctrl.BxParallelParentField = Nothing
            End If

            _bxParallelField = Value

            ' Example: A.BxParallelField = B stores B, then B.BxParallelParentField = A stores A
            ' and calls A.BxParallelField = B, which stops at the guard above. The type test
            ' always holds because the class implements ICtrl.
            If Not _bxParallelField Is Nothing AndAlso TypeOf Me Is ICtrl Then
                _bxParallelField.BxParallelParentField = Me
            End If
        End Set
    End Property

    Private _bxLabelField As ILabel
    <Browsable(True), Description("Label field whose y-cordinates need to be keept up-to-date with this control. If visibility changed of main field, changes are also mirrored to label field.")>
    Public Property BxLabelField As ILabel Implements ICtrl.BxLabelField
        Get
            Return _bxLabelField
        End Get
        Set(Value As ILabel)
            If Value Is Me Or Value Is _bxLabelField Then
                Exit Property
            End If

            If Not _bxLabelField Is Nothing Then
                Dim Ctrl As ILabel = _bxLabelField
                _bxLabelField = Nothing
                Ctrl.BxParallelParentField = Nothing
            End If

            _bxLabelField = Value

            If Not _bxLabelField Is Nothing AndAlso TypeOf Me Is ICtrl Then
                _bxLabelField.BxParallelParentField = Me
            End If
        End Set
    End Property

    Private _bxParallelParentField As ICtrl
    <Browsable(True), Description("Parallel field who is owner of this control.")>
    Public Property BxParallelParentField As ICtrl Implements IAutoPos.BxParallelParentField
        Get
            Return _bxParallelParentField
        End Get
        Set(Value As ICtrl)
            If Value Is _bxParallelParentField Or Value Is Me Then Exit Property

            If Not _bxParallelParentField Is Nothing Then
                ' The old owner's slot, parallel or label, is cleared only if it still holds this
                ' control. Nulling the local field first makes the owner's callback stop at the
                ' guard above.
                If Not _bxParallelParentField.BxParallelField Is Nothing AndAlso _bxParallelParentField.BxParallelField Is Me Then
                    Dim Ctrl As ICtrl = _bxParallelParentField
                    _bxParallelParentField = Nothing
                    Ctrl.BxParallelField = Nothing
                ElseIf Not _bxParallelParentField.BxLabelField Is Nothing AndAlso _bxParallelParentField.BxLabelField Is Me Then
                    Dim Ctrl As ICtrl = _bxParallelParentField
                    _bxParallelParentField = Nothing
                    Ctrl.BxLabelField = Nothing
                End If
            End If

            _bxParallelParentField = Value

            If TypeOf Me Is ILabel AndAlso Not Value Is Nothing Then
                _bxParallelParentField.BxLabelField = Me
            ElseIf TypeOf Me Is ICtrl AndAlso Not Value Is Nothing Then
                _bxParallelParentField.BxParallelField = Me
            End If
        End Set
    End Property

#End Region

#Region "Eventhandlers for keeping parallel fields up-to-date."

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' Visibility is mirrored to the label before the base raises VisibleChanged. The label
        ' must be a Control, or the cast throws.
        If Not _bxLabelField Is Nothing Then CType(_bxLabelField, Control).Visible = Visible
        MyBase.OnVisibleChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(e As EventArgs)
        MyBase.OnLocationChanged(e)
        ' Outside the designer, Top is copied only while an AutoPosControlBase parent reports
        ' IsRecreatingLayout. Ordinary moves leave the partners in place.
        If DesignMode Or (Not Parent Is Nothing AndAlso TypeOf Parent Is AutoPosControlBase AndAlso CType(Parent, AutoPosControlBase).IsRecreatingLayout) Then
            If Not _bxLabelField Is Nothing Then CType(_bxLabelField, Control).Top = Top
            If Not _bxParallelField Is Nothing Then CType(_bxParallelField, Control).Top = Top
        End If
    End Sub

#End Region

End Class
