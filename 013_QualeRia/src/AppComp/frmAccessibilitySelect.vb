' Dialog listing user groups with check boxes, used to view or edit which groups have access. The
' full constructor fills the list from the session, checks the groups named in a comma-separated
' string, and blocks editing when asked. The caller then reads ok and the checked groups, either
' as text or as database codes.
Imports NorleRen.List

Namespace AppComp
Public Class frmAccessibilitySelect

#Region "Members"
	Private _isEditable As Boolean
	Private _isLoaded As Boolean
#End Region 'Members

	Public Sub New(ByVal ilsObjects As ImageList, ByVal sGroups As String, _
			ByVal isEditable As Boolean)
		MyClass.New()
		' Kept false until OnLoad so that the checks set by GroupListRefresh during construction
		' are not undone by the read-only ItemCheck handler.
		_isLoaded = False
		UserGroupList1.Session = Talbedex.Session
		UserGroupListView.BxUpdateFromSource()
		UserGroupListView.SmallImageList = ilsObjects
		GroupListRefresh(sGroups)
		_isEditable = isEditable
		butOk.Enabled = isEditable
	End Sub

	Sub New()
		MyBase.New()
		_ok = False
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	' to avoid faulty appearance in Windows XP

	Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaintBackground(pevent)
		' Draws a separator line in the border colour just below the list, across the whole client
		' width.
		Dim nY As Integer = UserGroupListView.Location.Y + UserGroupListView.Size.Height
		Dim borderPen As New Pen(Drawing.Color.FromKnownColor(KnownColor.ActiveBorder))
		pevent.Graphics.DrawLine(borderPen, 0, nY, Me.ClientSize.Width, nY)
		borderPen.Dispose()
	End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        _isLoaded = True
    End Sub

    Private Sub GroupListRefresh(ByVal sGroups As String)
        Dim lis As ListViewItem
        Dim alsGroups As ArrayList = New ArrayList
        Dim sGroup As String
        Dim i As Integer = 1
        Dim j As Integer
        ' Splits on ", ". For "A, B" the first pass adds "A" and moves i onto the space; the
        ' second pass finds no separator and adds " B", whose space Trim removes below. An empty
        ' string yields no groups, so every item ends up unchecked.
        While (i <= sGroups.Length)
            j = InStr(i, sGroups, ", ")
            If j > 0 Then
                alsGroups.Add(Mid(sGroups, i, j - i))
                i = j + 1
            Else
                alsGroups.Add(Mid(sGroups, i))
                i = sGroups.Length + 1
            End If
        End While
        For Each lis In UserGroupListView.Items
            lis.Checked = False
            For Each sGroup In alsGroups
                ' The match ignores case and surrounding spaces and stops at the first hit.
                If Trim$(sGroup).ToUpper.Equals(Trim$(lis.Text).ToUpper) Then
                    lis.Checked = True
                    ' 2005-02-01: Zorg voor raak-aantal en raak-relevantie (is een tijd mis gegaan)
                    ' Kan door break-statement
                    Exit For
                End If
            Next
        Next lis
    End Sub

	Private Sub UserGroupListView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserGroupListView.Resize
		Dim lvListView As EllaLinListView
		lvListView = CType(sender, EllaLinListView)
		' Keeps ColumnHeader3 as wide as the list's client area.
		ColumnHeader3.Width = lvListView.ClientSize.Width
	End Sub

	Private Sub UserGroupListView_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles UserGroupListView.ItemCheck
		' Once the form has loaded, a read-only dialog cancels every check change by restoring the
		' current value.
		If Not _isEditable And _isLoaded Then
			e.NewValue = e.CurrentValue
		End If
	End Sub

	Private Sub UserGroupListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserGroupListView.SelectedIndexChanged
		If Not _isEditable Then
			UserGroupListView.SelectedItems.Clear()
		End If
	End Sub

	Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
		' ok stays false on Cancel, as set in the parameterless constructor.
		ok = True
		Me.Hide()
	End Sub

	Dim _ok As Boolean 'NOTE dit retourneert afbreken als gescheiden waarde op vorig dialoog
	Public Property ok() As Boolean
		Get
			Return _ok
		End Get
		Set(ByVal Value As Boolean)
			_ok = Value
		End Set
	End Property

	Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
		Me.Close()
	End Sub

	Public Function AccessibilityList() As String
		Dim lviItem As ListViewItem
		Dim sItemList As String = ""

		For Each lviItem In UserGroupListView.Items
			If lviItem.Checked Then
				' Joins the checked names with ", " in list order, the same format
				' GroupListRefresh parses.
				If sItemList.Length = 0 Then
					sItemList = lviItem.Text
				Else : sItemList &= ", " & lviItem.Text
				End If
			End If
		Next
		Return sItemList
	End Function

	Public Function AccessibilityCodeList() As ArrayList
		Dim carItem As FenlaTec.List.CarrierItem
		Dim alsCodeList As New ArrayList

		' Each item must be a CarrierItem whose RenleRo is a UserGroup, otherwise the casts throw
		' InvalidCastException.
		For Each carItem In UserGroupListView.Items
			If carItem.Checked Then
				alsCodeList.Add(CType(carItem.RenleRo, ValleRo.RenleRo.UserGroup).DbCode)
			End If
		Next
		Return alsCodeList
	End Function
End Class

End Namespace
