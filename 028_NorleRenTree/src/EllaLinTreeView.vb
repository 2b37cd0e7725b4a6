' A Windows Forms tree view that fills itself from an ITreeDataSource and loads deeper levels
' lazily. A rebuild clears the tree, reads the root level with GetNodes(Nothing) and recurses
' through AddChildNodes up to BxInitialLevels. Deeper nodes get a placeholder DummyNode, so they
' show an expand glyph, and OnBeforeExpand later swaps the placeholder for real children.
' MoreNodesNode entries mark paged results, and clicking one fetches the next page through
' GetMoreNodes. Selection, double-click and focus loss are forwarded to an optional ITreeHandler,
' and CarrierNode walks its subtree to hand objects of a given type to a delegate.
Option Strict On
Imports ValleRo
Imports System.ComponentModel
Imports TalbedexLang


Partial Public Class EllaLinTreeView : Inherits System.Windows.Forms.TreeView
  Implements ValleRo.IDataAwareClientControl

  ''' <summary>
  ''' Every load method reads from this source; while it is Nothing, BxUpdateFromSource returns
  ''' without touching the nodes.
  ''' </summary>
  Private m_BxTreeSource As ITreeDataSource
  ''' <summary>
  ''' Depth counter for the AddChildNodes recursion, raised on entry and lowered on exit. A rebuild
  ''' starts it at 1 for roots, and a page load starts it at 2 because paged nodes sit under a
  ''' top-level node.
  ''' </summary>
  Private nLevel As Integer
  ''' <summary>
  ''' True only while a rebuild or page load runs; while set, AddChildNodes stops loading past
  ''' BxInitialLevels and inserts placeholders instead. Once it is false, later loads go straight
  ''' down to BxMaxLevels.
  ''' </summary>
  Private bLimitToInitialLevels As Boolean
  ''' <summary>
  ''' Placeholder child that gives a node an expand glyph, so expanding it raises BeforeExpand; it
  ''' is replaced as soon as that node's data is loaded.
  ''' </summary>
  Friend Class DummyNode : Inherits TreeNode
    Public Sub New()
      MyBase.New("Bug: Should never be visible!")
    End Sub
  End Class
  ''' <summary>
  ''' Values below 1 are stored as 1. With 1, AddChildNodes sees level 2 &gt; 1 for the roots'
  ''' children, so only the roots are loaded and each gets a placeholder.
  ''' </summary>
  <Description("The amount of levels of nodes in tree view retrieved first time control is shown.")> _
  Public Property BxInitialLevels() As Integer
    Get
      Return _BxInitialLevels
    End Get
    Set(ByVal Value As Integer)
      If Value < 1 Then
        _BxInitialLevels = 1
      Else
        _BxInitialLevels = Value
      End If
    End Set
  End Property
  ''' <summary>
  ''' No clamping; AddChildNodes compares this to nLevel, and ExpandNextLevelChildNodes compares it
  ''' to the node's depth from BxCountLevelForNode.
  ''' </summary>
  <Description("The maximum amount of levels of nodes in tree view ever retrieved. Value 0 means unlimited.")> _
  Public Property BxMaxLevels() As Integer
    Get
      Return _BxMaxLevels
    End Get
    Set(ByVal Value As Integer)
      _BxMaxLevels = Value
    End Set
  End Property
  Public Sub New()
    MyBase.New()
    ' Needed for the ToolTipText that CarrierNode copies from ITip objects to be shown.
    ShowNodeToolTips = True
  End Sub

  Public Property BxTreeSource() As ITreeDataSource
    Get
      Return m_BxTreeSource
    End Get
    Set(ByVal Value As ITreeDataSource)
      ' Setting the source only registers this control with it and loads nothing; the tree fills
      ' on BxUpdateFromSource or ForceUpdate. The value must also implement IDataAware, or the
      ' cast below throws InvalidCastException.
      m_BxTreeSource = Value
      If Not m_BxTreeSource Is Nothing Then
        CType(m_BxTreeSource, IDataAware).RegisterClient(Me)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Set between Nodes.Clear and EndUpdate of a rebuild; ForceUpdate ignores calls while it is set,
  ''' and OnAfterSelect does not notify the handler.
  ''' </summary>
  Private bUpdatingFlag As Boolean
  Private _BxInitialLevels As Integer
  Private _BxMaxLevels As Integer
  ''' <summary>
  ''' When False, mouse and keyboard selection and every collapse are cancelled in the Before*
  ''' overrides.
  ''' </summary>
  Private _BxSelectEnabled As Boolean = True
  Private _BxShowTreeViewItemCount As Boolean = False
  Public Property BxSelectEnabled() As Boolean
    Get
      Return _BxSelectEnabled
    End Get
    Set(ByVal Value As Boolean)
      _BxSelectEnabled = Value
    End Set
  End Property
  Public Property BxSelectedObject() As ValleRo.RenleRo.Base
    Get
      If SelectedNode Is Nothing Then
        Return Nothing
      Else
        Return CType(SelectedNode, CarrierNode).RenleRo
      End If
    End Get
    Set(ByVal Value As ValleRo.RenleRo.Base)
      If Value Is Nothing Then
        SelectedNode = Nothing
        Return
      End If
      ' The search loads placeholder levels on its way down; if no node carries an equal object,
      ' the selection stays as it was.
      RecursiveSelectHelper(Value, Nodes)
    End Set
  End Property
  Public Property BxShowTreeViewItemCount() As Boolean
    Get
      Return _BxShowTreeViewItemCount
    End Get
    Set(ByVal Value As Boolean)
      _BxShowTreeViewItemCount = Value
    End Set
  End Property
  ''' <summary>
  ''' Depth-first search that returns True as soon as a node whose RenleRo equals the target is
  ''' selected. On meeting a placeholder, it loads the parent's children with BxExpandDataForNode,
  ''' which clears the collection being enumerated, searches the new children and then leaves the
  ''' loop.
  ''' </summary>
  Private Function RecursiveSelectHelper(ByVal renleRo As ValleRo.RenleRo.Base, ByVal nodes As TreeNodeCollection) As Boolean
    Dim n As Object
    For Each n In nodes
      If TypeOf (n) Is DummyNode Then
        Dim tn As TreeNode
        tn = CType(n, DummyNode).Parent
        If TypeOf (tn) Is CarrierNode Then
          CType(tn, CarrierNode).BxExpandDataForNode()
          If RecursiveSelectHelper(renleRo, tn.Nodes) Then
            Return True
          Else
            Exit For
          End If
        Else
          Exit For
        End If
      End If
      ' Matching uses the carried object's Equals, not node identity; a MoreNodesNode is a
      ' CarrierNode, so its carried object is compared as well.
      If CType(n, CarrierNode).RenleRo.Equals(renleRo) Then
        Me.SelectedNode = CType(n, CarrierNode)
        Return True
      ElseIf Not CType(n, CarrierNode).Nodes Is Nothing Then
        If RecursiveSelectHelper(renleRo, CType(n, CarrierNode).Nodes) Then
          Return True
        End If
      End If
    Next
    Return False
  End Function
  Public Property BxSelectedCarrierNode() As CarrierNode
    Get
      If SelectedNode Is Nothing Then
        Return Nothing
      Else
        Return CType(SelectedNode, CarrierNode)
      End If
    End Get
    Set(ByVal Value As CarrierNode)
      SelectedNode = Value
    End Set
  End Property
  Private _BxTreeHandler As ITreeHandler
  Public Property BxTreeHandler() As ITreeHandler
    Get
      Return _BxTreeHandler
    End Get
    Set(ByVal Value As ITreeHandler)
      _BxTreeHandler = Value
    End Set
  End Property
  ' Only forcing an update if no update is already in progress.
  Private Sub ForceUpdate() Implements IDataAwareClientControl.ForceUpdate
    If Not Me.IsDisposed Then
      If Not Me.bUpdatingFlag Then
        ' The source may call from another thread, so the call is marshalled to the UI thread;
        ' Invoke blocks until the rebuild has finished. This path always preserves the selection.
        If Me.InvokeRequired Then
          Me.Invoke(New MethodInvoker(AddressOf BxUpdateFromSourceAndPreserveSelection))
        Else
          Me.BxUpdateFromSourceAndPreserveSelection()
        End If
      End If
    End If
  End Sub
  Public Overrides Function InitializeLifetimeService() As Object
    ' Returning Nothing gives a remoting lease that never expires, so a remote source can keep
    ' calling ForceUpdate.
    Return Nothing
  End Function
  Private Sub BxUpdateFromSourceAndPreserveSelection()
    Me.BxUpdateFromSource(True)
  End Sub

  Public Sub BxUpdateFromSource()
    ' Without preservation, nothing is reselected after the rebuild, because Nodes.Clear drops the
    ' selection.
    Me.BxUpdateFromSource(False)
  End Sub

  Public Sub BxUpdateFromSource(ByVal preserveSelection As Boolean)
    If m_BxTreeSource Is Nothing Then Return

    ' The path is taken before Nodes.Clear, leaf first, because clearing discards these node
    ' instances. It is matched again later by RenleRo equality, not by reference.
    Dim selectionPath As ArrayList = Nothing
    If preserveSelection Then
      selectionPath = New ArrayList
      Dim actNode As CarrierNode = CType(Me.SelectedNode, CarrierNode)
      While Not actNode Is Nothing
        selectionPath.Add(actNode)
        actNode = CType(actNode.Parent, CarrierNode)
      End While
    End If

    Try
      Me.BeginUpdate()
      bUpdatingFlag = True
      Me.Nodes.Clear()
      ' Rebuilds start at level 1 with the initial-level limit on, so a root's children enter
      ' AddChildNodes as level 2.
      Me.bLimitToInitialLevels = True
      Me.nLevel = 1

      ' Passing Nothing asks the source for the top level.
      Dim base() As ValleRo.RenleRo.Base = m_BxTreeSource.GetNodes(Nothing)

      If Not base Is Nothing Then
        Dim b As ValleRo.RenleRo.Base
        For Each b In base
          Dim carrNod As CarrierNode
          carrNod = New CarrierNode(b)
          Me.Nodes.Add(carrNod)
          'Creates "Spinner" black nodes if MaxLevel is higher than InitialLevel
          Me.AddChildNodes(carrNod)
        Next

        ' The count is shown only on the first root, and its text is kept in rootNodeText so later
        ' page loads can rewrite the caption without the old suffix.
        If Me.BxShowTreeViewItemCount AndAlso base.Length > 0 Then

          Me.rootNodeText = base(0).ToString

          ' Last node shows MoreNodesNode, hence no number change.
          If TypeOf (Me.Nodes.Item(0).LastNode) Is MoreNodesNode Then
            ' A trailing paging node is not an item; with 11 children and the last one a
            ' MoreNodesNode, the caption ends in "(10)".
            Me.nodeCount = Me.Nodes.Item(0).Nodes.Count - 1
          Else
            Me.nodeCount = Me.Nodes.Item(0).Nodes.Count
          End If

          Me.Nodes.Item(0).Text = Me.rootNodeText & " (" & CStr(Me.nodeCount) & ")"

        End If

        ' The limit is lifted before Expand, and the root is expanded only when its first child is
        ' already real data rather than a placeholder.
        Me.bLimitToInitialLevels = False
        If Me.Nodes.Count > 0 AndAlso Me.Nodes.Item(0).Nodes.Count > 0 AndAlso Not TypeOf Me.Nodes.Item(0).Nodes.Item(0) Is DummyNode Then
          Me.Nodes.Item(0).Expand()
        End If
      End If
    Catch myException As Exception
      Throw (myException)
    Finally
      ' EndUpdate and the flag reset run before the selection is restored, so restoring the
      ' selection goes through OnAfterSelect with the flag clear and reaches the handler.
      Me.EndUpdate()
      bUpdatingFlag = False

      If Not selectionPath Is Nothing AndAlso selectionPath.Count > 0 Then
        RebuildSelectionPath(selectionPath)
      End If
    End Try
  End Sub

  Private nodeCount As Integer
  Private rootNodeText As String

  ''' <summary>
  ''' Clears every child of the parent, not just the paging node, so the array returned by
  ''' GetMoreNodes is all that remains under it. New nodes count as level 2 for the initial-level
  ''' limit.
  ''' </summary>
  Private Sub AddMoreNodes(ByVal nodParent As TreeNode, ByVal lastNodeIndex As Integer)
    nodParent.Nodes.Clear()
    Dim base() As ValleRo.RenleRo.Base = m_BxTreeSource.GetMoreNodes(lastNodeIndex)

    Try
      Me.Cursor = Cursors.WaitCursor
      Me.BeginUpdate()

      Me.nLevel = 2
      Me.bLimitToInitialLevels = True

      Dim b As ValleRo.RenleRo.Base
      For Each b In base
        If TypeOf b Is ValleRo.RenleRo.MoreNodesExists Then
          Dim carrNod As New MoreNodesNode(CType(b, ValleRo.RenleRo.MoreNodesExists))
          nodParent.Nodes.Add(carrNod)
          carrNod.NodeFont = New Font(Me.Font, FontStyle.Underline)
        Else
          Dim carrNod As New CarrierNode(b)
          nodParent.Nodes.Add(carrNod)
          'Creates "Spinner" black nodes if MaxLevel is higher than InitialLevel
          Me.AddChildNodes(carrNod)
        End If
      Next

      ' The caption update always targets the first root, whatever node the page was added under.
      If Me.BxShowTreeViewItemCount Then
        ' Last node shows MoreNodesNode, hence no number change.
        If TypeOf (Me.Nodes.Item(0).LastNode) Is MoreNodesNode Then
          Me.Nodes.Item(0).Text = Me.rootNodeText & " (" & CStr(Me.Nodes.Item(0).Nodes.Count - 1) & ")"
        Else
          Me.Nodes.Item(0).Text = Me.rootNodeText & " (" & CStr(Me.Nodes.Item(0).Nodes.Count) & ")"
        End If
      End If
    Finally
      Me.bLimitToInitialLevels = False
      Me.EndUpdate()
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' The saved path is leaf first, so it is walked from the end to start at the roots. At each
  ''' step, the new node equal by RenleRo is expanded, its next level is loaded and the search moves
  ''' into its children. An entry that no longer exists is skipped and the next one is sought in the
  ''' same collection. For a path [C, B, A] where C is gone, B ends up selected; if nothing matches,
  ''' the first root is selected.
  ''' </summary>
  Private Sub RebuildSelectionPath(ByVal selectionPath As ArrayList)
    Dim backwardsIndex As Integer
    Dim c As CarrierNode
    Dim lastFound As CarrierNode = Nothing
    Dim searchNodeCollection As TreeNodeCollection = Me.Nodes
    For backwardsIndex = selectionPath.Count - 1 To 0 Step -1
      c = CType(selectionPath.Item(backwardsIndex), CarrierNode)
      Dim prnt As CarrierNode
      For Each prnt In searchNodeCollection
        If prnt.Equals(c) Then
          prnt.Expand()
          lastFound = prnt
          ' Expand may already have loaded this level through OnBeforeExpand; a repeat call
          ' changes nothing, since it only acts on placeholder children.
          Me.ExpandNextLevelChildNodes(prnt)
          searchNodeCollection = prnt.Nodes
          Exit For
        End If
      Next
    Next
    If lastFound Is Nothing AndAlso Me.Nodes.Count > 0 AndAlso Not Me.Nodes.Item(0) Is Nothing Then
      Me.SelectedNode = Me.Nodes.Item(0)
    Else
      Me.SelectedNode = lastFound
    End If
  End Sub

  ''' <summary>
  ''' Roots count as level 1, so a grandchild of a root returns 3; passing Nothing throws.
  ''' </summary>
  Public Function BxCountLevelForNode(ByVal nodeToCountFrom As TreeNode) As Integer
    Dim thisCount As Integer = 1
    Dim actNode As TreeNode = nodeToCountFrom
    While Not actNode.Parent Is Nothing
      thisCount = thisCount + 1
      actNode = actNode.Parent
    End While
    Return thisCount
  End Function

  'Performs data retrieval from the data source when tree is expanded
  Protected Overrides Sub OnBeforeExpand(ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
    ' Children are loaded before the base raises BeforeExpand, so listeners already see the real
    ' nodes.
    ExpandNextLevelChildNodes(CType(e.Node, CarrierNode))

    MyBase.OnBeforeExpand(e)
  End Sub
  Protected Overrides Sub OnBeforeCollapse(ByVal e As TreeViewCancelEventArgs)
    MyBase.OnBeforeCollapse(e)
    ' The base event runs first, and this assignment then overrides any Cancel a BeforeCollapse
    ' listener set.
    e.Cancel = Not Me._BxSelectEnabled
  End Sub
  Protected Overrides Sub OnBeforeSelect(ByVal e As TreeViewCancelEventArgs)
    MyBase.OnBeforeSelect(e)
    ' Only user actions are blocked; code that sets SelectedNode, or selection caused by expand or
    ' collapse, still goes through.
    e.Cancel = Not Me._BxSelectEnabled And (e.Action = TreeViewAction.ByMouse Or _
         e.Action = TreeViewAction.ByKeyboard)
  End Sub
  Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
    MyBase.OnAfterSelect(e)
    ' No handler call during a rebuild; an ApplicationException thrown by the handler is
    ' swallowed, and focus is taken in every case.
    If Not bUpdatingFlag Then
      If Not _BxTreeHandler Is Nothing Then
        Try
          If Not TypeOf e.Node Is DummyNode Then
            _BxTreeHandler.ObjectSelected(CType(e.Node, CarrierNode))
          End If
        Catch myAppExc As ApplicationException
        End Try
      End If
    End If
    Me.Focus()
  End Sub
  Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
    MyBase.OnDoubleClick(e)
    If Not _BxTreeHandler Is Nothing Then
      ' With no selection, the handler receives Nothing.
      _BxTreeHandler.ObjectDoubleClick(CType(Me.SelectedNode, CarrierNode))
    End If
  End Sub
  Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
    MyBase.OnLostFocus(e)
    If Not _BxTreeHandler Is Nothing Then
      If TypeOf Me.SelectedNode Is CarrierNode Then
        _BxTreeHandler.ObjectLostFocus(CType(Me.SelectedNode, CarrierNode))
      Else
        _BxTreeHandler.ObjectLostFocus(Nothing)
      End If
    End If
  End Sub

  Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
    MyBase.OnGotFocus(e)
  End Sub

  Protected Overrides Sub OnClick(ByVal e As EventArgs)
    MyBase.OnClick(e)
    If TypeOf Me.SelectedNode Is MoreNodesNode Then
      Dim nodMore As TreeNode = Me.SelectedNode
      ' The paging node carries the index the next page resumes from.
      Me.AddMoreNodes(Me.SelectedNode.Parent, CType(nodMore, MoreNodesNode).LastNodeIndex)
      Me.Nodes.Remove(nodMore)
    End If
  End Sub
  ''' <summary>
  ''' Eager recursive loader. With BxInitialLevels 2 and BxMaxLevels 0 during a rebuild, a root's
  ''' children enter at level 2 and are fetched. Their own calls reach level 3, which is above 2, so
  ''' each gets only a placeholder. Past BxMaxLevels, neither branch runs and the node stays a leaf.
  ''' </summary>
  Friend Sub AddChildNodes(ByVal rootNode As CarrierNode)
    Me.nLevel += 1
    ' Does not expand data "behind the scenes" based on initial- and maxLevelSettings!!!
    If Me.bLimitToInitialLevels And Me.nLevel > Me._BxInitialLevels _
       And (Me.nLevel <= Me._BxMaxLevels Or BxMaxLevels = 0) Then
      rootNode.Nodes.Add(New DummyNode)
    ElseIf Me.nLevel <= Me._BxMaxLevels Or Me._BxMaxLevels = 0 Then
      Dim base() As ValleRo.RenleRo.Base = m_BxTreeSource.GetNodes(rootNode.RenleRo)
      If Not base Is Nothing Then
        Dim b As ValleRo.RenleRo.Base
        For Each b In base
          If TypeOf b Is ValleRo.RenleRo.MoreNodesExists Then
            Dim carrNod As New MoreNodesNode(CType(b, ValleRo.RenleRo.MoreNodesExists))
            rootNode.Nodes.Add(carrNod)
            carrNod.NodeFont = New Font(Me.Font, FontStyle.Underline)
          Else
            Dim carrNod As New CarrierNode(b)
            rootNode.Nodes.Add(carrNod)
            'Recursive call of itself to create nodes in the next level
            Me.AddChildNodes(carrNod)
          End If
        Next
      End If
    End If
    ' Restores the counter so the next sibling is judged at the same depth.
    Me.nLevel -= 1
  End Sub
  ''' <summary>
  ''' Acts only on placeholder children. It removes the placeholder, fetches exactly one level and
  ''' gives each new child a placeholder unless its object is an INiceTreeNode reporting
  ''' MayHaveChildren False. Returns True when the source returned an array. With BxMaxLevels 3, a
  ''' node at depth 3 still passes the check and loads its children.
  ''' </summary>
  Private Function ExpandNextLevelChildNodes(ByVal rootNode As CarrierNode) As Boolean
    Dim withNodes As Boolean

    If Me._BxMaxLevels = 0 OrElse BxCountLevelForNode(rootNode) <= Me._BxMaxLevels Then

      ' The loop looks for a DummyNode with empty parameters that is inserted by this
      ' object so that too visual "Spinner" node appears
      ' by adding a DummyNode expand succeeds in calling the BeforeExpand event 
      Dim nod As TreeNode
      For Each nod In rootNode.Nodes
        If TypeOf nod Is DummyNode Then

          rootNode.Nodes.Remove(nod)
          Dim base() As ValleRo.RenleRo.Base = m_BxTreeSource.GetNodes(rootNode.RenleRo)

          If Not base Is Nothing Then

            withNodes = True

            Dim renleRo As ValleRo.RenleRo.Base
            For Each renleRo In base
              If TypeOf renleRo Is ValleRo.RenleRo.MoreNodesExists Then
                Dim moreNod As New MoreNodesNode(CType(renleRo, ValleRo.RenleRo.MoreNodesExists))
                rootNode.Nodes.Add(moreNod)
                moreNod.NodeFont = New Font(Me.Font, FontStyle.Underline)
                ' Paging nodes get no placeholder; they are leaves that load on click.
                Continue For
              End If
              Dim carrNod As New CarrierNode(renleRo)
              Dim niceNod As ValleRo.RenleRo.INiceTreeNode
              niceNod = TryCast(renleRo, ValleRo.RenleRo.INiceTreeNode)
              If Not niceNod Is Nothing Then
                If niceNod.MayHaveChildren Then
                  carrNod.Nodes.Add(New DummyNode)
                End If
              Else
                carrNod.Nodes.Add(New DummyNode)
              End If
              rootNode.Nodes.Add(carrNod)
            Next
          End If
        End If
      Next
    End If

    Return withNodes
  End Function
