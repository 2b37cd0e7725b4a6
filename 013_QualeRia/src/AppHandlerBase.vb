' Base for tree-event handlers that forward each ITreeHandler call to an abstract On... hook that
' subclasses supply. It tracks the selected tree node from the select and lost-focus events, and
' offers helpers for the MDI main window held in frmMDI: checking for other open children, placing
' a form beside the main window, and restarting the application.
Option Strict On
Option Explicit On

Imports ValleRo
Imports NorleRen.Tree
Imports JalriZo.Res


''' -----------------------------------------------------------------------------
''' Project: QualeRia
''' Class  : AppHandlerBase
''' -----------------------------------------------------------------------------
Public MustInherit Class AppHandlerBase
    Implements ITreeHandler


#Region " Fields "
	Private _SelectedTreeNode As NorleRen.Tree.CarrierNode
	Protected frmMDI As frmMainMDIBase

#End Region

#Region " Construtor "

    Protected Sub New()
        MyBase.New()
    End Sub 'New

#End Region

#Region " ITreeHandler "

    ''' <summary>
    ''' The node is stored only after OnObjectSelected returns, so a failed hook leaves the previous
    ''' selection in place; a BxErrorMessageException is shown to the user and then passed on to the
    ''' caller.
    ''' </summary>
    Public Sub ObjectSelected(carrierNode As CarrierNode) Implements ITreeHandler.ObjectSelected
        Try
            OnObjectSelected(carrierNode)
            _SelectedTreeNode = carrierNode
        Catch ex As BxErrorMessageException
            MessageBox.Show(ex.Message, ex.Caption, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Throw ex
        End Try
    End Sub
    Protected MustOverride Sub OnObjectSelected(carrierNode As CarrierNode)
    Public Sub ObjectDoubleClick(carrierNode As CarrierNode) Implements ITreeHandler.ObjectDoubleClick
        OnObjectDoubleClick(carrierNode)
    End Sub
    Protected MustOverride Sub OnObjectDoubleClick(carrierNode As CarrierNode)
    Public Sub ObjectGotFocus(carrierNode As CarrierNode) Implements ITreeHandler.ObjectGotFocus
        OnObjectGotFocus(carrierNode)
    End Sub
    Protected MustOverride Sub OnObjectGotFocus(carrierNode As CarrierNode)
    Public Sub ObjectLostFocus(carrierNode As CarrierNode) Implements ITreeHandler.ObjectLostFocus
        OnObjectLostFocus(carrierNode)
        ' Cleared after the hook runs, so SelectedTreeNode is Nothing until the next successful
        ' selection.
        _SelectedTreeNode = Nothing
    End Sub
    Protected MustOverride Sub OnObjectLostFocus(carrierNode As CarrierNode)
    Public ReadOnly Property SelectedTreeNode As CarrierNode
        Get
            Return _SelectedTreeNode
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Returns True on the first MDI child that is not exepForm; with no children, or only exepForm
    ''' open, it returns False.
    ''' </summary>
    Protected Function IsAnyWindowOpenExept(exepForm As system.windows.forms.form) As Boolean
        Dim childForm As System.Windows.Forms.Form
        For Each childForm In frmMDI.MdiChildren
            If Not childForm.Equals(exepForm) Then
                Return True
            End If
        Next
        Return False
    End Function

    Protected Sub PlaceWindowRightToAppWindow(frmTarget As System.Windows.Forms.Form)
        frmTarget.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        ' Starts from the main window's width and height; adding its X gives its right edge, e.g.
        ' location (100,50) and size 800x600 give X=900, Y=50.
        Dim point As New Point(frmMDI.Size)
        point.X += frmMDI.Location.X
        point.Y = frmMDI.Location.Y
        ' With working-area width 1200 and a 400-wide target, 900+400 exceeds 1200, so X becomes
        ' 800 and Y becomes 70.
        If point.X + frmTarget.Size.Width > Screen.PrimaryScreen.WorkingArea.Width Then
            point.X = Screen.PrimaryScreen.WorkingArea.Width - frmTarget.Size.Width
            point.Y += 20
        End If
        frmTarget.Owner = frmMDI
        frmTarget.Location = point
        frmTarget.TopMost = True
    End Sub

    ''' <summary>
    ''' Starts a new instance without waiting for it, sleeps five seconds so it can start up, then
    ''' kills the current process.
    ''' </summary>
    Public Shared Sub LogOffAndRestart()

        Application.Exit()

        'restart - another instance of app is started
        Shell(Application.ExecutablePath, AppWinStyle.NormalFocus, False)

        'Give the new instance some time to initialize before kill the old instance
        Threading.Thread.Sleep(New TimeSpan(0, 0, 5))

        'kill
        Process.GetCurrentProcess.Kill()

    End Sub

End Class
