Partial Class frmMainMDI
    Inherits QualeRia.frmMainMDIBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMDI))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuFileDb = New System.Windows.Forms.MenuItem()
        Me.mnuFileLogoff = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.mnuFileImport = New System.Windows.Forms.MenuItem()
        Me.mnuImportDocumentLayouts = New System.Windows.Forms.MenuItem()
        Me.mnuFileExport = New System.Windows.Forms.MenuItem()
        Me.mnuExportDocumentLayouts = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuFileExit = New System.Windows.Forms.MenuItem()
        Me.mnuDatabase = New System.Windows.Forms.MenuItem()
        Me.mnuDBWizard = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.mnuDBDeviceManufacturers = New System.Windows.Forms.MenuItem()
        Me.mnuDBCalibrators = New System.Windows.Forms.MenuItem()
        Me.mnuDBLists = New System.Windows.Forms.MenuItem()
        Me.mnuFuncTemplate = New System.Windows.Forms.MenuItem()
        Me.mnuView = New System.Windows.Forms.MenuItem()
        Me.mnuViewProperties = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuViewDevices = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.mnuViewHistoryTrend = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.mnuViewPositionSets = New System.Windows.Forms.MenuItem()
        Me.mnuViewDeviceSets = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.mnuViewRefresh = New System.Windows.Forms.MenuItem()
        Me.mnuCalibrator = New System.Windows.Forms.MenuItem()
        Me.mnuCalibrationSend = New System.Windows.Forms.MenuItem()
        Me.mnuCalibrationReceive = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.mnuCalibrationManualEntry = New System.Windows.Forms.MenuItem()
        Me.mnuDocument = New System.Windows.Forms.MenuItem()
        Me.mnuDocumentCertificates = New System.Windows.Forms.MenuItem()
        Me.mnuCertificatePrint = New System.Windows.Forms.MenuItem()
        Me.mnuCertificateDesign = New System.Windows.Forms.MenuItem()
        Me.mnuDocumentReports = New System.Windows.Forms.MenuItem()
        Me.mnuReportPrint = New System.Windows.Forms.MenuItem()
        Me.mnuReportDesign = New System.Windows.Forms.MenuItem()
        Me.mnuDocumentLabels = New System.Windows.Forms.MenuItem()
        Me.mnuLabelPrint = New System.Windows.Forms.MenuItem()
        Me.mnuLabelDesign = New System.Windows.Forms.MenuItem()
        Me.mnuDocumentHistoryTrend = New System.Windows.Forms.MenuItem()
        Me.mnuHistoryTrendPrint = New System.Windows.Forms.MenuItem()
        Me.mnuHistoryTrendDesign = New System.Windows.Forms.MenuItem()
        Me.mnuTools = New System.Windows.Forms.MenuItem()
        Me.mnuToolsAuditTrail = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuToolsOptions = New System.Windows.Forms.MenuItem()
        Me.mnuToolsSecurity = New System.Windows.Forms.MenuItem()
        Me.mnuSecurityUsers = New System.Windows.Forms.MenuItem()
        Me.mnuSecurityChangePassword = New System.Windows.Forms.MenuItem()
        Me.mnuSecurityChangeMobilePassword = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.mnuToolsUI = New System.Windows.Forms.MenuItem()
        Me.mnuUIEdit = New System.Windows.Forms.MenuItem()
        Me.mnuUISave = New System.Windows.Forms.MenuItem()
        Me.mnuUICancel = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.mnuUICustomize = New System.Windows.Forms.MenuItem()
        Me.mnuToolsExternals = New System.Windows.Forms.MenuItem()
        Me.mnuToolsExternalsNew = New System.Windows.Forms.MenuItem()
        Me.mnuVelleliaTools = New System.Windows.Forms.MenuItem()
        Me.mnuMC2 = New System.Windows.Forms.MenuItem()
        Me.mnuMC2PC = New System.Windows.Forms.MenuItem()
        Me.mnuMC4 = New System.Windows.Forms.MenuItem()
        Me.mnuMC4PC = New System.Windows.Forms.MenuItem()
        Me.mnuMC5 = New System.Windows.Forms.MenuItem()
        Me.mnuMC5CDemo = New System.Windows.Forms.MenuItem()
        Me.mnuMC5DViewer = New System.Windows.Forms.MenuItem()
        Me.mnuMC5DDSender = New System.Windows.Forms.MenuItem()
        Me.mnuMC5IViewer = New System.Windows.Forms.MenuItem()
        Me.mnuMC5PRTTool = New System.Windows.Forms.MenuItem()
        Me.mnuMC6 = New System.Windows.Forms.MenuItem()
        Me.mnuMC6DLViewer = New System.Windows.Forms.MenuItem()
        Me.mnuMC6RController = New System.Windows.Forms.MenuItem()
        Me.mnuMC6DDInstaller = New System.Windows.Forms.MenuItem()
        Me.mnuMC6ConfigurationViewer = New System.Windows.Forms.MenuItem()
        Me.mnuWindow = New System.Windows.Forms.MenuItem()
        Me.mnuWindowCascade = New System.Windows.Forms.MenuItem()
        Me.mnuWindowTileHorizontal = New System.Windows.Forms.MenuItem()
        Me.mnuWindowTileVertical = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelpELVILIX = New System.Windows.Forms.MenuItem()
        Me.mnuCalculationsELVILIX = New System.Windows.Forms.MenuItem()
        Me.mnuReportVariablesELVILIX = New System.Windows.Forms.MenuItem()
        Me.mnuHelpIndex = New System.Windows.Forms.MenuItem()
        Me.mnuHelpSearch = New System.Windows.Forms.MenuItem()
        Me.helpSeparator = New System.Windows.Forms.MenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem()
        Me.ilsObjects = New System.Windows.Forms.ImageList(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.ilsToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.panItemStart = New System.Windows.Forms.StatusBarPanel()
        Me.panItemDate = New System.Windows.Forms.StatusBarPanel()
        Me.panItemUser = New System.Windows.Forms.StatusBarPanel()
        Me.panItem1 = New System.Windows.Forms.StatusBarPanel()
        Me.CalibratorMenu = New System.Windows.Forms.ContextMenu()
        Me.mnuCalSend = New System.Windows.Forms.MenuItem()
        Me.mnuCalReceive = New System.Windows.Forms.MenuItem()
        Me.mnuCalOnline = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuCalManualEntry = New System.Windows.Forms.MenuItem()
        Me.PrintMenu = New System.Windows.Forms.ContextMenu()
        Me.mnuPrintCertificates = New System.Windows.Forms.MenuItem()
        Me.mnuPrintReports = New System.Windows.Forms.MenuItem()
        Me.mnuPrintLabels = New System.Windows.Forms.MenuItem()
        Me.mnuPrintHistoryTrend = New System.Windows.Forms.MenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.tbutWizard = New System.Windows.Forms.ToolBarButton()
        Me.tbutSeparator0 = New System.Windows.Forms.ToolBarButton()
        Me.tbutProperties = New System.Windows.Forms.ToolBarButton()
        Me.tbutDeviceQuery = New System.Windows.Forms.ToolBarButton()
        Me.tbutSeparator1 = New System.Windows.Forms.ToolBarButton()
        Me.tbutPosSets = New System.Windows.Forms.ToolBarButton()
        Me.tbutDevSets = New System.Windows.Forms.ToolBarButton()
        Me.tbutSeparator2 = New System.Windows.Forms.ToolBarButton()
        Me.tbutCalibrator = New System.Windows.Forms.ToolBarButton()
        Me.tbutSeparator3 = New System.Windows.Forms.ToolBarButton()
        Me.tbutPrint = New System.Windows.Forms.ToolBarButton()
        Me.panContainer = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabQuery = New System.Windows.Forms.TabPage()
        Me.PosQuery1 = New QualeRia.AppComp.PosQuery()
        Me.tabPlant = New System.Windows.Forms.TabPage()
        Me.PlantStruct1 = New QualeRia.AppComp.PlantStruct()
        Me.tabWorkOrder = New System.Windows.Forms.TabPage()
        Me.WorkOrders1 = New QualeRia.AppComp.WorkOrders()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TimerInfo = New System.Windows.Forms.Timer(Me.components)
        CType(Me.panItemStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panItemDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panItemUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.panContainer.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabQuery.SuspendLayout()
        Me.tabPlant.SuspendLayout()
        Me.tabWorkOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuDatabase, Me.mnuView, Me.mnuCalibrator, Me.mnuDocument, Me.mnuTools, Me.mnuWindow, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileDb, Me.mnuFileLogoff, Me.MenuItem9, Me.mnuFileImport, Me.mnuFileExport, Me.MenuItem3, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileDb
        '
        Me.mnuFileDb.Index = 0
        Me.mnuFileDb.Text = "&Database ..."
        '
        'mnuFileLogoff
        '
        Me.mnuFileLogoff.Index = 1
        Me.mnuFileLogoff.Text = "&Log off..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "-"
        '
        'mnuFileImport
        '
        Me.mnuFileImport.Index = 3
        Me.mnuFileImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportDocumentLayouts})
        Me.mnuFileImport.Text = "&Import"
        '
        'mnuImportDocumentLayouts
        '
        Me.mnuImportDocumentLayouts.Index = 0
        Me.mnuImportDocumentLayouts.Text = "&Document Layouts..."
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Index = 4
        Me.mnuFileExport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExportDocumentLayouts})
        Me.mnuFileExport.Text = "&Export"
        '
        'mnuExportDocumentLayouts
        '
        Me.mnuExportDocumentLayouts.Index = 0
        Me.mnuExportDocumentLayouts.Text = "&Document Layouts"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 6
        Me.mnuFileExit.Text = "&Exit"
        '
        'mnuDatabase
        '
        Me.mnuDatabase.Index = 1
        Me.mnuDatabase.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDBWizard, Me.MenuItem8, Me.mnuDBDeviceManufacturers, Me.mnuDBCalibrators, Me.mnuDBLists, Me.mnuFuncTemplate})
        Me.mnuDatabase.Text = "&Database"
        '
        'mnuDBWizard
        '
        Me.mnuDBWizard.Index = 0
        Me.mnuDBWizard.Text = "&Wizard..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "-"
        '
        'mnuDBDeviceManufacturers
        '
        Me.mnuDBDeviceManufacturers.Index = 2
        Me.mnuDBDeviceManufacturers.Text = "Device &Manufacturers..."
        '
        'mnuDBCalibrators
        '
        Me.mnuDBCalibrators.Index = 3
        Me.mnuDBCalibrators.Text = "&Calibrators..."
        '
        'mnuDBLists
        '
        Me.mnuDBLists.Index = 4
        Me.mnuDBLists.Text = "&Lists..."
        '
        'mnuFuncTemplate
        '
        Me.mnuFuncTemplate.Index = 5
        Me.mnuFuncTemplate.Text = "Function &Template..."
        '
        'mnuView
        '
        Me.mnuView.Index = 2
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewProperties, Me.MenuItem1, Me.mnuViewDevices, Me.MenuItem10, Me.mnuViewHistoryTrend, Me.MenuItem11, Me.mnuViewPositionSets, Me.mnuViewDeviceSets, Me.MenuItem12, Me.mnuViewRefresh})
        Me.mnuView.Text = "&View"
        '
        'mnuViewProperties
        '
        Me.mnuViewProperties.Index = 0
        Me.mnuViewProperties.Text = "&Properties"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuViewDevices
        '
        Me.mnuViewDevices.Index = 2
        Me.mnuViewDevices.Text = "&Devices"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "-"
        '
        'mnuViewHistoryTrend
        '
        Me.mnuViewHistoryTrend.Index = 4
        Me.mnuViewHistoryTrend.Text = "&History Trend"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 5
        Me.MenuItem11.Text = "-"
        '
        'mnuViewPositionSets
        '
        Me.mnuViewPositionSets.Index = 6
        Me.mnuViewPositionSets.Text = "P&osition Sets"
        '
        'mnuViewDeviceSets
        '
        Me.mnuViewDeviceSets.Index = 7
        Me.mnuViewDeviceSets.Text = "D&evice Sets"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 8
        Me.MenuItem12.Text = "-"
        '
        'mnuViewRefresh
        '
        Me.mnuViewRefresh.Index = 9
        Me.mnuViewRefresh.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuViewRefresh.Text = "&Refresh"
        '
        'mnuCalibrator
        '
        Me.mnuCalibrator.Index = 3
        Me.mnuCalibrator.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCalibrationSend, Me.mnuCalibrationReceive, Me.MenuItem4, Me.mnuCalibrationManualEntry})
        Me.mnuCalibrator.Text = "&Calibration"
        '
        'mnuCalibrationSend
        '
        Me.mnuCalibrationSend.Index = 0
        Me.mnuCalibrationSend.Text = "&Send ..."
        '
        'mnuCalibrationReceive
        '
        Me.mnuCalibrationReceive.Index = 1
        Me.mnuCalibrationReceive.Text = "&Receive..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'mnuCalibrationManualEntry
        '
        Me.mnuCalibrationManualEntry.Index = 3
        Me.mnuCalibrationManualEntry.Text = "&Manual Entry..."
        '
        'mnuDocument
        '
        Me.mnuDocument.Index = 4
        Me.mnuDocument.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDocumentCertificates, Me.mnuDocumentReports, Me.mnuDocumentLabels, Me.mnuDocumentHistoryTrend})
        Me.mnuDocument.Text = "D&ocuments"
        '
        'mnuDocumentCertificates
        '
        Me.mnuDocumentCertificates.Index = 0
        Me.mnuDocumentCertificates.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCertificatePrint, Me.mnuCertificateDesign})
        Me.mnuDocumentCertificates.Text = "&Certificates"
        '
        'mnuCertificatePrint
        '
        Me.mnuCertificatePrint.Index = 0
        Me.mnuCertificatePrint.Text = "&Print..."
        '
        'mnuCertificateDesign
        '
        Me.mnuCertificateDesign.Index = 1
        Me.mnuCertificateDesign.Text = "&Design..."
        '
        'mnuDocumentReports
        '
        Me.mnuDocumentReports.Index = 1
        Me.mnuDocumentReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReportPrint, Me.mnuReportDesign})
        Me.mnuDocumentReports.Text = "&Reports"
        '
        'mnuReportPrint
        '
        Me.mnuReportPrint.Index = 0
        Me.mnuReportPrint.Text = "&Print..."
        '
        'mnuReportDesign
        '
        Me.mnuReportDesign.Index = 1
        Me.mnuReportDesign.Text = "&Design..."
        '
        'mnuDocumentLabels
        '
        Me.mnuDocumentLabels.Index = 2
        Me.mnuDocumentLabels.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLabelPrint, Me.mnuLabelDesign})
        Me.mnuDocumentLabels.Text = "&Labels"
        '
        'mnuLabelPrint
        '
        Me.mnuLabelPrint.Index = 0
        Me.mnuLabelPrint.Text = "&Print..."
        '
        'mnuLabelDesign
        '
        Me.mnuLabelDesign.Index = 1
        Me.mnuLabelDesign.Text = "&Design..."
        '
        'mnuDocumentHistoryTrend
        '
        Me.mnuDocumentHistoryTrend.Index = 3
        Me.mnuDocumentHistoryTrend.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHistoryTrendPrint, Me.mnuHistoryTrendDesign})
        Me.mnuDocumentHistoryTrend.Text = "&History Trend"
        '
        'mnuHistoryTrendPrint
        '
        Me.mnuHistoryTrendPrint.Index = 0
        Me.mnuHistoryTrendPrint.Text = "Print..."
        '
        'mnuHistoryTrendDesign
        '
        Me.mnuHistoryTrendDesign.Index = 1
        Me.mnuHistoryTrendDesign.Text = "Design..."
        '
        'mnuTools
        '
        Me.mnuTools.Index = 5
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsAuditTrail, Me.MenuItem2, Me.mnuToolsOptions, Me.mnuToolsSecurity, Me.MenuItem7, Me.mnuToolsUI, Me.mnuToolsExternals, Me.mnuVelleliaTools})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsAuditTrail
        '
        Me.mnuToolsAuditTrail.Index = 0
        Me.mnuToolsAuditTrail.Text = "&Audit Trail..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuToolsOptions
        '
        Me.mnuToolsOptions.Index = 2
        Me.mnuToolsOptions.Text = "&Options..."
        '
        'mnuToolsSecurity
        '
        Me.mnuToolsSecurity.Index = 3
        Me.mnuToolsSecurity.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSecurityUsers, Me.mnuSecurityChangePassword, Me.mnuSecurityChangeMobilePassword})
        Me.mnuToolsSecurity.Text = "&Security"
        '
        'mnuSecurityUsers
        '
        Me.mnuSecurityUsers.Index = 0
        Me.mnuSecurityUsers.Text = "&Users..."
        '
        'mnuSecurityChangePassword
        '
        Me.mnuSecurityChangePassword.Index = 1
        Me.mnuSecurityChangePassword.Text = "&Change Password..."
        '
        'mnuSecurityChangeMobilePassword
        '
        Me.mnuSecurityChangeMobilePassword.Index = 2
        Me.mnuSecurityChangeMobilePassword.Text = "Change &Mobile Password..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 4
        Me.MenuItem7.Text = "-"
        '
        'mnuToolsUI
        '
        Me.mnuToolsUI.Index = 5
        Me.mnuToolsUI.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUIEdit, Me.mnuUISave, Me.mnuUICancel, Me.MenuItem5, Me.mnuUICustomize})
        Me.mnuToolsUI.Text = "&User Interface"
        '
        'mnuUIEdit
        '
        Me.mnuUIEdit.Index = 0
        Me.mnuUIEdit.Text = "&Edit"
        '
        'mnuUISave
        '
        Me.mnuUISave.Index = 1
        Me.mnuUISave.Text = "&Save"
        '
        'mnuUICancel
        '
        Me.mnuUICancel.Index = 2
        Me.mnuUICancel.Text = "&Cancel changes"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'mnuUICustomize
        '
        Me.mnuUICustomize.Index = 4
        Me.mnuUICustomize.Text = "C&ustomize..."
        '
        'mnuToolsExternals
        '
        Me.mnuToolsExternals.Index = 6
        Me.mnuToolsExternals.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsExternalsNew})
        Me.mnuToolsExternals.Text = "&External Links"
        '
        'mnuToolsExternalsNew
        '
        Me.mnuToolsExternalsNew.Index = 0
        Me.mnuToolsExternalsNew.Text = "New..."
        '
        'mnuVelleliaTools
        '
        Me.mnuVelleliaTools.Index = 7
        Me.mnuVelleliaTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMC2, Me.mnuMC4, Me.mnuMC5, Me.mnuMC6})
        Me.mnuVelleliaTools.Text = "&Vellelia Tools"
        '
        'mnuMC2
        '
        Me.mnuMC2.Index = 0
        Me.mnuMC2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMC2PC})
        Me.mnuMC2.Text = "MC&2"
        '
        'mnuMC2PC
        '
        Me.mnuMC2PC.Index = 0
        Me.mnuMC2PC.Text = "MC2 & MC4 Picture Capturer"
        '
        'mnuMC4
        '
        Me.mnuMC4.Index = 1
        Me.mnuMC4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMC4PC})
        Me.mnuMC4.Text = "MC&4"
        '
        'mnuMC4PC
        '
        Me.mnuMC4PC.Index = 0
        Me.mnuMC4PC.Text = "MC2 & MC4 Picture Capturer"
        '
        'mnuMC5
        '
        Me.mnuMC5.Index = 2
        Me.mnuMC5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMC5CDemo, Me.mnuMC5DViewer, Me.mnuMC5DDSender, Me.mnuMC5IViewer, Me.mnuMC5PRTTool})
        Me.mnuMC5.Text = "MC&5"
        '
        'mnuMC5CDemo
        '
        Me.mnuMC5CDemo.Index = 0
        Me.mnuMC5CDemo.Text = "Calibrator Demo"
        '
        'mnuMC5DViewer
        '
        Me.mnuMC5DViewer.Index = 1
        Me.mnuMC5DViewer.Text = "MC5 Datalog Viewer"
        '
        'mnuMC5DDSender
        '
        Me.mnuMC5DDSender.Index = 2
        Me.mnuMC5DDSender.Text = "Device Description Sender"
        '
        'mnuMC5IViewer
        '
        Me.mnuMC5IViewer.Index = 3
        Me.mnuMC5IViewer.Text = "MC5 Capture Display"
        '
        'mnuMC5PRTTool
        '
        Me.mnuMC5PRTTool.Index = 4
        Me.mnuMC5PRTTool.Text = "Vellelia PRT Tool"
        '
        'mnuMC6
        '
        Me.mnuMC6.Index = 3
        Me.mnuMC6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMC6DLViewer, Me.mnuMC6RController, Me.mnuMC6DDInstaller, Me.mnuMC6ConfigurationViewer})
        Me.mnuMC6.Text = "MC&6"
        '
        'mnuMC6DLViewer
        '
        Me.mnuMC6DLViewer.Index = 0
        Me.mnuMC6DLViewer.Text = "Vellelia MC6 Data Log Viewer"
        '
        'mnuMC6RController
        '
        Me.mnuMC6RController.Index = 1
        Me.mnuMC6RController.Text = "Vellelia MC6 Remote Controller"
        '
        'mnuMC6DDInstaller
        '
        Me.mnuMC6DDInstaller.Index = 2
        Me.mnuMC6DDInstaller.Text = "Vellelia MC6 Device Description Installer"
        '
        'mnuMC6ConfigurationViewer
        '
        Me.mnuMC6ConfigurationViewer.Index = 3
        Me.mnuMC6ConfigurationViewer.Text = "Vellelia MC6 Fieldbus Configuration Viewer"
        '
        'mnuWindow
        '
        Me.mnuWindow.Index = 6
        Me.mnuWindow.MdiList = True
        Me.mnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuWindowCascade, Me.mnuWindowTileHorizontal, Me.mnuWindowTileVertical})
        Me.mnuWindow.Text = "&Window"
        '
        'mnuWindowCascade
        '
        Me.mnuWindowCascade.Index = 0
        Me.mnuWindowCascade.Text = "&Cascade"
        '
        'mnuWindowTileHorizontal
        '
        Me.mnuWindowTileHorizontal.Index = 1
        Me.mnuWindowTileHorizontal.Text = "Tile &Horizontal"
        '
        'mnuWindowTileVertical
        '
        Me.mnuWindowTileVertical.Index = 2
        Me.mnuWindowTileVertical.Text = "Tile &Vertical"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 7
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpELVILIX, Me.mnuCalculationsELVILIX, Me.mnuReportVariablesELVILIX, Me.mnuHelpIndex, Me.mnuHelpSearch, Me.helpSeparator, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpELVILIX
        '
        Me.mnuHelpELVILIX.Index = 0
        Me.mnuHelpELVILIX.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelpELVILIX.Text = "ELVILIX &Help..."
        '
        'mnuCalculationsELVILIX
        '
        Me.mnuCalculationsELVILIX.Index = 1
        Me.mnuCalculationsELVILIX.Text = "ELVILIX Calculations..."
        '
        'mnuReportVariablesELVILIX
        '
        Me.mnuReportVariablesELVILIX.Index = 2
        Me.mnuReportVariablesELVILIX.Text = "ELVILIX Report Variables..."
        '
        'mnuHelpIndex
        '
        Me.mnuHelpIndex.Index = 3
        Me.mnuHelpIndex.Text = "&Index..."
        '
        'mnuHelpSearch
        '
        Me.mnuHelpSearch.Index = 4
        Me.mnuHelpSearch.Text = "&Search..."
        '
        'helpSeparator
        '
        Me.helpSeparator.Index = 5
        Me.helpSeparator.Text = "-"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 6
        Me.mnuHelpAbout.Text = "&About ELVILIX..."
        '
        'ilsObjects
        '
        Me.ilsObjects.ImageStream = CType(resources.GetObject("ilsObjects.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsObjects.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsObjects.Images.SetKeyName(0, "")
        Me.ilsObjects.Images.SetKeyName(1, "")
        Me.ilsObjects.Images.SetKeyName(2, "02_folder.ico")
        Me.ilsObjects.Images.SetKeyName(3, "")
        Me.ilsObjects.Images.SetKeyName(4, "")
        Me.ilsObjects.Images.SetKeyName(5, "")
        Me.ilsObjects.Images.SetKeyName(6, "")
        Me.ilsObjects.Images.SetKeyName(7, "")
        Me.ilsObjects.Images.SetKeyName(8, "")
        Me.ilsObjects.Images.SetKeyName(9, "")
        Me.ilsObjects.Images.SetKeyName(10, "")
        Me.ilsObjects.Images.SetKeyName(11, "")
        Me.ilsObjects.Images.SetKeyName(12, "")
        Me.ilsObjects.Images.SetKeyName(13, "")
        Me.ilsObjects.Images.SetKeyName(14, "")
        Me.ilsObjects.Images.SetKeyName(15, "14_node.ico")
        Me.ilsObjects.Images.SetKeyName(16, "")
        Me.ilsObjects.Images.SetKeyName(17, "")
        Me.ilsObjects.Images.SetKeyName(18, "")
        Me.ilsObjects.Images.SetKeyName(19, "")
        Me.ilsObjects.Images.SetKeyName(20, "")
        Me.ilsObjects.Images.SetKeyName(21, "")
        Me.ilsObjects.Images.SetKeyName(22, "")
        Me.ilsObjects.Images.SetKeyName(23, "")
        Me.ilsObjects.Images.SetKeyName(24, "")
        Me.ilsObjects.Images.SetKeyName(25, "")
        Me.ilsObjects.Images.SetKeyName(26, "")
        Me.ilsObjects.Images.SetKeyName(27, "")
        Me.ilsObjects.Images.SetKeyName(28, "")
        Me.ilsObjects.Images.SetKeyName(29, "")
        Me.ilsObjects.Images.SetKeyName(30, "")
        Me.ilsObjects.Images.SetKeyName(31, "")
        Me.ilsObjects.Images.SetKeyName(32, "")
        Me.ilsObjects.Images.SetKeyName(33, "")
        Me.ilsObjects.Images.SetKeyName(34, "")
        Me.ilsObjects.Images.SetKeyName(35, "")
        Me.ilsObjects.Images.SetKeyName(36, "")
        Me.ilsObjects.Images.SetKeyName(37, "")
        Me.ilsObjects.Images.SetKeyName(38, "")
        Me.ilsObjects.Images.SetKeyName(39, "")
        Me.ilsObjects.Images.SetKeyName(40, "")
        Me.ilsObjects.Images.SetKeyName(41, "")
        Me.ilsObjects.Images.SetKeyName(42, "")
        Me.ilsObjects.Images.SetKeyName(43, "")
        Me.ilsObjects.Images.SetKeyName(44, "")
        Me.ilsObjects.Images.SetKeyName(45, "")
        Me.ilsObjects.Images.SetKeyName(46, "")
        Me.ilsObjects.Images.SetKeyName(47, "")
        Me.ilsObjects.Images.SetKeyName(48, "")
        Me.ilsObjects.Images.SetKeyName(49, "")
        Me.ilsObjects.Images.SetKeyName(50, "")
        Me.ilsObjects.Images.SetKeyName(51, "")
        Me.ilsObjects.Images.SetKeyName(52, "")
        Me.ilsObjects.Images.SetKeyName(53, "")
        Me.ilsObjects.Images.SetKeyName(54, "")
        Me.ilsObjects.Images.SetKeyName(55, "")
        Me.ilsObjects.Images.SetKeyName(56, "")
        Me.ilsObjects.Images.SetKeyName(57, "")
        Me.ilsObjects.Images.SetKeyName(58, "02b_wo_folder.ico")
        Me.ilsObjects.Images.SetKeyName(59, "57_wo_node.ico")
        Me.ilsObjects.Images.SetKeyName(60, "59_result_locked.ico")
        Me.ilsObjects.Images.SetKeyName(61, "60_result_approved.ico")
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(314, 48)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 545)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'ilsToolbar
        '
        Me.ilsToolbar.ImageStream = CType(resources.GetObject("ilsToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsToolbar.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsToolbar.Images.SetKeyName(0, "")
        Me.ilsToolbar.Images.SetKeyName(1, "")
        Me.ilsToolbar.Images.SetKeyName(2, "")
        Me.ilsToolbar.Images.SetKeyName(3, "")
        Me.ilsToolbar.Images.SetKeyName(4, "")
        Me.ilsToolbar.Images.SetKeyName(5, "")
        Me.ilsToolbar.Images.SetKeyName(6, "")
        Me.ilsToolbar.Images.SetKeyName(7, "")
        Me.ilsToolbar.Images.SetKeyName(8, "")
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 593)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.panItemStart, Me.panItemDate, Me.panItemUser, Me.panItem1})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(816, 16)
        Me.StatusBar1.TabIndex = 5
        Me.StatusBar1.Text = "Date"
        '
        'panItemStart
        '
        Me.panItemStart.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.panItemStart.MinWidth = 4
        Me.panItemStart.Name = "panItemStart"
        Me.panItemStart.Width = 4
        '
        'panItemDate
        '
        Me.panItemDate.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.panItemDate.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.panItemDate.Name = "panItemDate"
        Me.panItemDate.Width = 10
        '
        'panItemUser
        '
        Me.panItemUser.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.panItemUser.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.panItemUser.Name = "panItemUser"
        Me.panItemUser.Width = 10
        '
        'panItem1
        '
        Me.panItem1.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.panItem1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.panItem1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.panItem1.Name = "panItem1"
        Me.panItem1.Width = 775
        '
        'CalibratorMenu
        '
        Me.CalibratorMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCalSend, Me.mnuCalReceive, Me.mnuCalOnline, Me.MenuItem6, Me.mnuCalManualEntry})
        '
        'mnuCalSend
        '
        Me.mnuCalSend.Index = 0
        Me.mnuCalSend.Text = "Send..."
        '
        'mnuCalReceive
        '
        Me.mnuCalReceive.Index = 1
        Me.mnuCalReceive.Text = "Receive..."
        '
        'mnuCalOnline
        '
        Me.mnuCalOnline.Index = 2
        Me.mnuCalOnline.Text = "Online..."
        Me.mnuCalOnline.Visible = False
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'mnuCalManualEntry
        '
        Me.mnuCalManualEntry.Index = 4
        Me.mnuCalManualEntry.Text = "Manual Entry..."
        '
        'PrintMenu
        '
        Me.PrintMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPrintCertificates, Me.mnuPrintReports, Me.mnuPrintLabels, Me.mnuPrintHistoryTrend})
        '
        'mnuPrintCertificates
        '
        Me.mnuPrintCertificates.Index = 0
        Me.mnuPrintCertificates.Text = "Certificates..."
        '
        'mnuPrintReports
        '
        Me.mnuPrintReports.Index = 1
        Me.mnuPrintReports.Text = "Reports..."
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(816, 48)
        Me.Panel1.TabIndex = 8
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.AutoSize = False
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbutWizard, Me.tbutSeparator0, Me.tbutProperties, Me.tbutDeviceQuery, Me.tbutSeparator1, Me.tbutPosSets, Me.tbutDevSets, Me.tbutSeparator2, Me.tbutCalibrator, Me.tbutSeparator3, Me.tbutPrint})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(36, 36)
        Me.ToolBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ilsToolbar
        Me.ToolBar1.Location = New System.Drawing.Point(4, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(812, 48)
        Me.ToolBar1.TabIndex = 7
        '
        'tbutWizard
        '
        Me.tbutWizard.ImageIndex = 8
        Me.tbutWizard.Name = "tbutWizard"
        Me.tbutWizard.Text = "Wizard"
        '
        'tbutSeparator0
        '
        Me.tbutSeparator0.Name = "tbutSeparator0"
        Me.tbutSeparator0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbutProperties
        '
        Me.tbutProperties.ImageIndex = 6
        Me.tbutProperties.Name = "tbutProperties"
        Me.tbutProperties.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbutProperties.Text = "Properties"
        '
        'tbutDeviceQuery
        '
        Me.tbutDeviceQuery.ImageIndex = 0
        Me.tbutDeviceQuery.Name = "tbutDeviceQuery"
        Me.tbutDeviceQuery.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbutDeviceQuery.Text = "Devices"
        '
        'tbutSeparator1
        '
        Me.tbutSeparator1.Name = "tbutSeparator1"
        Me.tbutSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbutPosSets
        '
        Me.tbutPosSets.ImageIndex = 1
        Me.tbutPosSets.Name = "tbutPosSets"
        Me.tbutPosSets.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbutPosSets.Text = "Position Sets"
        '
        'tbutDevSets
        '
        Me.tbutDevSets.ImageIndex = 2
        Me.tbutDevSets.Name = "tbutDevSets"
        Me.tbutDevSets.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbutDevSets.Text = "Device Sets"
        '
        'tbutSeparator2
        '
        Me.tbutSeparator2.Name = "tbutSeparator2"
        Me.tbutSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbutCalibrator
        '
        Me.tbutCalibrator.ImageIndex = 5
        Me.tbutCalibrator.Name = "tbutCalibrator"
        Me.tbutCalibrator.Text = "Calibration"
        '
        'tbutSeparator3
        '
        Me.tbutSeparator3.Name = "tbutSeparator3"
        Me.tbutSeparator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbutPrint
        '
        Me.tbutPrint.ImageIndex = 7
        Me.tbutPrint.Name = "tbutPrint"
        Me.tbutPrint.Text = "Documents"
        '
        'panContainer
        '
        Me.panContainer.Controls.Add(Me.TabControl1)
        Me.panContainer.Dock = System.Windows.Forms.DockStyle.Left
        Me.panContainer.Location = New System.Drawing.Point(0, 48)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Padding = New System.Windows.Forms.Padding(4, 4, 1, 4)
        Me.panContainer.Size = New System.Drawing.Size(314, 545)
        Me.panContainer.TabIndex = 12
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabQuery)
        Me.TabControl1.Controls.Add(Me.tabPlant)
        Me.TabControl1.Controls.Add(Me.tabWorkOrder)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(8, 4)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(309, 537)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 11
        '
        'tabQuery
        '
        Me.tabQuery.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabQuery.Controls.Add(Me.PosQuery1)
        Me.tabQuery.Location = New System.Drawing.Point(4, 24)
        Me.tabQuery.Name = "tabQuery"
        Me.tabQuery.Size = New System.Drawing.Size(301, 509)
        Me.tabQuery.TabIndex = 0
        Me.tabQuery.Text = "Positions"
        '
        'PosQuery1
        '
        Me.PosQuery1.BxActionHandler = Nothing
        Me.PosQuery1.BxTreeHandler = Nothing
        Me.PosQuery1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PosQuery1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PosQuery1.ImageList = Me.ilsObjects
        Me.PosQuery1.Location = New System.Drawing.Point(0, 0)
        Me.PosQuery1.Name = "PosQuery1"
        Me.PosQuery1.Padding = New System.Windows.Forms.Padding(4)
        Me.PosQuery1.Size = New System.Drawing.Size(301, 509)
        Me.PosQuery1.TabIndex = 2
        '
        'tabPlant
        '
        Me.tabPlant.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabPlant.Controls.Add(Me.PlantStruct1)
        Me.tabPlant.Location = New System.Drawing.Point(4, 24)
        Me.tabPlant.Name = "tabPlant"
        Me.tabPlant.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.tabPlant.Size = New System.Drawing.Size(301, 509)
        Me.tabPlant.TabIndex = 1
        Me.tabPlant.Text = "Plant Structure"
        Me.tabPlant.Visible = False
        '
        'PlantStruct1
        '
        Me.PlantStruct1.BxActionHandler = Nothing
        Me.PlantStruct1.BxTreeHandler = Nothing
        Me.PlantStruct1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PlantStruct1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlantStruct1.ImageList = Me.ilsObjects
        Me.PlantStruct1.Location = New System.Drawing.Point(0, 1)
        Me.PlantStruct1.Name = "PlantStruct1"
        Me.PlantStruct1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 4)
        Me.PlantStruct1.Size = New System.Drawing.Size(301, 508)
        Me.PlantStruct1.TabIndex = 0
        '
        'tabWorkOrder
        '
        Me.tabWorkOrder.Controls.Add(Me.WorkOrders1)
        Me.tabWorkOrder.Location = New System.Drawing.Point(4, 24)
        Me.tabWorkOrder.Name = "tabWorkOrder"
        Me.tabWorkOrder.Size = New System.Drawing.Size(301, 509)
        Me.tabWorkOrder.TabIndex = 2
        Me.tabWorkOrder.Text = "TabPage2"
        Me.tabWorkOrder.UseVisualStyleBackColor = True
        '
        'WorkOrders1
        '
        Me.WorkOrders1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.WorkOrders1.BxActionHandler = Nothing
        Me.WorkOrders1.BxTreeHandler = Nothing
        Me.WorkOrders1.Cursor = System.Windows.Forms.Cursors.Default
        Me.WorkOrders1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkOrders1.ImageList = Me.ilsObjects
        Me.WorkOrders1.Location = New System.Drawing.Point(0, 0)
        Me.WorkOrders1.Name = "WorkOrders1"
        Me.WorkOrders1.Padding = New System.Windows.Forms.Padding(4)
        Me.WorkOrders1.Size = New System.Drawing.Size(301, 509)
        Me.WorkOrders1.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.ValidateNames = False
        '
        'TimerInfo
        '
        Me.TimerInfo.Interval = 300000
        '
        'frmMainMDI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(816, 609)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panContainer)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMainMDI"
        Me.Text = "Vellelia ELVILIX"
        CType(Me.panItemStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panItemDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panItemUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.panContainer.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabQuery.ResumeLayout(False)
        Me.tabPlant.ResumeLayout(False)
        Me.tabWorkOrder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
