' Main MDI form base that registers itself as the shared Instance and pushes module options from
' the session into the session and its app settings when constructed. It also acts as the
' application-wide handler for unhandled UI-thread exceptions: ThreadException maps each exception
' type to a message box. Along the way it rolls back any pending transaction on unexpected errors,
' logs off and restarts for logged-off exceptions, and exits the application if the handler itself
' throws. GetRealMDIClientArea reports the client area left after controls docked at the sides.
Option Strict On
Option Explicit On 
Imports System.Windows.Forms
Imports ValleRo
Imports BrideLia
Imports TalbedexBatchCom

Public Class frmMainMDIBase
    ''' <summary>
    ''' When true, RemotingException is handled silently; the handler reads the backing field
    ''' _ServerErrorAndClosingDownFlag directly.
    ''' </summary>
    Friend Shared Property ServerErrorAndClosingDownFlag As Boolean

    ''' <summary>
    ''' Holds the most recently constructed form.
    ''' </summary>
    Friend Shared Instance As frmMainMDIBase

    ''' <summary>
    ''' Shortcut to Talbedex.Session; the constructor and the exception handler cast it to
    ''' BrideLia.Session to reach options, settings and transactions.
    ''' </summary>
    Private Shared ReadOnly Property Session() As BrideLia.DataAware.DataAwareSession
        Get
            Return Talbedex.Session
        End Get
    End Property

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Instance = Me
        'Add any initialization after the InitializeComponent() call
        If Session Is Nothing Then Return
        Dim smO As VeltaRia.TOptions = CType(Session, BrideLia.Session).GetSAMModuleOptions()
        ' With change management off, audit trail prompting, electronic signature, the trail
        ' itself and review notices are switched off inside one BeginEdit/EndEdit pair.
        If Not smO.OptionChangeManagement Then
            CType(Session, BrideLia.Session).AppSettings.BeginEdit()
            CType(Session, BrideLia.Session).AppSettings.AuditTrail.AskDescription = False
            CType(Session, BrideLia.Session).AppSettings.AuditTrail.ElectronicSignature = False
            CType(Session, BrideLia.Session).AppSettings.AuditTrail.Enabled = False
            CType(Session, BrideLia.Session).AppSettings.AuditTrail.ReviewNotice = False
            CType(Session, BrideLia.Session).AppSettings.EndEdit()
        End If
        Session.CalibratorManufacturerSetting(-3, smO.OptionDhComm)
        Session.CalibratorManufacturerSetting(-4, smO.OptionDruckComm)
        Session.CalibratorManufacturerSetting(-2, smO.OptionFlukeComm)
        Session.CalibratorManufacturerSetting(-9, smO.OptionOmegaComm)
        Session.FlukeOptionSetting(smO.OptionFlukeComm)
        Session.WeightOptionSetting(smO.OptionScaleCalibration)
        Session.MaintenanceInspectionOptionSetting(smO.OptionMaintenanceInspection)
        Session.ELVILIXLightOptionSetting(smO.OptionLightVersion)
        ' Registered only when a session exists, because the early Return above skips this line;
        ' each constructed form adds one more handler.
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Me.ThreadException
    End Sub

#End Region

    ''' <summary>
    ''' The first matching branch wins, and TypeOf also matches derived types, so a new exception
    ''' type must be placed before any base type it derives from.
    ''' </summary>
    Public Sub ThreadException(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)
        Try
            If TypeOf t.Exception Is System.NotImplementedException Then
                MessageBox.Show("This functionality has still to be implemented.", "Not Implemented Error")
            ElseIf TypeOf t.Exception Is BxLoggedOffErrorMessageException Then
                MessageBox.Show(Me, t.Exception.Message, CType(t.Exception, BxLoggedOffErrorMessageException).Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' After the user is told, any Calibint started by this instance is stopped before
                ' logging off and restarting.
                RalvaRa.ErrorForm.KillCalibintIfRunningFromThisInstance()
                AppHandlerBase.LogOffAndRestart()
            ElseIf TypeOf t.Exception Is System.Data.OleDb.OleDbException Then
                Dim sHeading As String
                Dim sText As String
                ' These two error codes show a message without a rollback; any other OLE DB error
                ' rolls back a pending transaction and shows its own message.
                If CType(t.Exception, System.Data.OleDb.OleDbException).ErrorCode = -2147217871 Then
                    sHeading = TalbedexLang.LangMan.GetuniversalText("error_heading", "Error")
                    sText = TalbedexLang.LangMan.GetDialogText("RecordLocked", "Record is locked by another user.")
                    MessageBox.Show(sText, sHeading, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf CType(t.Exception, System.Data.OleDb.OleDbException).ErrorCode = -2147217873 Then
                    sHeading = TalbedexLang.LangMan.GetuniversalText("error_heading", "Error")
                    sText = t.Exception.Message
                    MessageBox.Show(sText, sHeading, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' A failed rollback is swallowed so the message below is still shown.
                    Try
                        If CType(Session, BrideLia.Session).IsTransactionPending() Then
                            CType(Session, BrideLia.Session).RollbackTransaction()
                        End If
                    Catch
                    End Try
                    MessageBox.Show(Me, t.Exception.Message, "Unexpected error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            ElseIf TypeOf t.Exception Is BxNoErrorMessageException Then
                MessageBox.Show(Me, t.Exception.Message, CType(t.Exception, BxNoErrorMessageException).Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf TypeOf t.Exception Is BxErrorMessageException Then
                MessageBox.Show(Me, t.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf TypeOf t.Exception Is System.UnauthorizedAccessException Then
                MessageBox.Show(Me, "You do not have the required privileges to perform this action.", "Unauthorized Access", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf TypeOf t.Exception Is System.InvalidOperationException Then
                MessageBox.Show(Me, t.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf TypeOf t.Exception Is System.Net.Sockets.SocketException Then
                MessageBox.Show(Me, "Can't access ELVILIX server.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf TypeOf t.Exception Is System.Runtime.Remoting.RemotingException Then
                ' Once the flag is set, remoting failures produce no further warnings.
                If Not _ServerErrorAndClosingDownFlag Then
                    MessageBox.Show(Me, "Error accessing object on ELVILIX server. The error message was '" & t.Exception.Message & "'. In order to avoid this error message you can try to close and then reopen the object or window you are trying access.", "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                ' Any other exception rolls back a pending transaction first, so the session is
                ' not left mid-transaction before the user sees the message.
                Try
                    If CType(Session, BrideLia.Session).IsTransactionPending() Then
                        CType(Session, BrideLia.Session).RollbackTransaction()
                    End If
                Catch
                End Try
                MessageBox.Show(Me, t.Exception.Message, "Unexpected error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            RalvaRa.ErrorForm.KillCalibintIfRunningFromThisInstance()
            Application.Exit()
        End Try
    End Sub

    ''' <summary>
    ''' Only width is reduced, by each control docked Left or Right; for example, a client width of
    ''' 1200 with a 215-wide left-docked panel gives 985. Height is returned unchanged, so top- or
    ''' bottom-docked controls are not subtracted.
    ''' </summary>
    Public Function GetRealMDIClientArea() As Drawing.Size
        Dim newWidth As Integer = ClientSize.Width
        Dim newHeight As Integer = ClientSize.Height
        Dim c As Control
        For Each c In Controls
            If ((c.Dock = DockStyle.Left) Or (c.Dock = DockStyle.Right)) Then newWidth -= c.Width
        Next
        Return New Drawing.Size(newWidth, newHeight)
    End Function
End Class
