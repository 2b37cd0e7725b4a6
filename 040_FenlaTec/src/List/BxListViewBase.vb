' A ListView whose rows are CarrierItems, each wrapping one Base object, so rows can be selected
' and read back by object, and hovering a row shows the object's ITip text. BxObjectListView adds
' objects one at a time or as a range and rejects an object already present by throwing
' BxObjectExistsExeption. It also offers a right-click menu to remove the selected rows or clear
' the list. Matching throughout relies on Base.Equals of the carried objects.
' BxSelectItemByRenleRo and BxGetSelectedItems type their loop variable as CarrierItem, so the
' list is expected to hold only CarrierItems.
Imports System.ComponentModel
Imports ValleRo.RenleRo

Namespace List
Public Class BxListViewBase
    Inherits ListView

    ''' <summary>
    ''' One tooltip serves the whole list; OnMouseMove swaps its text as the pointer moves between
    ''' rows.
    ''' </summary>
    Private WithEvents ttipList As System.Windows.Forms.ToolTip

    Public Sub New()

        'List Tooltip
        ttipList = New System.Windows.Forms.ToolTip
        ' Wait 500 ms before the tip appears.
        ttipList.InitialDelay = 500
        ttipList.Active = True

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If ttipList IsNot Nothing Then ttipList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Methods "
    Public Sub BxSelectItemByRenleRo(ByVal renleRo As ValleRo.RenleRo.Base)
        ' Only the first row whose object equals the argument is marked selected; nothing happens
        ' if none matches.
        For Each carrier As CarrierItem In Items
            If carrier.RenleRo.Equals(renleRo) Then
                carrier.Selected = True
                Exit For
            End If
        Next
    End Sub

    Public Function BxGetSelectedItems() As ValleRo.RenleRo.Base()

        Dim arlObjs As New ArrayList

        For Each carrier As CarrierItem In SelectedItems
            arlObjs.Add(carrier.RenleRo)
        Next

        ' Typed ToArray yields a real Base() array; with nothing selected it returns an empty
        ' array.
        Return arlObjs.ToArray(GetType(ValleRo.RenleRo.Base))

    End Function

#End Region

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseMove(e)

        'This is to make the tooltip and the item change reasonably. 
        Static oldItem As CarrierItem

        ' GetItemAt returns Nothing over empty space, and TypeOf Nothing is False, so empty areas
        ' are ignored.
        If TypeOf Me.GetItemAt(e.X, e.Y) Is CarrierItem Then

            Dim ListItem As CarrierItem = CType(Me.GetItemAt(e.X, e.Y), CarrierItem)

            If ListItem IsNot Nothing And oldItem IsNot ListItem Then

                oldItem = ListItem

                ' Rows whose object is not ITip still update oldItem but leave the previous
                ' tooltip text in place.
                If TypeOf ListItem.RenleRo Is ValleRo.RenleRo.ITip Then
                    ttipList.SetToolTip(Me, CType(ListItem.RenleRo, ValleRo.RenleRo.ITip).Tip)

                    'Reset to get change to show
                    ttipList.Active = False
                    ttipList.Active = True

                End If

            End If

        End If

    End Sub

End Class

'USE A CARTON TO CARRY THE DANGEROUS CONTENTS
' ------------------------------------------
'This class helps especially shared objects 
Public Class CarrierItem
    Inherits ListViewItem

    ''' <summary>
    ''' The wrapped object is set once by the constructor and used for all equality checks.
    ''' </summary>
    Private _RenleRo As ValleRo.RenleRo.Base
    Public ReadOnly Property RenleRo() As ValleRo.RenleRo.Base
        Get
            Return _RenleRo
        End Get
    End Property

    Public Sub New(ByVal baseObj As ValleRo.RenleRo.Base)
        ' Without an explicit caption, the row shows the object's ToString text.
        Me.New(baseObj, baseObj.ToString)
    End Sub

    Public Sub New(ByVal baseObj As ValleRo.RenleRo.Base, ByVal sCaption As String)

        MyBase.New(sCaption)
        _RenleRo = baseObj

        'Find Extras

        If TypeOf baseObj Is IFace Then
            'Image Index
            ImageIndex = CType(baseObj, IFace).ImageIndex

        End If

        ' The IColor value is read as a 32-bit ARGB integer, with alpha in the top byte.
        If TypeOf baseObj Is ValleRo.RenleRo.IColor Then
            'Color
            Me.ForeColor = System.Drawing.Color.FromArgb(CType(baseObj, ValleRo.RenleRo.IColor).Color)
        End If

    End Sub

    ''' <summary>
    ''' Two carriers are equal when their wrapped objects are equal. Any non-CarrierItem argument
    ''' falls through to the function's default return value of False.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

        If TypeOf obj Is CarrierItem Then
            If CType(obj, CarrierItem).RenleRo.Equals(Me._RenleRo) = False Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

