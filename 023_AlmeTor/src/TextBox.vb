Imports System.Windows.Forms, System.ComponentModel
Public Class TextBox : Inherits System.Windows.Forms.TextBox : Implements ICtrl

   ''' <summary>
   ''' The field previous to this field in the user interface. The location is set automatically in relation to this field. If previous field is unvisible, this control automatically takes it's place.
   ''' </summary>
   Private _BxPreviousField As IAutoPos
   <Description("The field previous to this field in the user interface. The location is set automatically in relation to this field. If previous field is unvisible, this control automatically takes it's place.")> _
   Public Property BxPreviousField() As IAutoPos Implements IAutoPos.BxPreviousField
      Get
         Return _BxPreviousField
      End Get
      Set(ByVal Value As IAutoPos)
         _BxPreviousField = Value

         If _BxPreviousField IsNot Nothing Then
            ' Only a TextBox previous field gets the back-link. Other IAutoPos types are not told
            ' about this control.
            Dim previousTextBox As TextBox = TryCast(_BxPreviousField, TextBox)
            If previousTextBox IsNot Nothing Then
               previousTextBox.BxNextField = Me
            End If

            ' Coordinates are recalculated only in the designer. At run time this setter leaves
            ' the location alone.
            If DesignMode Then
               ' When changing the field whose order would be before this field, make sure that new ordinates are calculated.
               AutoPosControlBase.CalculateCordinates(Me, CType(_BxPreviousField, Control))
            End If
         End If
      End Set
   End Property

   ''' <summary>
   ''' The field whose previous field is this field
   ''' </summary>
   Friend Property BxNextField() As IAutoPos Implements IAutoPos.BxNextField
      Get
         Return _BxNextField
      End Get
      Set(ByVal Value As IAutoPos)
            ' Outside the designer a field can have only one next field, so any second assignment
            ' throws, even Nothing or the same control again.
            If Not DesignMode And _BxNextField IsNot Nothing Then ' Do not throw when designing (for example if drag and drop field).
                Throw New NotSupportedException("To many next fields for control. The problem is that you have several fields pointing to this field as previous field. Remove all but one of these references.")
            End If

            _BxNextField = Value
      End Set
   End Property

   Private _BxNextField As IAutoPos

    <Browsable(True), Description("Parallel field whose y-cordinates need to be keept up-to-date with this control.")> _
    Public Property BxParallelField() As ICtrl Implements ICtrl.BxParallelField
        Get
            Return _BxParallelField
        End Get
        Set(ByVal value As ICtrl)
            ' Returning when the value is unchanged ends the mutual calls, because the new field's
            ' BxParallelParentField setter assigns this property back to Me.
            If value Is Me OrElse value Is _BxParallelField Then Exit Property
            If _BxParallelField IsNot Nothing Then
                ' The reference is cleared before the old field is detached, so its setter no
                ' longer finds Me here and does not call back into this property.
                With _BxParallelField
                    _BxParallelField = Nothing
                    .BxParallelParentField = Nothing
                End With
            End If
            _BxParallelField = value
            If _BxParallelField IsNot Nothing AndAlso TypeOf Me Is ICtrl Then 'TypeOf Me Is ICtrl could always be gotten from design time
                _BxParallelField.BxParallelParentField = Me
            End If
        End Set
    End Property
    Private _BxParallelField As ICtrl

    <Browsable(True), Description("Label field whose y-cordinates need to be keept up-to-date with this control. If visibility changed of main field, changes are also mirrored to label field.")> _
    Public Property BxLabelField() As ILabel Implements ICtrl.BxLabelField
        Get
            Return _BxLabelField
        End Get
        Set(ByVal value As ILabel)
            ' The same guard and detach order as BxParallelField, paired with the label's
            ' BxParallelParentField.
            If value Is Me OrElse value Is _BxLabelField Then Exit Property
            If _BxLabelField IsNot Nothing Then
                With _BxLabelField
                    _BxLabelField = Nothing
                    .BxParallelParentField = Nothing
                End With
            End If
            _BxLabelField = value
            If _BxLabelField IsNot Nothing AndAlso TypeOf Me Is ICtrl Then _BxLabelField.BxParallelParentField = Me
        End Set
    End Property
    Private _BxLabelField As ILabel

    <Browsable(True), Description("Parallel field who is owner of this control.")> _
    Public Property BxParallelParentField() As ICtrl Implements IAutoPos.BxParallelParentField
        Get
            Return _BxParallelParentField
        End Get
        Set(ByVal value As ICtrl)
            If value Is _BxParallelParentField Or value Is Me Then Exit Property 'Nothing since only one parent Is allowed And we've already set that.
            ' Detach from the old parent first, clearing our reference before its setter runs so
            ' it does not recurse back here.
            If _BxParallelParentField IsNot Nothing Then
               If _BxParallelParentField.BxParallelField Is Me Then
                  With _BxParallelParentField
                     _BxParallelParentField = Nothing
                     .BxParallelField = Nothing
                  End With
               ElseIf _BxParallelParentField.BxLabelField Is Me Then
                  With _BxParallelParentField
                     _BxParallelParentField = Nothing
                     .BxLabelField = Nothing
                  End With
               End If

            End If
            _BxParallelParentField = value
            ' A label registers as the parent's label field and stops, so it is never also set as
            ' the parallel field.
            If TypeOf Me Is ILabel AndAlso value IsNot Nothing Then : _BxParallelParentField.BxLabelField = CType(CObj(Me), ILabel) : Exit Property : End If
            If TypeOf Me Is ICtrl AndAlso value IsNot Nothing Then _BxParallelParentField.BxParallelField = Me 'TypeOf Me Is ICtrl could always be gotten from design time
        End Set
    End Property
    Private _BxParallelParentField As ICtrl

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        ' The label follows before VisibleChanged is raised, so handlers already see it matching.
        If _BxLabelField IsNot Nothing Then : CType(_BxLabelField, Control).Visible = Visible : End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
        MyBase.OnLocationChanged(e)
        ' AndAlso binds tighter than Or, so the sync runs in the designer, or at run time only
        ' while an AutoPosControlBase parent is recreating its layout.
        If DesignMode Or Parent IsNot Nothing AndAlso TypeOf Parent Is AutoPosControlBase AndAlso CType(Parent, AutoPosControlBase).IsRecreatingLayout Then 'If control is copied then use design layout to create a correct cloned layout.
            If _BxLabelField IsNot Nothing Then : CType(_BxLabelField, Control).Top = Top : End If
            If _BxParallelField IsNot Nothing Then : CType(_BxParallelField, Control).Top = Top : End If
        End If
    End Sub
End Class
