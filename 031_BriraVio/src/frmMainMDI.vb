Option Explicit On

Imports VeltaRia

Partial Public Class frmMainMDI
    Inherits QualeRia.frmMainMDIBase

#Region " Variables "

    ''' <summary>
    ''' Nothing until assigned, so members called on it before then throw NullReferenceException.
    ''' </summary>
    Private _appHandler As AppHandler
    ''' <summary>
    ''' Disposing this container disposes every component that was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets methods with a Handles clause naming it receive its events.
    ''' Assigning a new control to the field detaches those handlers from the old one and attaches
    ''' them to the new one, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents panItem1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents panItemStart As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these menu items, not only this form
    ''' or its partial declarations. The fields stay Nothing, and raise no events, until something
    ''' assigns them.
    ''' </summary>
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUIEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUISave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportDesign As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLabelPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLabelDesign As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The numbered MenuItem fields carry no role in their names, so what each one does can be
    ''' learned only from the code that creates, places and handles it.
    ''' </summary>
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsAuditTrail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportDocumentLayouts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportDocumentLayouts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewProperties As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewDevices As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewPositionSets As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewDeviceSets As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MenuItem.Click is raised on the UI thread when the user picks the item or presses its
    ''' shortcut, so a long-running Click handler blocks the whole form just as a long Tick handler
    ''' does.
    ''' </summary>
    Friend WithEvents mnuHelpELVILIX As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsSecurity As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDBWizard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDBDeviceManufacturers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDBCalibrators As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDBLists As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.MenuItem
    Friend WithEvents helpSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowCascade As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowTileHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowTileVertical As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileLogoff As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFuncTemplate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHistoryTrendDesign As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintHistoryTrend As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDocumentHistoryTrend As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewHistoryTrend As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update controls
    ''' directly, but the window stops responding while the handler runs.
    ''' </summary>
    Friend WithEvents TimerInfo As System.Windows.Forms.Timer
    ''' <summary>
    ''' These items share the System.Windows.Forms.MenuItem type with the rest, so they belong to
    ''' the MainMenu and ContextMenu model and go into a Menu's MenuItems collection, not into a
    ''' ToolStrip.
    ''' </summary>
    Friend WithEvents mnuVelleliaTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCalculationsELVILIX As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportVariablesELVILIX As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC2PC As System.Windows.Forms.MenuItem
#End Region

    ''' <summary>
    ''' Despite its name, TabPage1 is an Integer, so it holds a number rather than a TabPage
    ''' control, and it reads 0 until code assigns it.
    ''' </summary>
    Private TabPage1 As Integer
    ''' <summary>
    ''' Both flags start False and stay False until code sets them.
    ''' </summary>
    Private _ManualEntryEnabled As Boolean
    ''' <summary>
    ''' Private scope means only frmMainMDI itself, across all its partial declarations, can read or
    ''' change these flags. Classes deriving from it cannot, and neither can other code in the
    ''' assembly.
    ''' </summary>
    Private _HistoryTrendEnabled As Boolean
    ''' <summary>
    ''' Nothing until assigned, so members called on it before then throw NullReferenceException.
    ''' </summary>
    Private _samOptions As TOptions

End Class