End Class
''' <summary>
''' A tree node that carries one RenleRo. The constructor calls ToString on it, so the object must not
''' be Nothing.
''' </summary>
Public Class CarrierNode : Inherits TreeNode
  Private _RenleRo As ValleRo.RenleRo.Base
  ''' <summary>
  ''' ImageIndex, ForeColor and ToolTipText are taken from whichever of IFace, IColor and ITip the
  ''' object implements; Color.FromArgb reads IColor.Color as a 32-bit ARGB value.
  ''' </summary>
  Public Sub New(ByVal baseObj As ValleRo.RenleRo.Base)
    MyBase.New(baseObj.ToString)
    _RenleRo = baseObj
    Dim icoNod As ValleRo.RenleRo.IFace
    icoNod = TryCast(baseObj, ValleRo.RenleRo.IFace)
    If Not icoNod Is Nothing Then
      Me.ImageIndex = icoNod.ImageIndex
      Me.SelectedImageIndex = Me.ImageIndex
    End If
    Dim colNod As ValleRo.RenleRo.IColor
    colNod = TryCast(baseObj, ValleRo.RenleRo.IColor)
    If Not colNod Is Nothing Then
      Me.ForeColor = Color.FromArgb(colNod.Color)
    End If

    Dim tipNod As ValleRo.RenleRo.ITip
    tipNod = TryCast(baseObj, ValleRo.RenleRo.ITip)
    If Not tipNod Is Nothing Then
      Me.ToolTipText = tipNod.Tip
    End If
  End Sub
  Public ReadOnly Property RenleRo() As ValleRo.RenleRo.Base
    Get
      Return _RenleRo
    End Get
  End Property
  ''' <summary>
  ''' Only the carried RenleRo is compared, so nodes built in different refreshes compare equal.
  ''' </summary>
  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not TypeOf (obj) Is CarrierNode Then Return False
    If Not CType(obj, CarrierNode).RenleRo.Equals(_RenleRo) Then
      Return False
    End If
    Return True
  End Function
  Public Sub BxExpandDataForNode()
    ' Data is loaded only while the first child is still a placeholder, so repeated calls do not
    ' fetch again. The node must belong to a EllaLinTreeView.
    If Nodes.Count > 0 AndAlso TypeOf Nodes(0) Is EllaLinTreeView.DummyNode Then
      Nodes.Clear()
      ' With the initial-level limit off, AddChildNodes loads this node's whole subtree down to
      ' BxMaxLevels. The depth it checks comes from the current value of nLevel, not from this
      ' node's position in the tree.
      CType(Me.TreeView, EllaLinTreeView).AddChildNodes(Me)
    End If
  End Sub

  '-----------------------------------------------------------
  ' Public methods
  '-----------------------------------------------------------
  Public Sub BxHandleNodesByDelegate(ByVal typeToHandle As Type, ByVal bxAddObject As BxHandleNodeDelegate)
    BxHandleNodesByDelegate(typeToHandle, bxAddObject, False, False, Nothing)
  End Sub
  Public Sub BxHandleNodesByDelegate(ByVal typeToHandle As Type, ByVal bxAddObject As BxHandleNodeDelegate, ByVal fExpandData As Boolean)
    BxHandleNodesByDelegate(typeToHandle, bxAddObject, fExpandData, False, Nothing)
  End Sub
  Public Sub BxHandleNodesByDelegate(ByVal typeToHandle As Type, ByVal bxAddObject As BxHandleNodeDelegate, ByVal fExpandData As Boolean, ByVal omitUnderType As Type)
    BxHandleNodesByDelegate(typeToHandle, bxAddObject, fExpandData, False, omitUnderType)
  End Sub
  Public Sub BxHandleNodesByDelegate(ByVal typeToHandle As Type, ByVal bxAddObject As BxHandleNodeDelegate, ByVal fExpandData As Boolean, ByVal skipInactive As Boolean, ByVal omitUnderType As Type)
    ' All overloads end here; their defaults are no data expansion, no inactive prompts and no
    ' omitted parent type.
    RecursiveHandleNodesByDelegate(Me, typeToHandle, bxAddObject, fExpandData, skipInactive, omitUnderType)
  End Sub

  '-----------------------------------------------------------
  ' Private methods
  '-----------------------------------------------------------
  Private Sub RecursiveHandleNodesByDelegate(ByVal carrierObj As CarrierNode, ByVal typeToHandle As Type, ByVal bxAddObject As BxHandleNodeDelegate, ByVal fExpandData As Boolean, ByVal skipInactive As Boolean, ByVal omitUnderType As Type)
    ' When skipInactive is set, an inactive node, or one under an inactive CarrierNode parent,
    ' asks the user. No drops this branch, and Yes clears the flag so the subtree below is not
    ' asked again. Texts come from LangMan, with the English strings as fallbacks.
    If skipInactive Then
      Dim inactivePrompt As String = LangMan.GetDialogText("dragdrop_inactive_item", "Selected Item is not active, do you want to use it anyway?")
      Dim itemCaption As String = LangMan.GetDialogText("dragdrop_item", "Item: ")
      If Not carrierObj.RenleRo.IsActive Then
        If MessageBox.Show(inactivePrompt, itemCaption & carrierObj.RenleRo.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
          Exit Sub
        End If
        skipInactive = False
      End If
      If Not carrierObj.Parent Is Nothing AndAlso TypeOf carrierObj.Parent Is CarrierNode AndAlso Not carrierObj.RenleRo Is Nothing AndAlso Not CType(carrierObj.Parent, CarrierNode).RenleRo.IsActive Then
        If MessageBox.Show(inactivePrompt, itemCaption & carrierObj.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
          Exit Sub
        End If
        skipInactive = False
      End If
    End If
    If fExpandData Then
      ' Data is loaded before the type test so the recursion below finds real children rather than
      ' a placeholder.
      carrierObj.BxExpandDataForNode()
    End If
    ' Only class derivation or the exact type counts, so interfaces never match. A matching node
    ' is handed over and its children are not visited; with typeToHandle set to Base, only the
    ' start node is reached.
    If carrierObj.RenleRo.GetType.IsSubclassOf(typeToHandle) Or carrierObj.RenleRo.GetType = typeToHandle Then
      If Not omitUnderType Is Nothing Then
        ' With omitUnderType set, a match is passed on only if its parent is a CarrierNode whose
        ' RenleRo is not exactly that type. A matching root is therefore skipped.
        If Not carrierObj.Parent Is Nothing AndAlso TypeOf carrierObj.Parent Is CarrierNode AndAlso Not CType(carrierObj.Parent, CarrierNode).RenleRo.GetType = omitUnderType Then
          bxAddObject(carrierObj.RenleRo)
        End If
      Else
        bxAddObject(carrierObj.RenleRo)
      End If
    Else
      Dim nod As TreeNode
      For Each nod In carrierObj.Nodes
        ' Placeholders are skipped, while paging nodes are visited as ordinary CarrierNodes.
        If TypeOf nod Is CarrierNode Then
          RecursiveHandleNodesByDelegate(CType(nod, CarrierNode), typeToHandle, bxAddObject, fExpandData, skipInactive, omitUnderType)
        End If
      Next
    End If
  End Sub

End Class
''' <summary>
''' Paging marker that stores LastReturnedIndex for the GetMoreNodes call made when it is clicked;
''' the tree gives it an underlined font, and its constructor sets the HotTrack colour.
''' </summary>
Public Class MoreNodesNode : Inherits CarrierNode
  Private _LastNodeIndex As Integer
  Public Sub New(ByVal moreNodes As ValleRo.RenleRo.MoreNodesExists)
    MyBase.New(moreNodes)
    Me.ImageIndex = moreNodes.ImageIndex
    Me.SelectedImageIndex = moreNodes.ImageIndex
    _LastNodeIndex = moreNodes.LastReturnedIndex
    Me.ForeColor = SystemColors.HotTrack
  End Sub
  Public Property LastNodeIndex() As Integer
    Get
      Return _LastNodeIndex
    End Get
    Set(ByVal Value As Integer)
      _LastNodeIndex = Value
    End Set
  End Property
End Class
''' <summary>
''' Called once for each object that RecursiveHandleNodesByDelegate matches.
''' </summary>
Public Delegate Sub BxHandleNodeDelegate(ByVal renleRo As ValleRo.RenleRo.Base)
''' <summary>
''' Callbacks the tree makes on selection, double-click and focus loss; each gets the affected
''' CarrierNode or Nothing.
''' </summary>
Public Interface ITreeHandler
  Sub ObjectSelected(ByVal carrierNode As CarrierNode)
  Sub ObjectDoubleClick(ByVal carrierNode As CarrierNode)
  Sub ObjectLostFocus(ByVal carrierNode As CarrierNode)
  Sub ObjectGotFocus(ByVal carrierNode As CarrierNode)
End Interface
