Public Class frmUniversalMessage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MyClass.New runs InitializeComponent first, so lblMessage exists here.
    ''' </summary>
    Public Sub New(ByVal message As String, ByVal caption As String)
        MyClass.New()
        lblMessage.Text = message
        Me.Text = caption
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
