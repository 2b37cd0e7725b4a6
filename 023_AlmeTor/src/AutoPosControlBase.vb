Imports System.ComponentModel
Imports System.Collections.Generic

''' <summary>
''' Container for auto-positioned fields. BxReCreateLayout places each field below its previous
''' field, keeping the gap of the design layout; a field whose previous field is hidden takes its
''' place. The container is itself a field of an enclosing container.
''' </summary>
Public Class AutoPosControlBase
    Inherits System.Windows.Forms.UserControl
    Implements ICtrl

    ''' <summary>Vertical space the designer leaves between a field and its previous field.</summary>
    Friend Const FieldSpacing As Integer = 4

    ''' <summary>
    ''' Places a field right below its previous field, at the same left edge as before.
    ''' </summary>
    Friend Shared Sub CalculateCordinates(ByVal ctrl As Control, ByVal previousField As Control)
        ' Without a previous field the control keeps its Top. Example: a previous field at Top 10
        ' with Height 20 gives Top 10 + 20 + 4 = 34. Left is never changed.
        If previousField Is Nothing Then Exit Sub
        ctrl.Top = previousField.Top + previousField.Height + FieldSpacing
    End Sub

    ''' <summary>
    ''' Set only while BxReCreateLayout moves fields. Child fields read it in OnLocationChanged to
    ''' decide whether their label and parallel field move along with them.
    ''' </summary>
    Private _IsRecreatingLayout As Boolean
    <Browsable(False)>
    Public ReadOnly Property IsRecreatingLayout As Boolean
        Get
            Return _IsRecreatingLayout
        End Get
    End Property

    ''' <summary>
    ''' Bounds of each child as first seen by BxReCreateLayout. Gaps between fields are measured
    ''' from these, so later moves do not change the gaps.
    ''' </summary>
    Private _designBounds As Dictionary(Of Control, Rectangle)
    ''' <summary>
    ''' Set when a layout was asked for while the container was hidden or had no handle;
    ''' OnVisibleChanged runs the layout once the container is visible.
    ''' </summary>
    Private _layoutPending As Boolean

    ''' <summary>
    ''' Moves every field after its previous visible field. Call it after changing the visibility
    ''' of fields; while the container is hidden the work waits until it is shown.
    ''' </summary>
    Public Overridable Sub BxReCreateLayout()
        ' Bounds are recorded before the visibility check, so they are captured even while the
        ' container is hidden. ContainsKey keeps the first recorded bounds, and a child added
        ' later is recorded with its bounds at the next call.
        If _designBounds Is Nothing Then _designBounds = New Dictionary(Of Control, Rectangle)
        For Each c As Control In Controls
            If Not _designBounds.ContainsKey(c) Then _designBounds.Add(c, c.Bounds)
        Next
        If Not Visible Then
            _layoutPending = True
            Exit Sub
        End If
        _layoutPending = False
        ' The Finally resets the flag even when placing throws; otherwise children would go on
        ' moving their labels on every later move.
        _IsRecreatingLayout = True
        Try
            ' The set keeps a field from being placed twice, once in Controls order and once when
            ' it is reached as another field's previous field.
            Dim placed As New HashSet(Of Control)
            For Each c As Control In Controls
                PlaceField(c, placed)
            Next
        Finally
            _IsRecreatingLayout = False
        End Try
    End Sub

    ''' <summary>
    ''' Asks for BxReCreateLayout once the pending messages are handled, or when the container is
    ''' shown.
    ''' </summary>
    Public Sub BxSignalReCreateLayout()
        ' BeginInvoke needs a window handle. Without one the request is only marked pending, and
        ' it runs when the container becomes visible. Each call that has a handle queues its own
        ' layout.
        If IsHandleCreated Then
            BeginInvoke(New MethodInvoker(AddressOf BxReCreateLayout))
        Else
            _layoutPending = True
        End If
    End Sub

    ''' <summary>True when this container is itself a field of an enclosing container.</summary>
    Protected Function IsAutoPosSubView() As Boolean
        Return TypeOf Parent Is AutoPosControlBase
    End Function

    Private Sub PlaceField(ByVal ctrl As Control, ByVal placed As HashSet(Of Control))
        ' Add returns False for a field already placed, which also ends the recursion on a chain
        ' that loops back on itself. Controls that are not IAutoPos keep their position.
        If Not placed.Add(ctrl) OrElse Not TypeOf ctrl Is IAutoPos Then Exit Sub
        Dim previous As Control = TryCast(DirectCast(ctrl, IAutoPos).BxPreviousField, Control)
        ' Only a previous field inside this container with recorded bounds can serve as an anchor;
        ' otherwise the field stays where it is.
        If previous Is Nothing OrElse previous.Parent IsNot Me OrElse Not _designBounds.ContainsKey(previous) Then Exit Sub
        ' The previous field is placed first, so its Top is final when this field is measured from
        ' it.
        PlaceField(previous, placed)
        If previous.Visible Then
            ' The design gap is kept. Example: recorded previous Bottom 40 and this Top 44 give a
            ' gap of 4, so if the previous field now ends at 70, this field moves to Top 74.
            ctrl.Top = previous.Bottom + (_designBounds(ctrl).Top - _designBounds(previous).Bottom)
        Else
            ' A hidden previous field gives up its place. Because it was placed first, the Top
            ' taken over already reflects fields hidden further up the chain.
            ctrl.Top = previous.Top
        End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        ' The label follows the container's visibility, and it does so before the base handler
        ' raises VisibleChanged.
        If Not _BxLabelField Is Nothing Then CType(_BxLabelField, Control).Visible = Visible
        MyBase.OnVisibleChanged(e)
        ' A layout deferred while the container was hidden runs here, after the base handler.
        If Visible AndAlso _layoutPending Then BxReCreateLayout()
    End Sub

    Protected Overrides Sub OnLocationChanged(ByVal e As EventArgs)
        MyBase.OnLocationChanged(e)
        ' Label and parallel field follow this container's Top only in the designer or during the
        ' enclosing container's layout pass. Moves at other times leave them where they are.
        If DesignMode Or (Not Parent Is Nothing AndAlso TypeOf Parent Is AutoPosControlBase AndAlso CType(Parent, AutoPosControlBase).IsRecreatingLayout) Then
            If Not _BxLabelField Is Nothing Then CType(_BxLabelField, Control).Top = Top
            If Not _BxParallelField Is Nothing Then CType(_BxParallelField, Control).Top = Top
        End If
    End Sub

    Private _BxPreviousField As IAutoPos
    <Description("The field previous to this field in the user interface. The location is set automatically in relation to this field. If previous field is unvisible, this control automatically takes it's place.")>
    Public Property BxPreviousField As IAutoPos Implements IAutoPos.BxPreviousField
        Get
            Return _BxPreviousField
        End Get
        Set(value As IAutoPos)
            ' Setting a previous field also registers this field as its next field. Assigning
            ' Nothing leaves the old previous field's next field unchanged.
            _BxPreviousField = value
            If Not _BxPreviousField Is Nothing Then
                _BxPreviousField.BxNextField = Me
                ' In the designer the field is snapped below the previous field at once; at run
                ' time BxReCreateLayout places it.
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
            ' Outside the designer a field accepts only one next field. The check looks at the
            ' stored value only, so even assigning the same field again throws.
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
            ' Returning on self or on the current value ends the two-way calls between this setter
            ' and BxParallelParentField.
            If Value Is Me Or Value Is _BxParallelField Then Exit Property
            If Not _BxParallelField Is Nothing Then
                Dim Ctrl As ICtrl = _BxParallelField
                ' The field is cleared before the old partner is told. That makes the partner's
                ' check that it is still this field's parallel field fail, so it does not call
                ' back.
                _BxParallelField = Nothing
                Ctrl.BxParallelParentField = Nothing
            End If
            _BxParallelField = Value
            ' The partner's BxParallelParentField setter assigns this property again with the same
            ' value, and the first check ends that.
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
                ' The old label is unlinked before the new label is given this container as its
                ' owner.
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
                ' The old owner is cleared only if it still points here, so a change that the
                ' owner itself is making is not undone.
                If Ctrl.BxParallelField Is Me Then Ctrl.BxParallelField = Nothing
            End If
            _BxParallelParentField = Value
            ' The new owner's BxParallelField setter detaches any field it held before and calls
            ' back here with the same owner; the first check stops that call.
            If Not Value Is Nothing Then _BxParallelParentField.BxParallelField = Me
        End Set
    End Property

End Class