End Class

Partial Public Class BxObjectListView
    Inherits BxListViewBase

    'Special shit for BxListView
    Private bMenuVisible As Boolean = True
    ''' <summary>
    ''' When False, right-clicks show no context menu.
    ''' </summary>
    Public Property BxShowPopUpMenu() As Boolean
        Get
            Return bMenuVisible
        End Get
        Set(ByVal Value As Boolean)
            bMenuVisible = Value
        End Set
    End Property

    Private WithEvents cmnuList As System.Windows.Forms.ContextMenu
    Private WithEvents mnuListRemove As System.Windows.Forms.MenuItem
    Private WithEvents mnuListClearAll As System.Windows.Forms.MenuItem

    Public Sub New()

        cmnuList = New System.Windows.Forms.ContextMenu()
        ' Handlers are attached through AddressOf here, not Handles, so each click runs its
        ' handler once.
        mnuListRemove = New MenuItem(TalbedexLang.LangMan.GetMenuText("Remove", "Remove", TalbedexLang.LangMan.ReturnTextTypes.Menu), AddressOf Me.mnuListRemove_Click)
        cmnuList.MenuItems.Add(mnuListRemove)
        mnuListClearAll = New MenuItem(TalbedexLang.LangMan.GetMenuText("ClearAll", "Clear All", TalbedexLang.LangMan.ReturnTextTypes.Menu), AddressOf Me.mnuListClearAll_Click)
        cmnuList.MenuItems.Add(mnuListClearAll)

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If cmnuList IsNot Nothing Then
                cmnuList.Dispose()
                mnuListRemove.Dispose()
                mnuListClearAll.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Methods "

    ''' <summary>
    ''' With clearItems True (the default) the range replaces the list; with False it is appended. A
    ''' Nothing array only clears. A duplicate throws partway through, leaving the earlier objects
    ''' added.
    ''' </summary>
    Public Sub BxAddObjectRange(ByVal baseObjs() As ValleRo.RenleRo.Base, Optional ByVal clearItems As Boolean = True)

        If clearItems = True Then Me.Items.Clear()

        'Check if there is any range to populate
        If baseObjs IsNot Nothing Then

            'No need to beginupdate - not so many changes
            Dim baseItem As Base
            For Each baseItem In baseObjs
                BxAddObject(baseItem)
            Next

        End If

    End Sub

    Public Function BxAddObject(ByVal baseObj As ValleRo.RenleRo.Base, Optional ByVal sCaption As String = Nothing) As CarrierItem

        'check if exists
        Dim itemObject As Object
        ' Scans every row, skips any that are not CarrierItems, and throws on the first match with
        ' the existing object's text filling %1.
        For Each itemObject In Items
            If TypeOf itemObject Is CarrierItem Then
                If CType(itemObject, CarrierItem).RenleRo.Equals(baseObj) Then
                    Throw New BxObjectExistsExeption(TalbedexLang.LangMan.GetDialogText("object_exist_in_list", _
                     "Object %1 already exists in list", CType(itemObject, CarrierItem).RenleRo.ToString))
                End If
            End If
        Next

        'Carrier
        Dim carrier As CarrierItem

        'Add Actual Object
        If sCaption Is Nothing Then
            carrier = New CarrierItem(baseObj)
        Else
            carrier = New CarrierItem(baseObj, sCaption)
        End If

        Items.Add(carrier)

        ' The new carrier is returned so callers can adjust the row further.
        Return carrier

    End Function

#End Region

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseDown(e)

        If bMenuVisible Then

            If e.Button = MouseButtons.Right Then

                ' "Remove" appears only when rows are selected; "Clear All" always appears.
                If Me.SelectedItems.Count > 0 Then
                    mnuListRemove.Visible = True
                Else
                    mnuListRemove.Visible = False
                End If

                ' The menu opens at the click point, given in the list's own coordinates.
                cmnuList.Show(Me, New System.Drawing.Point(e.X, e.Y))

            End If

        End If

    End Sub

    Public Sub mnuListRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' BeginUpdate/EndUpdate hold off repainting until every selected row is gone.
        Me.BeginUpdate()
        For Each item As ListViewItem In SelectedItems
            Items.Remove(item)
        Next
        Me.EndUpdate()
        Me.RecreateHandle()

    End Sub

    Public Sub mnuListClearAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Items.Clear()
        Me.RecreateHandle()

    End Sub

End Class
End Namespace
