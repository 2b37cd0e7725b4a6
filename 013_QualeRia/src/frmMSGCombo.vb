' Warns that a pick-list item is still in use and lets the user choose another item of the same
' list to replace it with. The constructor that takes a list type sets up the form, then chooses
' which table and fields feed the list builder, based on that type's DbCode. It also fills the
' warning text. The Replace button stays off until the combo reports a selection. Clicking Replace
' stores the chosen item in BxSelectedPickListItem for the caller to read.
Imports ValleRo
Imports ValleRo.RenleRo

Public Class frmMSGCombo
    Inherits System.Windows.Forms.Form

    Private _BxSelectedPickListItem As ListObj

    ''' <summary>
    ''' Holds the combo item taken by Replace; it stays Nothing unless Replace is clicked or a
    ''' caller sets it.
    ''' </summary>
    Property BxSelectedPickListItem() As ListObj
        Get
            Return _BxSelectedPickListItem
        End Get
        Set(ByVal Value As ListObj)
            _BxSelectedPickListItem = Value
        End Set
    End Property
    Sub New(ByVal PickListType As ListObj, ByVal selected As PickListObj)
        ' Runs the parameterless constructor first, so the controls exist and the builder has its
        ' Session before they are configured below.
        Me.New()
        _PickListType = PickListType

        butReplace.Enabled = False

        Me.Text = PickListType.ToString
        ' DbCode 0 reads CALIBHIER, 1 reads PMEDIUM and 2 reads PCONNECT; any other code leaves
        ' the builder's table and fields unset.
        Select Case _PickListType.DbCode
            Case 0
                GeneralListBuilder1.BxTable = "CALIBHIER"
                GeneralListBuilder1.EllaLinCodeField = "CODE"
                GeneralListBuilder1.BxTextField = "VALUE"
            Case 2
                GeneralListBuilder1.BxTable = "PCONNECT"
                GeneralListBuilder1.EllaLinCodeField = "CODE"
                GeneralListBuilder1.BxTextField = "VALUE"
            Case 1
                GeneralListBuilder1.BxTable = "PMEDIUM"
                GeneralListBuilder1.EllaLinCodeField = "CODE"
                GeneralListBuilder1.BxTextField = "VALUE"
                cboList.Enabled = True


        End Select
        cboList.Enabled = True

        ' %1 becomes the list type's text and %2 becomes the selected item's text, so %1 appears
        ' twice in the message.
        lblMSG.Text = TalbedexLang.LangMan.GetDialogText("MSG_PICKLIST_DEL", "The selected %1 (%2) is in use! If you still want to delete this Item press Delete. If you want to delete this Item and replace it with another %1, then choose an Item in the combobox and press Replace?", _PickListType.ToString, selected.ToString)

    End Sub

    Private _PickListType As ListObj

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GeneralListBuilder1.Session = Talbedex.Session

    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click

    End Sub

    Private Sub butReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butReplace.Click
        BxSelectedPickListItem = CType(cboList.SelectedItem, ListObj)
    End Sub

    Private Sub cboList_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboList.SelectedValueChanged
        butReplace.Enabled = True
    End Sub
End Class
