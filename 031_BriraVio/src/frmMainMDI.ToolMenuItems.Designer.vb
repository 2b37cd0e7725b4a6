Partial Public Class frmMainMDI
    Inherits QualeRia.frmMainMDIBase

    Friend WithEvents mnuMC4PC As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC5CDemo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC5DViewer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC5DDSender As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC5IViewer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC5PRTTool As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC6DLViewer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC6RController As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC6DDInstaller As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC6ConfigurationViewer As System.Windows.Forms.MenuItem
    Friend WithEvents tabWorkOrder As System.Windows.Forms.TabPage
    Friend WithEvents WorkOrders1 As QualeRia.AppComp.WorkOrders
    Friend WithEvents mnuSecurityChangeMobilePassword As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHistoryTrendPrint As System.Windows.Forms.MenuItem
End Class
