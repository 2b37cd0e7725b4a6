' Shows a splash form that displays one of four edition pictures chosen from the module options,
' fades in, waits, then fades out and closes. The constructor picks the picture. BxShowByDimUp
' shows the form fully transparent and starts a fade-in thread. BxCloseAfterTime starts a second
' thread that joins the first, sleeps, and then fades out. Both fades run on the form's own thread
' through Invoke.
Imports System.Threading
Imports System.Drawing.Drawing2D
Public Class frmSplash
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Delay before the fade-out, in milliseconds; BxCloseAfterTime converts from seconds, so 1.5
    ''' becomes 1500.
    ''' </summary>
    Private timeClose As Integer
    Private sText As String

    ''' <summary>
    ''' ScreenClose joins this thread, and only BxShowByDimUp sets it, so BxShowByDimUp must run
    ''' before BxCloseAfterTime.
    ''' </summary>
    Dim dimUpThread As System.Threading.Thread

    Public Sub New(ByVal sText As String)
        MyClass.New()
        Me.sText = sText
    End Sub
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.ShowInTaskbar = False

        Dim serv As New BrideLia.ClientServices
        Try


            Dim ModuleOptions As VeltaRia.TOptions = serv.GetSAMModuleOptions()
            ' The checks run in order, so a missing licence key outranks every edition flag, and
            ' Professional is shown when no flag is set.
            If ModuleOptions.NoLicenseKey Then
                PictureBoxDemo.Visible = True
                PictureBoxLight.Visible = False
                PictureBoxProfessional.Visible = False
                PictureBoxEnterprise.Visible = False
            ElseIf ModuleOptions.OptionLightVersion Then
                PictureBoxDemo.Visible = False
                PictureBoxLight.Visible = True
                PictureBoxProfessional.Visible = False
                PictureBoxEnterprise.Visible = False
            ElseIf ModuleOptions.OptionEnterpriseVersion Then
                PictureBoxDemo.Visible = False
                PictureBoxLight.Visible = False
                PictureBoxProfessional.Visible = False
                PictureBoxEnterprise.Visible = True
            Else
                PictureBoxDemo.Visible = False
                PictureBoxLight.Visible = False
                PictureBoxProfessional.Visible = True
                PictureBoxEnterprise.Visible = False
            End If

        Catch    ' possible error if ELVILIX Licence Server can not be started
            ' If reading the options throws, the form falls back to the Professional picture, the
            ' same as the final Else branch.
            PictureBoxDemo.Visible = False
            PictureBoxLight.Visible = False
            PictureBoxProfessional.Visible = True
            PictureBoxEnterprise.Visible = False
        End Try
    End Sub

    ' Define the delegate that will do most of the work
    Delegate Sub ScreenDimUpCallback()
    Delegate Sub ScreenCloseCallback()

    Public Sub BxShowByDimUp()
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Starting at zero lets the fade-in raise Opacity from fully transparent.
        Opacity = 0
        MyBase.Show()
        Me.Refresh()
        dimUpThread = New System.Threading.Thread(AddressOf ScreenDimUp)
        dimUpThread.Name = "Splash_DimUp"
        ' A background thread does not keep the process alive.
        dimUpThread.IsBackground = True
        dimUpThread.Start()
    End Sub

    Public Sub BxCloseAfterTime(ByVal timeClose As Double)
        Me.timeClose = CInt(timeClose * 1000)
        Dim dimDownThread As New System.Threading.Thread(AddressOf ScreenClose)
        dimDownThread.Name = "Splash_DimDown"
        dimDownThread.Start()
    End Sub


    Private Sub ScreenDimUp()
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            Dim d As New ScreenDimUpCallback(AddressOf ScreenDimUp)
            Me.Invoke(New MethodInvoker(AddressOf doScreenDimUp))
        Else
            doScreenDimUp()
        End If
    End Sub

    Private Sub doScreenDimUp()
        ' Starting from 0, the loop makes about 21 steps of 12 ms each, roughly a quarter second.
        For rate As Double = Opacity To 1 Step 0.05
            Opacity = rate
            System.Threading.Thread.Sleep(12)
        Next
        ' Floating-point steps can stop just short of 1, so full opacity is set explicitly.
        Opacity = 1
    End Sub


    Private Sub ScreenClose()
        ' Joining first keeps the fade-out from overlapping the fade-in, so the delay counts from
        ' full opacity.
        dimUpThread.Join()
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        System.Threading.Thread.Sleep(timeClose)
        If Me.InvokeRequired Then
            Dim d As New ScreenCloseCallback(AddressOf ScreenClose)
            Me.Invoke(New MethodInvoker(AddressOf doScreenClose))
        Else
            doScreenClose()
        End If
    End Sub

    Private Sub doScreenClose()
        For rate As Double = Opacity To 0 Step -0.05
            Opacity = rate
            System.Threading.Thread.Sleep(12)
        Next
        ' The form is hidden before Close because the loop may leave Opacity just above 0.
        Me.Visible = False
        Me.Refresh()
        Me.Close()
    End Sub

    Private Sub PictureBox_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBoxEnterprise.Paint, PictureBoxLight.Paint, PictureBoxProfessional.Paint, PictureBoxDemo.Paint
        Dim xPos As Single
        Dim yPos As Single
        ' The text sits at the bottom right, 20 px from the right edge and 10 px from the bottom.
        ' PictureBoxDemo is measured for all four boxes; for example, a width of 400 and a text
        ' width of 100 give x = 280.
        xPos = PictureBoxDemo.Size.Width - e.Graphics.MeasureString(sText, Me.Font).Width - 20
        yPos = PictureBoxDemo.Size.Height - e.Graphics.MeasureString(sText, Me.Font).Height - 10

        Dim brush As New SolidBrush(Color.Black)
        e.Graphics.DrawString(sText, Me.Font, brush, xPos, yPos)
        brush.Dispose()

        ' The yellow pass is shifted 2 px up and left, leaving the black pass visible as a shadow.
        brush = New SolidBrush(Color.Yellow)
        e.Graphics.DrawString(sText, Me.Font, brush, xPos - 2, yPos - 2)
        brush.Dispose()
    End Sub
End Class
