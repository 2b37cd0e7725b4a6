Namespace AppComp
Partial Class TreeBase
    Inherits System.Windows.Forms.UserControl

    Protected WithEvents treeResults As NorleRen.Tree.EllaLinTreeView

    Protected WithEvents mnuNode As System.Windows.Forms.ContextMenu
    Protected WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Protected WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Protected WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Protected WithEvents mnuPrintLabels As System.Windows.Forms.MenuItem
    Protected WithEvents mnuPrintReports As System.Windows.Forms.MenuItem

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuOpen = New System.Windows.Forms.MenuItem()
        Me.mnuCalibrationSend = New System.Windows.Forms.MenuItem()
        Me.mnuPrintReports = New System.Windows.Forms.MenuItem()
        Me.mnuPrintCertificates = New System.Windows.Forms.MenuItem()
        Me.mnuNode = New System.Windows.Forms.ContextMenu()
        Me.mnuNew = New System.Windows.Forms.MenuItem()
        Me.mnuNewNode = New System.Windows.Forms.MenuItem()
        Me.mnuNewPosition = New System.Windows.Forms.MenuItem()
        Me.mnuNewDevice = New System.Windows.Forms.MenuItem()
        Me.mnuNewFunction = New System.Windows.Forms.MenuItem()
        Me.mnuNewCalibrationProcedure = New System.Windows.Forms.MenuItem()
        Me.mnuNewMaintPlan = New System.Windows.Forms.MenuItem()
        Me.mnuCopy = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuCheckOut = New System.Windows.Forms.MenuItem()
        Me.mnuCheckIn = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuCalibration = New System.Windows.Forms.MenuItem()
        Me.mnuCalibrationReceive = New System.Windows.Forms.MenuItem()
        Me.mnuCalibrationManualEntry = New System.Windows.Forms.MenuItem()
        Me.mnuPrint = New System.Windows.Forms.MenuItem()
        Me.mnuPrintLabels = New System.Windows.Forms.MenuItem()
        Me.mnuPrintHistoryTrend = New System.Windows.Forms.MenuItem()
        Me.mnuHistory = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.mnuLock = New System.Windows.Forms.MenuItem()
        Me.mnuUnlock = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.mnuChangeWOStatus = New System.Windows.Forms.MenuItem()
        Me.mnuCompleteWorkOrder = New System.Windows.Forms.MenuItem()
        Me.mnuCancelWorkOrder = New System.Windows.Forms.MenuItem()
        Me.treeResults = New NorleRen.Tree.EllaLinTreeView()
        Me.SuspendLayout()
        '
        'mnuOpen
        '
        Me.mnuOpen.Index = 0
        Me.mnuOpen.Text = "Open"
        '
        'mnuCalibrationSend
        '
        Me.mnuCalibrationSend.Index = 0
        Me.mnuCalibrationSend.Text = "Send..."
        '
        'mnuPrintReports
        '
        Me.mnuPrintReports.Index = 1
        Me.mnuPrintReports.Text = "Reports..."
        '
        'mnuPrintCertificates
        '
        Me.mnuPrintCertificates.Index = 0
        Me.mnuPrintCertificates.Text = "Certificates..."
        '
        'mnuNode
        '
        Me.mnuNode.MenuItems.AddRange(New System.Windows.Forms.MenuItem(){Me.mnuOpen, Me.mnuNew, Me.mnuCopy, Me.MenuItem3, Me.mnuCheckOut, Me.mnuCheckIn, Me.MenuItem1, Me.mnuCalibration, Me.mnuPrint, Me.mnuHistory, Me.MenuItem4, Me.mnuLock, Me.mnuUnlock, Me.MenuItem2, Me.mnuDelete, Me.MenuItem5, Me.mnuChangeWOStatus})
        '
        'mnuNew
        '
        Me.mnuNew.Index = 1
        Me.mnuNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem(){Me.mnuNewNode, Me.mnuNewPosition, Me.mnuNewDevice, Me.mnuNewFunction, Me.mnuNewCalibrationProcedure, Me.mnuNewMaintPlan})
        Me.mnuNew.Text = "New"
        '
        'mnuNewNode
        '
        Me.mnuNewNode.Index = 0
        Me.mnuNewNode.Text = "Node..."
        '
        'mnuNewPosition
        '
        Me.mnuNewPosition.Index = 1
        Me.mnuNewPosition.Text = "Position..."
        '
        'mnuNewDevice
        '
        Me.mnuNewDevice.Index = 2
        Me.mnuNewDevice.Text = "Device..."
        '
        'mnuNewFunction
        '
        Me.mnuNewFunction.Index = 3
        Me.mnuNewFunction.Text = "Function..."
        '
        'mnuNewCalibrationProcedure
        '
        Me.mnuNewCalibrationProcedure.Index = 4
        Me.mnuNewCalibrationProcedure.Text = "Calibration procedure..."
        '
        'mnuNewMaintPlan
        '
        Me.mnuNewMaintPlan.Index = 5
        Me.mnuNewMaintPlan.Text = "Maintenance Plan..."
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 2
        Me.mnuCopy.Text = "Copy"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "-"
        '
        'mnuCheckOut
        '
        Me.mnuCheckOut.Index = 4
        Me.mnuCheckOut.Text = "Check Out"
        '
        'mnuCheckIn
        '
        Me.mnuCheckIn.Index = 5
        Me.mnuCheckIn.Text = "Check In"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 6
        Me.MenuItem1.Text = "-"
        '
        'mnuCalibration
        '
        Me.mnuCalibration.Index = 7
        Me.mnuCalibration.MenuItems.AddRange(New System.Windows.Forms.MenuItem(){Me.mnuCalibrationSend, Me.mnuCalibrationReceive, Me.mnuCalibrationManualEntry})
        Me.mnuCalibration.Text = "Calibration"
        '
        'mnuCalibrationReceive
        '
        Me.mnuCalibrationReceive.Index = 1
        Me.mnuCalibrationReceive.Text = "Receive..."
        '
        'mnuCalibrationManualEntry
        '
        Me.mnuCalibrationManualEntry.Index = 2
        Me.mnuCalibrationManualEntry.Text = "Manual Entry..."
        '
        'mnuPrint
        '
        Me.mnuPrint.Index = 8
        Me.mnuPrint.MenuItems.AddRange(New System.Windows.Forms.MenuItem(){Me.mnuPrintCertificates, Me.mnuPrintReports, Me.mnuPrintLabels, Me.mnuPrintHistoryTrend})
        Me.mnuPrint.Text = "Print"
        '
        'mnuPrintLabels
        '
        Me.mnuPrintLabels.Index = 2
        Me.mnuPrintLabels.Text = "Labels..."
        '
        'mnuPrintHistoryTrend
        '
        Me.mnuPrintHistoryTrend.Index = 3
        Me.mnuPrintHistoryTrend.Text = "History Trend..."
        '
        'mnuHistory
        '
        Me.mnuHistory.Index = 9
        Me.mnuHistory.Text = "History Trend"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 10
        Me.MenuItem4.Text = "-"
        '
        'mnuLock
        '
        Me.mnuLock.Index = 11
        Me.mnuLock.Text = "Lock"
        '
        'mnuUnlock
        '
        Me.mnuUnlock.Index = 12
        Me.mnuUnlock.Text = "Unlock"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 13
        Me.MenuItem2.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 14
        Me.mnuDelete.Text = "Delete"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 15
        Me.MenuItem5.Text = "-"
        '
        'mnuChangeWOStatus
        '
        Me.mnuChangeWOStatus.Index = 16
        Me.mnuChangeWOStatus.MenuItems.AddRange(New System.Windows.Forms.MenuItem(){Me.mnuCompleteWorkOrder, Me.mnuCancelWorkOrder})
        Me.mnuChangeWOStatus.Text = "Work Order"
        '
        'mnuCompleteWorkOrder
        '
        Me.mnuCompleteWorkOrder.Index = 0
        Me.mnuCompleteWorkOrder.Text = "Complete Work Order"
        '
        'mnuCancelWorkOrder
        '
        Me.mnuCancelWorkOrder.Index = 1
        Me.mnuCancelWorkOrder.Text = "Cancel Work Order"
        '
        'treeResults
        '
        Me.treeResults.AllowDrop = True
        Me.treeResults.BxInitialLevels = 1
        Me.treeResults.BxMaxLevels = 0
        Me.treeResults.BxSelectedCarrierNode = CType(Nothing, NorleRen.Tree.CarrierNode)
        Me.treeResults.BxSelectedObject = CType(Nothing, ValleRo.RenleRo.Base)
        Me.treeResults.BxSelectEnabled = True
        Me.treeResults.BxShowTreeViewItemCount = False
        Me.treeResults.BxTreeHandler = CType(Nothing, NorleRen.Tree.ITreeHandler)
        Me.treeResults.BxTreeSource = CType(Nothing, ValleRo.ITreeDataSource)
        Me.treeResults.ContextMenu = Me.mnuNode
        Me.treeResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeResults.HideSelection = False
        Me.treeResults.Location = New System.Drawing.Point(4, 4)
        Me.treeResults.Name = "treeResults"
        Me.treeResults.ShowNodeToolTips = True
        Me.treeResults.ShowRootLines = False
        Me.treeResults.Size = New System.Drawing.Size(184, 267)
        Me.treeResults.TabIndex = 1
        '
        'TreeBase
        '
        Me.Controls.Add(Me.treeResults)
        Me.Name = "TreeBase"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(192, 275)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewNode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewPosition As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewDevice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewFunction As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewMaintPlan As System.Windows.Forms.MenuItem
    Protected WithEvents mnuCalibrationSend As System.Windows.Forms.MenuItem
    Protected WithEvents mnuCalibration As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCalibrationReceive As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCalibrationManualEntry As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Protected WithEvents mnuPrintCertificates As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewCalibrationProcedure As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHistory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheckOut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheckIn As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeWOStatus As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCompleteWorkOrder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCancelWorkOrder As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLock As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUnlock As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Protected WithEvents mnuPrintHistoryTrend As System.Windows.Forms.MenuItem

End Class
End Namespace
