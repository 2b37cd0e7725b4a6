' Adds auto-positioning links to the standard Windows Forms date picker, using the same pattern as
' the other field controls. BxPreviousField builds a single-successor chain by writing this
' control into the previous field's BxNextField. A symmetric owner–partner relation links this
' control to one parallel field and one label. Visibility changes are passed to the label, and
' vertical moves are passed to both partners when the designer or a rebuilding AutoPosControlBase
' parent moves this control.
Imports System.ComponentModel

Public Class DateTimePicker
    Inherits System.Windows.Forms.DateTimePicker
    Implements ICtrl

#Region "Public properties"
    Private _BxPreviousField As IAutoPos
    <Description("The field previous to this field in the user interface. The location is set automatically in relation to this field. If previous field is unvisible, this control automatically takes it's place.")>
    Public Property BxPreviousField As IAutoPos Implements IAutoPos.BxPreviousField
        Get
            Return _BxPreviousField
        End Get
        Set(value As IAutoPos)
            _BxPreviousField = value
            If Not _BxPreviousField Is Nothing Then
                _BxPreviousField.BxNextField = Me
                ' The new link is passed to AutoPosControlBase.CalculateCordinates only while the
                ' control is hosted in the designer. At run time, setting it changes no
                ' coordinates here.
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
            ' A second control that names this one as its previous field reaches this line and
            ' fails at run time. The designer allows the overwrite.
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
            ' Pairing with itself is refused, and setting the current partner again does nothing.
            ' This is the condition that stops the two setters from calling each other forever.
            If Value Is Me Or Value Is _BxParallelField Then
                Exit Property
            End If

            If Not _BxParallelField Is Nothing Then
                Dim Ctrl As ICtrl = _BxParallelField
                _BxParallelField = Nothing
                ' The detached partner's BxParallelParentField setter checks whether this control
                ' still points at it. Because this field is already Nothing, the partner simply
                ' clears its owner.
                Ctrl.BxParallelParentField = Nothing
            End If

            _BxParallelField = Value

            If Not _BxParallelField Is Nothing AndAlso TypeOf Me Is ICtrl Then
                _BxParallelField.BxParallelParentField = Me
            End If
        End Set
    End Property

    Private _BxLabelField As ILabel
    <Browsable(True), Description("Label field whose y-cordinates need to be keept up-to-date with this control. If visibility changed of main field, changes are also mirrored to label field.")>
    Public Property BxLabelField As ILabel Implements ICtrl.BxLabelField
        Get
            Return _BxLabelField
        End Get
        Set(Value As ILabel)
            ' Works like BxParallelField but for the label slot: the old label is unhooked, then
            ' the new label is told that this control is its owner.
            If Value Is Me Or Value Is _BxLabelField Then
                Exit Property
            End If

            If Not _BxLabelField Is Nothing Then
                Dim Ctrl As ILabel = _BxLabelField
                _BxLabelField = Nothing
                Ctrl.BxParallelParentField = Nothing
            End If

            _BxLabelField = Value

            If Not _BxLabelField Is Nothing AndAlso TypeOf Me Is ICtrl Then
                _BxLabelField.BxParallelParentField = Me
            End If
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
                If Not _BxParallelParentField.BxParallelField Is Nothing AndAlso _BxParallelParentField.BxParallelField Is Me Then
                    Dim Ctrl As ICtrl = _BxParallelParentField
                    _BxParallelParentField = Nothing
                    ' Trace: if owner P holds this control as its parallel field,
                    ' P.BxParallelField = Nothing runs P's setter. That setter calls back here
                    ' with Nothing and exits, because the local field is already Nothing.
                    Ctrl.BxParallelField = Nothing
                ElseIf Not _BxParallelParentField.BxLabelField Is Nothing AndAlso _BxParallelParentField.BxLabelField Is Me Then
                    Dim Ctrl As ICtrl = _BxParallelParentField
                    _BxParallelParentField = Nothing
                    Ctrl.BxLabelField = Nothing
                End If
            End If

            _BxParallelParentField = Value

            ' The branch taken depends on which interfaces this instance implements. The owner's
            ' setter then calls back and stops, because the value already matches.
            If TypeOf Me Is ILabel AndAlso Not Value Is Nothing Then
                _BxParallelParentField.BxLabelField = Me
            ElseIf TypeOf Me Is ICtrl AndAlso Not Value Is Nothing Then
                _BxParallelParentField.BxParallelField = Me
            End If
        End Set
    End Property

#End Region

#Region "Eventhandlers for keeping parallel fields up-to-date."

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' The label's Visible is copied before the base call, so VisibleChanged handlers already
        ' see the label updated.
        If Not _BxLabelField Is Nothing Then CType(_BxLabelField, Control).Visible = Visible
        MyBase.OnVisibleChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(e As EventArgs)
        MyBase.OnLocationChanged(e)
        ' Both partners are aligned to this control's Top. If either is not a Control, the cast
        ' throws InvalidCastException.
        If DesignMode Or (Not Parent Is Nothing AndAlso TypeOf Parent Is AutoPosControlBase AndAlso CType(Parent, AutoPosControlBase).IsRecreatingLayout) Then
            If Not _BxLabelField Is Nothing Then CType(_BxLabelField, Control).Top = Top
            If Not _BxParallelField Is Nothing Then CType(_BxParallelField, Control).Top = Top
        End If
    End Sub

#End Region

End Class
