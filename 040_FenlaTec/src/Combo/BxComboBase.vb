' A combo box that fills itself from an array of Base objects and can append two pseudo-entries: a
' blank NothingItem and a localized "New..." AddNewItem. Picking a pseudo-entry raises
' BxAllSelected or BxAddNewSelected instead of the normal selection events. The last real item
' picked is remembered, so a handler of the add-new event can put it back with
' BxReturnToSelectionBeforeAddNew. BxItemNothing and BxItemAddNew must be set before BxPopulate
' runs, because the pseudo-entries are only added at the end of that call.
Imports ValleRo.RenleRo
Imports System.Collections.Generic
Imports TalbedexLang.LangMan

Namespace Combo
Public Class BxComboBase
    Inherits System.Windows.Forms.ComboBox

#Region " Properties "

    Private _ImageList As System.Windows.Forms.ImageList
    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return Me._ImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            Me._ImageList = Value
        End Set
    End Property

    'Event handles
    Public Event BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event BxAllSelected(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

    'Add special items
    Private _BxItemAddNew As Boolean
    Public Property BxItemAddNew() As Boolean
        Get
            Return _BxItemAddNew
        End Get
        Set(ByVal Value As Boolean)
            _BxItemAddNew = Value
        End Set
    End Property

    Private _BxItemNothing As Boolean
    Public Property BxItemNothing() As Boolean
        Get
            Return _BxItemNothing
        End Get
        Set(ByVal Value As Boolean)
            _BxItemNothing = Value
        End Set
    End Property

    'Reset selected
    Dim selectionBeforeAddNew As Object
    Public Sub BxReturnToSelectionBeforeAddNew()
        ' Restores the last real item recorded in OnSelectedIndexChanged; if no real item was ever
        ' picked, the value is Nothing and the selection is cleared.
        SelectedItem = selectionBeforeAddNew
    End Sub

    'Populate items
    Protected Sub BxPopulate(ByVal bxObjects() As ValleRo.RenleRo.Base)

        If bxObjects Is Nothing Then Exit Sub
        ' Real objects go in first so the pseudo-entries that follow always sit after them.
        Items.AddRange(bxObjects)

        BxAddSpecialActions()

    End Sub

    'Add spacial items
    Protected Sub BxAddSpecialActions()

        ' When both flags are set, the blank entry comes before "New...".
        If _BxItemNothing Then
            Items.Add(New NothingItem)
        End If
        If _BxItemAddNew Then
            Items.Add(New AddNewItem)
        End If

    End Sub

#Region " Special Item Classes "
    Public Class AddNewItem
        Public Overrides Function ToString() As String
            ' Localized caption, with "New..." as the fallback text.
            Return TalbedexLang.LangMan.GetuniversalText("combo_new", "New...")
        End Function
    End Class

    Public Class NothingItem
        Public Overrides Function ToString() As String
            Return ""
        End Function
    End Class
#End Region

    Protected Overrides Sub OnCreateControl()

        'just for visual stuff
        ItemHeight = Font.Height + 3
        ' Row height is the font height plus 3 pixels, e.g. a 13-pixel font gives 16-pixel rows.
        DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed

        MyBase.OnCreateControl()

    End Sub

    ''' <summary>
    ''' The base handler is skipped for pseudo-entries, so SelectedIndexChanged subscribers only
    ''' ever see real items, and selectionBeforeAddNew keeps the last real one.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)

        'Add New
        If TypeOf Me.SelectedItem Is AddNewItem Then
            RaiseEvent BxAddNewSelected(Me, e)

        ElseIf TypeOf Me.SelectedItem Is NothingItem Then
            RaiseEvent BxAllSelected(Me, e)

        Else
            selectionBeforeAddNew = SelectedItem
            MyBase.OnSelectedIndexChanged(e)
        End If

    End Sub

    Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As System.EventArgs)

        ' The same filter applies to committed changes: pseudo-entries never reach
        ' SelectionChangeCommitted listeners.
        If TypeOf SelectedItem Is AddNewItem Or TypeOf SelectedItem Is NothingItem Then
        Else
            MyBase.OnSelectionChangeCommitted(e)
        End If

    End Sub

End Class
End Namespace
