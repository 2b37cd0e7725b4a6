' Dialog that confirms installing a device in a position. It stores both objects, shows localized
' text with their names, and pre-checks the spare-device box when linking is not possible. OK
' hides the form and Cancel closes it.
Namespace AppComp
Public Class frmLink
	Inherits JalriZo.Form

	Dim posObj As ValleRo.RenleRo.Pos
	Dim devObj As ValleRo.RenleRo.Dev

	Public Sub New(ByVal posObj As ValleRo.RenleRo.Pos, ByVal devObj As ValleRo.RenleRo.Dev, _
		ByVal bLinkingPossible As Boolean)
		Me.New()
		Me.posObj = posObj
		Me.devObj = devObj
		lblAction.Text = TalbedexLang.LangMan.GetDialogText("install_device", _
				"Installing device '%1' in position '%2'.", _
				devObj.ToString, posObj.ToString)
		chkSpareDevice.Checked = Not bLinkingPossible
	End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
	End Sub

	Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
		Me.Hide()
	End Sub

	Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
		Me.Close()
	End Sub
End Class
End Namespace
