' Extends the Windows Forms label so the auto-positioning layout can place it and a field can use
' it as that field's label. It takes part in the previous/next chain and in the owner link. Unlike
' the field controls, it holds no partners of its own, and its next-field slot has no
' single-successor guard. It also shows a border for a selected state and, in UI edit mode, a
' border on hover.
Imports System.ComponentModel

Public Class Label
    Inherits System.Windows.Forms.Label
    Implements ILabel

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
                ' Skipping the call when the previous field already points here avoids the
                ' run-time NotSupportedException from guarded BxNextField setters when the same
                ' field is assigned again.
                If Not _BxPreviousField.BxNextField Is Me Then _BxPreviousField.BxNextField = Me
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
            ' Unlike in the field controls, any number of reassignments are accepted here, at run
            ' time too.
            _BxNextField = Value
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
                    Ctrl.BxParallelField = Nothing
                ElseIf Not _BxParallelParentField.BxLabelField Is Nothing AndAlso _BxParallelParentField.BxLabelField Is Me Then
                    Dim Ctrl As ICtrl = _BxParallelParentField
                    _BxParallelParentField = Nothing
                    Ctrl.BxLabelField = Nothing
                End If
            End If

            _BxParallelParentField = Value

            ' A Label is an ILabel, so the first branch is taken and the owner's BxLabelField
            ' receives this label.
            If TypeOf Me Is ILabel AndAlso Not Value Is Nothing Then
                _BxParallelParentField.BxLabelField = DirectCast(Me, ILabel)
            ElseIf TypeOf Me Is ICtrl AndAlso Not Value Is Nothing Then
                _BxParallelParentField.BxParallelField = DirectCast(Me, ICtrl)
            End If
        End Set
    End Property

#End Region

#Region "Public iLabel specific methods"

  Private haveSelectedLook As Boolean
  Friend Sub SetSelectedLook() Implements ILabel.SetSelectedLook
    ' The flag makes repeated calls do nothing. Until SetNormalLook runs, it also stops the hover
    ' handlers below from changing the border.
    If haveSelectedLook Then Exit Sub
    Me.BorderStyle = BorderStyle.Fixed3D
    haveSelectedLook = True
  End Sub

  Friend Sub SetNormalLook() Implements ILabel.SetNormalLook
    Me.BorderStyle = BorderStyle.None
    haveSelectedLook = False
  End Sub

#End Region

#Region "Event handlers for handling UI editing"

  Private _UIEditMode As Boolean
  Friend Property UIEditMode As Boolean
    Get
      Return _UIEditMode
    End Get
    Set(ByVal value As Boolean)
      _UIEditMode = value
    End Set
  End Property

  Protected Overrides Sub OnMouseEnter(e As EventArgs)
    MyBase.OnMouseEnter(e)
    ' Hovering shows a single border only in UI edit mode and only when the selected 3D border is
    ' not showing. Leaving restores no border under the same conditions.
    If _UIEditMode And Not haveSelectedLook Then Me.BorderStyle = BorderStyle.FixedSingle
  End Sub

  Protected Overrides Sub OnMouseLeave(e As EventArgs)
    MyBase.OnMouseLeave(e)
    If _UIEditMode And Not haveSelectedLook Then Me.BorderStyle = BorderStyle.None
  End Sub

#End Region

End Class
