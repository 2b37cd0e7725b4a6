Namespace AppComp

Partial Public Class frmMdiChld

	Inherits JalriZo.Form
	Implements IBxAddObject

	Public Sub New(ByVal ClosedEventHandler As EventHandler, ByVal control As System.Windows.Forms.UserControl, _
		ByVal sTextId As String, ByVal sText As String)
		MyBase.New()
		InitializeComponent()
		Me.sTextId = sTextId 'NOTE not used?
		Me.Text = sText
        ' 2008-07-07:
        ' neem de minimum breedte over van het control.
        ' hierdoor wordt bij het dynamisch toevoegen van views
        ' in een SubForm, bij voorkeur, de oorspronkelijke breedte
        ' gehandhaafd.
		Me.ClientSize = control.Size
        Me.Controls.Add(control)
        ' 2008-07-11:
        ' fix voor het opbrengen van een "responsive" design.
        control.Dock = DockStyle.Fill
		_control = control
		' The form disposes the hosted control when it is disposed.
		AddHandler Me.Closed, ClosedEventHandler
	End Sub

	Private _control As System.Windows.Forms.UserControl

	Private _BxToolBarButton As System.Windows.Forms.ToolBarButton
	Public Property BxToolBarButton() As System.Windows.Forms.ToolBarButton
		Get
			Return _BxToolBarButton
		End Get
		Set(ByVal Value As System.Windows.Forms.ToolBarButton)
			_BxToolBarButton = Value
		End Set
	End Property

	Private Sub frmMdiChld_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		' BxToolBarButton must be set before the form closes, or this line throws.
		_BxToolBarButton.Pushed = False
	End Sub

	Public Overridable Sub BxAddObjects(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements IBxAddObject.BxAddObjects
		' Delegates to the hosted control. Throws NotImplementedException when that control lacks
		' IBxAddObject.
		If TypeOf _control Is IBxAddObject Then
            DirectCast(_control, IBxAddObject).BxAddObjects(carrierNode)
		Else : Throw New System.NotImplementedException
		End If
	End Sub
End Class

End Namespace
