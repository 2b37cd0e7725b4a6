' A Windows Forms data view edits one plant-structure node through the PlantNodeViewData1 data
' object: its owner group and person, an active flag, an accessibility list and linked documents.
' The base class drives the edit cycle. CreateNew or BeginEdit take a snapshot of the active flag
' and set the accessibility rights. EndEdit then writes activation, base data, accessibility and
' document links, in that order. The accessibility popup writes its choice into txtAccessibility
' as text, and EndEdit parses that text again. AskDelete is Shared and takes an owner window, so
' it can be called without an instance; Delete maps its answer onto whether devices are deleted
' too.
Imports ValtaRa.BxConst
Imports RenmeNia
Imports ValleRo
Imports ValleRo.RenleRo
Imports BrideLia
Imports BrideLia.DataAware
Namespace DataForm
Partial Public Class PlantView
    Implements ValleRo.IDeletable


    ''' <summary>
    ''' Active-flag value captured when an edit or a new record starts; EndEdit and
    ''' chkActiveNode_CheckedChanged compare the check box against it to detect a real change and to
    ''' revert one.
    ''' </summary>
    Private _origIsActive As Boolean

    ''' <summary>
    ''' Opens the view on an existing plant item: the parameterless constructor builds and wires the
    ''' controls first, then the item is assigned and the controls are filled from it.
    ''' </summary>
    Sub New(ByVal plantObj As ValleRo.RenleRo.PlantItem)
        Me.New()
        Me.PlantNodeViewData1.PlantItem = plantObj
        Me.BxUpdateFromSource()
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Binds the data object to the shared session before the owner group and person lists are
        ' taken from it.
        Me.PlantNodeViewData1.Session = Talbedex.Session

        Me.cboNodeOwnerGroup.BxListSource = Me.PlantNodeViewData1.PersonGroupList
        Me.cboNodeOwnerPerson.BxListSource = Me.PlantNodeViewData1.PersonList

        ' The accessibility text and its button are shown only when the data object allows viewing
        ' accessibility; the button follows the text box.
        Me.txtAccessibility.Visible = Me.PlantNodeViewData1.IsAccessibilityViewAllowed
        Me.butAccessibility.Visible = Me.txtAccessibility.Visible

        ' Document links are visible only when the session allows action -551.
        Me.DocumentLinkView.Visible = Talbedex.Session.ActionAllowed(-551)
        MyBase.BxReCreateLayout()
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        MyBase.BxUpdateFromSource()

        ' Links the document view to this node by its DbCode and the plant-structure parent type,
        ' then reloads it; with no item, the document view keeps its previous link.
        If Not Me.PlantNodeViewData1.PlantItem Is Nothing Then
            'DocumentLinkView
            Me.DocumentLinkView.parentCode = Me.PlantNodeViewData1.PlantItem.DbCode
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.PLANTSTRUCTURE
            Me.DocumentLinkView.BxUpdateFromSource()
        End If
        ' An existing record shows its stored accessibility; a new record starts with the
        ' accessibility inherited from BxParentCode, which CreateNew set to the previous item's
        ' code.
        If Not MyBase.BxAddNewFlag Then
            Me.txtAccessibility.Text = Me.PlantNodeViewData1.PlantAccessibility
        Else
            If MyBase.BxAddNewFlag Then
                Me.txtAccessibility.Text = Me.PlantNodeViewData1.InheritParentAccessibility(Me.BxParentCode)
            End If
        End If
    End Sub

    Public Overrides Sub CreateNew()
        ' The current item becomes the parent of the new node. This must happen before
        ' MyBase.CreateNew.
        If Not Me.PlantNodeViewData1.PlantItem Is Nothing Then
            Me.BxParentCode = Me.PlantNodeViewData1.PlantItem.DbCode
        End If
        ' Clears the accessibility and points the document view at code 0, so the new node shows
        ' nothing carried over from the previous item.
        Me.txtAccessibility.Text = ""
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.BxUpdateFromSource()

        MyBase.CreateNew()
        Me.SetAccessibilityPermission()

        ' Snapshot of the active flag that the CheckedChanged handler and EndEdit compare
        ' against.
        Me._origIsActive = Me.chkActiveNode.Checked
        Me.PlantNodeViewData1.UpdateActivation(False)
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ' Same snapshot as in CreateNew, taken after the base starts editing so it holds the flag
        ' value loaded for the current item.
        Me._origIsActive = Me.chkActiveNode.Checked
        Me.PlantNodeViewData1.UpdateActivation(False)

        Me.SetAccessibilityPermission()
    End Sub

    ''' <summary>
    ''' True while EndEdit runs; cboNodeOwnerGroup_BxNothingSelected checks it, so saving does not
    ''' clear the group.
    ''' </summary>
    Private bEndingEdit As Boolean = False
    Public Overrides Sub EndEdit()

        bEndingEdit = True
        Try
            Dim bInDb As Boolean
            'End current position, and save in data objects
            bInDb = Not MyBase.BxAddNewFlag
            Dim sOldAccessibility As String
            Dim sNewAccessibility As String
            ' UpdateActivation(True) runs only when the flag really differs from the snapshot
            ' taken in CreateNew or BeginEdit, and before MyBase.EndEdit.
            If Not Me.chkActiveNode.Checked = Me._origIsActive Then
                Me.PlantNodeViewData1.UpdateActivation(True)
            End If
            'EndEdit
            MyBase.EndEdit()

            Dim colAccessibility As ArrayList

            ' A popup is built from the text box with editing turned off (last argument False) and
            ' is never shown; it serves only to turn the text into a code list and a list string,
            ' and is disposed straight away. The save below runs only when that string differs
            ' from the stored one, so unchanged text writes nothing.
            sOldAccessibility = Me.PlantNodeViewData1.PlantAccessibility
            frmAccessibilitySelect = New QualeRia.AppComp.frmAccessibilitySelect(Me._ImageList, Me.txtAccessibility.Text, False)
            colAccessibility = frmAccessibilitySelect.AccessibilityCodeList
            sNewAccessibility = frmAccessibilitySelect.AccessibilityList
            frmAccessibilitySelect.Dispose()
            'Save accessibility
            If Not sOldAccessibility.Equals(sNewAccessibility) Then
                Me.PlantNodeViewData1.SavePlantAccessibility(colAccessibility, bInDb, Me.lblAccessibility.Text, sOldAccessibility, sNewAccessibility)
            End If

            'DocumentLinkView
            If Not Me.PlantNodeViewData1.PlantItem Is Nothing Then
                ' Set after MyBase.EndEdit. When there is no item, the previous code is kept.
                Me.DocumentLinkView.parentCode = Me.PlantNodeViewData1.PlantItem.DbCode
            End If
            ' The parent type is set whether or not an item exists, so the save below targets
            ' plant-structure links.
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.PLANTSTRUCTURE

            ' Document links are saved only when the document view reports a change. The view's
            ' delete, update and add lists, its before and after lists and this node's key field
            ' value are passed, and the view then reloads.
            If Me.DocumentLinkView.DocumentDataChanged Then
                Me.DocumentLinkView.DocumentLinkList.SaveDocumentList(Me.DocumentLinkView.GetDeleteDocumentLinkList(), _
                                                                      Me.DocumentLinkView.GetUpdateDocumentLinkList(), Me.DocumentLinkView.GetAddDocumentLinkList(), _
                                                                      Me.DocumentLinkView.GetFriendlyName(), Me.PlantNodeViewData1.GetObjectKeyFieldValue(), _
                                                                      Me.DocumentLinkView.GetBeforeDocumentList(), Me.DocumentLinkView.GetAfterDocumentList())
                Me.DocumentLinkView.BxUpdateFromSource()
            End If
            Me.bEndingEdit = False
        Catch ex As Exception
            ' Clears the flag before rethrowing, so a failed save does not leave the group handler
            ' suppressed.
            Me.bEndingEdit = False
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Parent code held by the data object; CreateNew sets it to the current item's DbCode, and
    ''' BxUpdateFromSource uses it to inherit accessibility for a new node.
    ''' </summary>
    Public Property BxParentCode() As Integer
        Get
            Return Me.PlantNodeViewData1.ParentCode
        End Get
        Set(ByVal Value As Integer)
            Me.PlantNodeViewData1.ParentCode = Value
        End Set
    End Property

    Public Function BxGetPlantItem() As PlantItem
        Return Me.PlantNodeViewData1.PlantItem
    End Function


    ''' <summary>
    ''' Image list handed to every accessibility popup that EndEdit and butAccessibility_Click
    ''' create.
    ''' </summary>
    Private _ImageList As ImageList
    Public Property ImageList() As ImageList
        Get
            Return Me._ImageList
        End Get
        Set(ByVal Value As ImageList)
            Me._ImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the most recent accessibility popup; EndEdit and butAccessibility_Click each replace
    ''' it, and the Deactivate handler reads it and disposes it.
    ''' </summary>
    Private frmAccessibilitySelect As QualeRia.AppComp.frmAccessibilitySelect
    Public Sub SetAccessibilityPermission()
        ' The text box is read-only only when viewing is allowed but editing is not; when viewing
        ' is not allowed it is not made read-only, and the constructor hides it in that case.
        Me.txtAccessibility.ReadOnly = Me.PlantNodeViewData1.IsAccessibilityViewAllowed AndAlso Not Me.PlantNodeViewData1.IsAccessibilityEditAllowed()
    End Sub

    ''' <summary>
    ''' Unbound values are accepted without further handling and are requested as Nothing; the
    ''' friendly-name overrides below pass straight to the base.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        Return True
    End Function

    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        Return Nothing
    End Function

    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function


    'Handles cboNodeOwnerGroup.SelectedValueChanged
    Private Sub cboNodeOwnerGroup_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNodeOwnerGroup.SelectedValueChanged
        ' A real selection becomes the node's group, while no selection or the combo's NothingItem
        ' clears it; the person combo is then refreshed from its source.
        If Not Me.cboNodeOwnerGroup.SelectedItem Is Nothing AndAlso Not TypeOf Me.cboNodeOwnerGroup.SelectedItem Is DtComboBox.NothingItem Then
            Me.PlantNodeViewData1.Group = Me.cboNodeOwnerGroup.SelectedItem
        Else
            Me.PlantNodeViewData1.Group = Nothing
        End If
        Me.cboNodeOwnerPerson.BxUpdateFromSource()
    End Sub

    'Handles cboNodeOwnerGroup.BxNothingSelected
    Private Sub cboNodeOwnerGroup_BxNothingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNodeOwnerGroup.BxNothingSelected
        ' Suppressed during EndEdit so saving does not wipe the group.
        If Me.bEndingEdit Then Exit Sub
        Me.PlantNodeViewData1.Group = Nothing
        Me.cboNodeOwnerPerson.BxUpdateFromSource()
    End Sub

    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function


    ''' <summary>
    ''' Display name of the view, looked up through the language manager under form key PlantView
    ''' with the text Plant Node.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return TalbedexLang.LangMan.GetFormText("PlantView", "Plant Node")
    End Function


    Private Sub chkActiveNode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActiveNode.CheckedChanged
        ' Acts only while editing and only when the box differs from the snapshot. Each revert
        ' below restores the snapshot value, so the event it raises exits here instead of asking
        ' again.
        If Not MyBase.BxEditActiveFlag OrElse Me.chkActiveNode.Checked = Me._origIsActive Then Exit Sub

        Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("Activation_change", "Activation change")
        Dim sMessage As String

        ' When positions exist under the node, the change cascades. Without both rights -7100 and
        ' -2150, the user is warned and the box is reverted; with them, the user must confirm.
        ' Without positions, the change is accepted with no dialog.
        If Talbedex.Session.AreTherePositionsUnderPlantNode(Me.PlantNodeViewData1.PlantItem) Then
            If Not (Talbedex.Session.ActionAllowed(-7100) And _
                Talbedex.Session.ActionAllowed(-2150)) Then
                sMessage = TalbedexLang.LangMan.GetDialogText("Plant_Activation_change_rights", "Changing this activation will also" & _
                        " correspondingly change the activation for " & _
                        "all underlying nodes, positions and " & _
                        "procedure. You do not have edit rights for position and/or procedure!")

                MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.chkActiveNode.Checked = Me._origIsActive

            Else
                sMessage = TalbedexLang.LangMan.GetDialogText("Plant_Activation_change_confirm", "Changing this activation will also " & _
                    "correspondingly change the activation for " & _
                    "all underlying nodes, positions and " & _
                    "procedures. Do you want to change the " & _
                    "activation?")

                ' Yes keeps the new value; No restores the snapshot.
                If Not MessageBox.Show(sMessage, sCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                Else
                    Me.chkActiveNode.Checked = Me._origIsActive
                End If
            End If

        End If
    End Sub

    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        ' Yes deletes sub-nodes and positions but keeps devices; OK (Yes To All) also deletes
        ' devices. Any other result deletes nothing.
        Dim oResult As DialogResult = AskDelete(Me.PlantNodeViewData1.PlantItem, Me)
        If oResult = DialogResult.Yes Or oResult = DialogResult.OK Then
            If oResult = DialogResult.OK Then
                Me.PlantNodeViewData1.DeleteDevice = True
            Else
                Me.PlantNodeViewData1.DeleteDevice = False
            End If
            Me.PlantNodeViewData1.Delete()
        End If
    End Sub

    ''' <summary>
    ''' Asks whether the plant node is to be deleted, for this view and for the plant tree: Yes, OK
    ''' (Yes To All, with the devices) or, where the user may not delete, Cancel.
    ''' </summary>
    Public Shared Function AskDelete(ByVal plantItem As PlantItem, ByVal owner As IWin32Window) As DialogResult
        Dim sMessage As String
        Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("delete_plant_nodes", "Delete plant nodes")
        ' Tree view created only to ask whether positions are linked to the node; it is disposed
        ' before returning.
        Dim oPlantTreeView As New BrideLia.DataAware.PlantTreeView(Talbedex.Session)
        ' Starts at Cancel, which is what the branch for denied position deletion returns.
        Dim oResult As DialogResult = DialogResult.Cancel

        ' With positions and right -6200, the custom box is shown; its OK means devices are
        ' deleted too, but it becomes Cancel without right -6300. With positions but without
        ' -6200, the user is only warned. Without positions, the user is asked Yes, No or Cancel,
        ' and only Yes leads to deletion in Delete.
        If oPlantTreeView.IsPositionsLinkedToNode(plantItem) Then
            If Talbedex.Session.ActionAllowed(-6200) Then
                sMessage = TalbedexLang.LangMan.GetDialogText("delete_subnodes_under_plant_nodes", "There are positions defined for plant node %1. " & _
                    "Do you want to delete all underlying sub-nodes and positions? " & _
                    "If you automatically want to delete also devices installed to positions, select Yes To All.", _
                    plantItem.ToString())
                Dim oMessageBox As New CalteRix.BxMessageBox(sCaption, sMessage)
                oResult = oMessageBox.ShowDialog(owner)
                If oResult = DialogResult.OK AndAlso Not Talbedex.Session.ActionAllowed(-6300) Then
                    sMessage = TalbedexLang.LangMan.GetDialogText("device_deletion_denied", "You are not allowed to delete devices. Operation Canceled.")
                    MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    oResult = DialogResult.Cancel
                End If
            Else
                sMessage = TalbedexLang.LangMan.GetDialogText("positions_under_plant_nodes_delete_denied", "There are positions defined for plant node %1. " & _
                    "You are not allowed to delete positions. Operation Canceled.", _
                    plantItem.ToString())
                MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            sMessage = TalbedexLang.LangMan.GetDialogText("sure_delete_plant_nodes", "Are you sure to delete plant node '%1' and all underlying sub-nodes?", _
                plantItem.ToString())
            oResult = MessageBox.Show(sMessage, sCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        End If
        oPlantTreeView.Dispose()
        Return oResult
    End Function

    Private Sub butAccessibility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAccessibility.Click
        ' The popup is editable only if the data object allows accessibility editing and the view
        ' is in edit mode.
        frmAccessibilitySelect = New QualeRia.AppComp.frmAccessibilitySelect(Me._ImageList, Me.txtAccessibility.Text, Me.PlantNodeViewData1.IsAccessibilityEditAllowed And Me.BxEditActiveFlag)

        With Me.frmAccessibilitySelect
            .StartPosition = FormStartPosition.Manual
            .Width = Me.txtAccessibility.Width
            ' Worked position: with the button at screen x 500, y 200 and height 20, and the popup
            ' first set to the text box width, say 300, the popup's left is 200 and its top 220.
            ' Widening it afterwards by the button width, say 24, makes it 324 wide, so its right
            ' edge ends at the button's right edge, 524.
            .Location = New Point(Me.PointToScreen(Me.butAccessibility.Location).X - .Size.Width, Me.PointToScreen(Me.butAccessibility.Location).Y + Me.butAccessibility.Size.Height)
            .Width += Me.butAccessibility.Width
            .Opacity = 0.4
            .Show()
        End With
        ' The popup is modeless; its result is read when it loses activation.
        AddHandler frmAccessibilitySelect.Deactivate, AddressOf Me.DeactivateAccessibilityEventHandler
    End Sub

    Sub DeactivateAccessibilityEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' When the popup reports ok, its list string replaces the text; either way the popup is
        ' closed and disposed, and EndEdit parses that text again later.
        If Me.frmAccessibilitySelect.ok Then
            Me.txtAccessibility.Text = Me.frmAccessibilitySelect.AccessibilityList
            Me.frmAccessibilitySelect.Close()
            Me.frmAccessibilitySelect.Dispose()
        Else
            Me.frmAccessibilitySelect.Close()
            Me.frmAccessibilitySelect.Dispose()
        End If
    End Sub

    'Handles lblAccessibility.VisibleChanged
    Private Sub lblAccessibility_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAccessibility.VisibleChanged
        ' Keeps the button's visibility tied to the label's.
        Me.butAccessibility.Visible = Me.lblAccessibility.Visible
    End Sub

    'Handles txtAccessibility.SizeChanged
    Private Sub txtAccessibility_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccessibility.SizeChanged
        ' Keeps the button 3 pixels right of the text box; for example, a text box at left 100 and
        ' width 200 puts the button at left 303.
        Me.butAccessibility.Left = Me.txtAccessibility.Left + Me.txtAccessibility.Width + 3
    End Sub

End Class
End Namespace
