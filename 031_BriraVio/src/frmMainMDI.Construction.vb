' Sets up the main MDI window and its lifetime. The constructor labels the title with the license
' tier and subscribes to the shared edit-lock event. It fills the status panels and creates one
' AppHandler that serves all three trees, then sets the text of every menu, popup, toolbar button
' and tab through LangMan from English default strings. Next it adjusts menu visibility, restores
' the saved window placement and, when the program was started with a position or device ID, opens
' the matching windows. Order matters here: appHandler must exist before the trees are wired and
' before the toggle calls, and the placement is read before the size is captured so that size can
' be put back. getNetworkSpeedText rates a response time on panItem1, and Dispose saves the
' placement again and releases the handler.
Imports QualeRia
Imports QualeRia.AppComp
Imports QualeRia.data
Imports QualeRia.data.DefaultConnection
Imports QualeRia.data.DbFunctions
Imports QualeRia.BxMessageBox
Imports ValleRo
Imports ValleRo.RunWithParametersClass
Imports ValleRo.RenleRo
Imports TalbedexLang
Imports TalbedexLang.LangMan
Imports TalbedexLang.LangMan.ReturnTextTypes
Imports NorleRen.Tree
Imports LanviDor
Imports BrideLia


Partial Public Class frmMainMDI
    Inherits frmMainMDIBase

    ''' <summary>
    ''' Resolved once per instance as a field initializer, before the constructor body runs. It is
    ''' the "Tools" subfolder of the executable's startup directory, so a startup folder of
    ''' &lt;startup&gt; gives &lt;startup&gt;\Tools.
    ''' </summary>
    Private _sToolsPath As String = System.IO.Path.Combine(Application.StartupPath.ToString(), "Tools")

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

        ' The base form must be built before InitializeComponent creates this form's own controls
        ' on top of it.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()



        ' The checks run in a fixed order: no license key wins over all, then light, then
        ' enterprise, and professional is the fallback. A session flagged both light and
        ' enterprise therefore shows only "Light", and exactly one suffix is ever appended.
        If CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions.NoLicenseKey Then
            Me.Text &= " " & GetuniversalText("TLicText_EVAL", "Evaluation")
        Else
            If CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions.OptionLightVersion Then
                Me.Text &= " " & GetuniversalText("TLicText_LV", "Light")
            Else
                If CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions.OptionEnterpriseVersion Then
                    Me.Text &= " " & GetuniversalText("TLicText_EV", "Enterprise")
                Else
                    Me.Text &= " " & GetuniversalText("TLicText_PV", "Professional")
                End If
            End If
        End If


        ' Subscribes this form to the shared edit-lock event raised through Talbedex.
        AddHandler Talbedex.UIEditLockChangedEvent, New UIEditLockChangedEventDelegate(AddressOf Me.UIEditLockChangedEventDelegate)


        ' Captured once at construction in long date format, so this code does not update the
        ' panel past midnight.
        Me.panItemDate.Text = DateTime.Now.ToLongDateString
        ' Shown as "user / database", for example "jdoe / Calib" for user jdoe on database Calib.
        Me.panItemUser.Text = CType(Talbedex.Session, BrideLia.Session).User.ToString & " / " & CType(Talbedex.Session, BrideLia.Session).DatabaseName

        ' Takes the form and the object image list. It is created here because the tree wiring
        ' just below and the toggle calls further down both need it, and Dispose releases it.
        appHandler = New AppHandler(Me, ilsObjects)


        'Assign handlers for trees
        PosQuery1.BxActionHandler = appHandler
        ' Each tree gets the same instance for both roles, so actions and tree events from
        ' positions, plant structure and work orders all reach one handler.
        PosQuery1.BxTreeHandler = appHandler
        PlantStruct1.BxActionHandler = appHandler
        PlantStruct1.BxTreeHandler = appHandler
        WorkOrders1.BxActionHandler = appHandler
        WorkOrders1.BxTreeHandler = appHandler


        ' Each call passes the form name, a resource key, an English default with an & mnemonic
        ' marker, and the menu text type. The key, not the control name, is what selects the
        ' translation.
        mnuFile.Text = LangMan.GetFormText("frmMainMDI", "mnuFile", "&File", ReturnTextTypes.MenuText)
        mnuFileDb.Text = LangMan.GetFormText("frmMainMDI", "mnuFileDb", "&Database ...", ReturnTextTypes.MenuText)
        mnuFileLogoff.Text = LangMan.GetFormText("frmMainMDI", "mnuFileLogoff", "&Log off...", ReturnTextTypes.MenuText)

        mnuFileImport.Text = LangMan.GetFormText("frmMainMDI", "mnuFileImport", "&Import", ReturnTextTypes.MenuText)
        ' The import and export document layout items share the key mnuDocumentLayouts but have
        ' different defaults, with and without the ellipsis. A translation for that key gives both
        ' items the same label.
        mnuImportDocumentLayouts.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentLayouts", "&Document Layouts...", ReturnTextTypes.MenuText)

        mnuFileExport.Text = LangMan.GetFormText("frmMainMDI", "mnuFileExport", "&Export", ReturnTextTypes.MenuText)
        mnuExportDocumentLayouts.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentLayouts", "&Document Layouts", ReturnTextTypes.MenuText)

        mnuFileExit.Text = LangMan.GetFormText("frmMainMDI", "mnuFileExit", "&Exit", ReturnTextTypes.MenuText)

        mnuDatabase.Text = LangMan.GetFormText("frmMainMDI", "mnuDatabase", "&Database", ReturnTextTypes.MenuText)
        mnuDBWizard.Text = LangMan.GetFormText("frmMainMDI", "mnuDBWizard", "&Wizard...", ReturnTextTypes.MenuText)

        mnuDBDeviceManufacturers.Text = LangMan.GetFormText("frmMainMDI", "mnuDBDeviceManufacturers", "Device &Manufacturers...", ReturnTextTypes.MenuText)

        mnuDBCalibrators.Text = LangMan.GetFormText("frmMainMDI", "mnuDBCalibrators", "&Calibrators...", ReturnTextTypes.MenuText)
        mnuDBLists.Text = LangMan.GetFormText("frmMainMDI", "mnuDBLists", "&Lists...", ReturnTextTypes.MenuText)

        mnuView.Text = LangMan.GetFormText("frmMainMDI", "mnuView", "&View", ReturnTextTypes.MenuText)
        mnuViewProperties.Text = LangMan.GetFormText("frmMainMDI", "mnuViewProperties", "&Properties", ReturnTextTypes.MenuText)

        mnuViewDevices.Text = LangMan.GetFormText("frmMainMDI", "mnuViewDevices", "&Devices", ReturnTextTypes.MenuText)

        mnuViewHistoryTrend.Text = LangMan.GetFormText("frmMainMDI", "mnuViewHistoryTrend", "&History Trend", ReturnTextTypes.MenuText)
        mnuViewPositionSets.Text = LangMan.GetFormText("frmMainMDI", "mnuViewPositionSets", "P&osition Sets", ReturnTextTypes.MenuText)
        mnuViewDeviceSets.Text = LangMan.GetFormText("frmMainMDI", "mnuViewDeviceSets", "D&evice Sets", ReturnTextTypes.MenuText)


        mnuViewRefresh.Text = LangMan.GetFormText("frmMainMDI", "mnuViewRefresh", "&Refresh", ReturnTextTypes.MenuText)

        mnuCalibrator.Text = LangMan.GetFormText("frmMainMDI", "mnuCalibrator", "&Calibration", ReturnTextTypes.MenuText)
        mnuCalibrationSend.Text = LangMan.GetFormText("frmMainMDI", "mnuCalibrationSend", "&Send ...", ReturnTextTypes.MenuText)
        mnuCalibrationReceive.Text = LangMan.GetFormText("frmMainMDI", "mnuCalibrationReceive", "&Receive...", ReturnTextTypes.MenuText)
        mnuCalibrationManualEntry.Text = LangMan.GetFormText("frmMainMDI", "mnuCalibrationManualEntry", "&Manual Entry...", ReturnTextTypes.MenuText)


        mnuDocument.Text = LangMan.GetFormText("frmMainMDI", "mnuDocument", "D&ocuments", ReturnTextTypes.MenuText)
        mnuDocumentCertificates.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentCertificates", "&Certificates", ReturnTextTypes.MenuText)
        ' The Print and Design items under certificates, reports, labels and history trend all use
        ' the keys mnuDocumentPrint and mnuDocumentDesign. Changing the translation for one of
        ' those keys changes every such item.
        mnuCertificatePrint.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentPrint", "&Print...", ReturnTextTypes.MenuText)
        mnuCertificateDesign.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentDesign", "&Design...", ReturnTextTypes.MenuText)

        mnuDocumentReports.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentReports", "&Reports", ReturnTextTypes.MenuText)
        mnuReportPrint.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentPrint", "&Print...", ReturnTextTypes.MenuText)
        mnuReportDesign.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentDesign", "&Design...", ReturnTextTypes.MenuText)

        mnuDocumentLabels.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentLabels", "&Labels", ReturnTextTypes.MenuText)
        mnuLabelPrint.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentPrint", "&Print...", ReturnTextTypes.MenuText)
        mnuLabelDesign.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentDesign", "&Design...", ReturnTextTypes.MenuText)

        mnuTools.Text = LangMan.GetFormText("frmMainMDI", "mnuTools", "&Tools", ReturnTextTypes.MenuText)
        mnuToolsAuditTrail.Text = LangMan.GetFormText("frmMainMDI", "mnuToolsAuditTrail", "&Audit Trail...", ReturnTextTypes.MenuText)

        mnuToolsOptions.Text = LangMan.GetFormText("frmMainMDI", "mnuToolsOptions", "&Options...", ReturnTextTypes.MenuText)
        mnuToolsSecurity.Text = LangMan.GetFormText("frmMainMDI", "mnuToolsSecurity", "&Security", ReturnTextTypes.MenuText)

        mnuSecurityUsers.Text = LangMan.GetFormText("frmMainMDI", "mnuSecurityUsers", "&Users...", ReturnTextTypes.MenuText)
        mnuSecurityChangePassword.Text = LangMan.GetFormText("frmMainMDI", "mnuSecurityChangePassword", "&Change Password...", ReturnTextTypes.MenuText)
        mnuSecurityChangeMobilePassword.Text = LangMan.GetFormText("frmMainMDI", "mnuSecurityChangeMobilePassword", "Change &Mobile Password...", ReturnTextTypes.MenuText)

        mnuToolsUI.Text = LangMan.GetFormText("frmMainMDI", "mnuToolsUI", "&User Interface", ReturnTextTypes.MenuText)
        mnuUIEdit.Text = LangMan.GetFormText("frmMainMDI", "mnuUIEdit", "&Edit", ReturnTextTypes.MenuText)
        mnuUISave.Text = LangMan.GetFormText("frmMainMDI", "mnuUISave", "&Save", ReturnTextTypes.MenuText)
        mnuUICancel.Text = LangMan.GetFormText("frmMainMDI", "mnuUICancel", "&Cancel changes", ReturnTextTypes.MenuText)
        mnuUICustomize.Text = LangMan.GetFormText("frmMainMDI", "mnuUICustomize", "C&ustomize...", ReturnTextTypes.MenuText)

        mnuToolsExternals.Text = LangMan.GetFormText("frmMainMDI", "mnuToolsExternals", "&External Links", ReturnTextTypes.MenuText)
        mnuVelleliaTools.Text = LangMan.GetFormText("frmMainMDI", "mnuVelleliaTools", "&Vellelia Tools", ReturnTextTypes.MenuText)
        mnuToolsExternalsNew.Text = LangMan.GetFormText("frmMainMDI", "mnuExtNew", "&New...", ReturnTextTypes.MenuText)

        mnuWindow.Text = LangMan.GetFormText("frmMainMDI", "mnuWindow", "&Window", ReturnTextTypes.MenuText)
        mnuWindowCascade.Text = LangMan.GetFormText("frmMainMDI", "mnuWindowCascade", "&Cascade", ReturnTextTypes.MenuText)
        mnuWindowTileHorizontal.Text = LangMan.GetFormText("frmMainMDI", "mnuWindowTileHorizontal", "Tile &Horizontal", ReturnTextTypes.MenuText)
        mnuWindowTileVertical.Text = LangMan.GetFormText("frmMainMDI", "mnuWindowTileVertical", "Tile &Vertical", ReturnTextTypes.MenuText)

        mnuHelp.Text = LangMan.GetFormText("frmMainMDI", "mnuHelp", "&Help", ReturnTextTypes.MenuText)
        mnuHelpELVILIX.Text = LangMan.GetFormText("frmMainMDI", "mnuHelpELVILIX", "ELVILIX &Help...", ReturnTextTypes.MenuText)
        mnuHelpIndex.Text = LangMan.GetFormText("frmMainMDI", "mnuHelpIndex", "&Index...", ReturnTextTypes.MenuText)
        mnuHelpSearch.Text = LangMan.GetFormText("frmMainMDI", "mnuHelpSearch", "&Search...", ReturnTextTypes.MenuText)
        mnuHelpAbout.Text = LangMan.GetFormText("frmMainMDI", "mnuHelpAbout", "&About ELVILIX...", ReturnTextTypes.MenuText)


        'popup menu

        mnuCalSend.Text = LangMan.GetFormText("frmMainMDI", "mnuCalibrationSend", "&Send ...", ReturnTextTypes.MenuText)
        ' The popup calibration items reuse the keys of the main Calibration menu, so both menus
        ' always show the same wording.
        mnuCalReceive.Text = LangMan.GetFormText("frmMainMDI", "mnuCalibrationReceive", "&Receive...", ReturnTextTypes.MenuText)
        mnuCalManualEntry.Text = LangMan.GetFormText("frmMainMDI", "mnuCalibrationManualEntry", "&Manual Entry...", ReturnTextTypes.MenuText)
        mnuPrintCertificates.Text = LangMan.GetFormText("frmMainMDI", "mnuPrintCertificates", "Certificates...", ReturnTextTypes.MenuText)
        mnuPrintReports.Text = LangMan.GetFormText("frmMainMDI", "mnuPrintReports", "Reports...", ReturnTextTypes.MenuText)
        mnuPrintLabels.Text = LangMan.GetFormText("frmMainMDI", "mnuPrintLabels", "Labels...", ReturnTextTypes.MenuText)
        mnuFuncTemplate.Text = LangMan.GetFormText("frmMainMDI", "mnuFunctionTemplate", "Function &Template...", ReturnTextTypes.MenuText)
        mnuDocumentHistoryTrend.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentHistoryTrend", "&History Trend", ReturnTextTypes.MenuText)
        mnuHistoryTrendPrint.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentPrint", "&Print...", ReturnTextTypes.MenuText)
        mnuHistoryTrendDesign.Text = LangMan.GetFormText("frmMainMDI", "mnuDocumentDesign", "&Design...", ReturnTextTypes.MenuText)
        mnuPrintHistoryTrend.Text = LangMan.GetFormText("frmMainMDI", "mnuPrintHistoryTrend", "History Trend...", ReturnTextTypes.MenuText)

        ' The key here, mnuELVILIXCalculations, differs from the control name, mnuCalculationsELVILIX.
        mnuCalculationsELVILIX.Text = LangMan.GetFormText("frmMainMDI", "mnuELVILIXCalculations", "ELVILIX &Calculations...", ReturnTextTypes.MenuText)
        mnuReportVariablesELVILIX.Text = LangMan.GetFormText("frmMainMDI", "mnuReportVariablesELVILIX", "ELVILIX &Report Variables...", ReturnTextTypes.MenuText)

        ' The two picture-capturer items have the same default text but separate keys, so each can
        ' still be translated on its own.
        mnuMC2PC.Text = LangMan.GetFormText("frmMainMDI", "mnuMC2PC", "MC2 & MC4 Picture Capturer", ReturnTextTypes.MenuText)
        mnuMC4PC.Text = LangMan.GetFormText("frmMainMDI", "mnuMC4PC", "MC2 & MC4 Picture Capturer", ReturnTextTypes.MenuText)
        mnuMC5CDemo.Text = LangMan.GetFormText("frmMainMDI", "mnuMC5CDemo", "Calibrator Demo", ReturnTextTypes.MenuText)
        mnuMC5DViewer.Text = LangMan.GetFormText("frmMainMDI", "mnuMC5DViewer", "MC5 Datalog Viewer", ReturnTextTypes.MenuText)
        mnuMC5DDSender.Text = LangMan.GetFormText("frmMainMDI", "mnuMC5DDSender", "Device Description Sender", ReturnTextTypes.MenuText)
        mnuMC5IViewer.Text = LangMan.GetFormText("frmMainMDI", "mnuMC5IViewer", "MC5 Capture Display", ReturnTextTypes.MenuText)
        mnuMC5PRTTool.Text = LangMan.GetFormText("frmMainMDI", "mnuMC5PRTTool", "Vellelia PRT Tool", ReturnTextTypes.MenuText)
        mnuMC6DLViewer.Text = LangMan.GetFormText("frmMainMDI", "mnuMC6DLViewer", "Vellelia MC6 Data Log Viewer", ReturnTextTypes.MenuText)
        mnuMC6RController.Text = LangMan.GetFormText("frmMainMDI", "mnuMC6RController", "Vellelia MC6 Remote Controller", ReturnTextTypes.MenuText)
        mnuMC6DDInstaller.Text = LangMan.GetFormText("frmMainMDI", "mnuMC6DDInstaller", "Vellelia MC6 Device Description Installer", ReturnTextTypes.MenuText)
        mnuMC6ConfigurationViewer.Text = LangMan.GetFormText("frmMainMDI", "mnuMC6ConfigurationViewer", "Vellelia MC6 Fieldbus Configuration Viewer", ReturnTextTypes.MenuText)


        'Toolbar
        tbutWizard.Text = LangMan.GetButtonText("tButWizard", "Wizard", ReturnTextTypes.MenuText)
        ' Toolbar text and tooltips come from GetButtonText and GetToolTipText, which take no form
        ' name, only a key. The button key and the tooltip key for the wizard differ in letter
        ' case.
        tbutWizard.ToolTipText = LangMan.GetToolTipText("tbutWizard", "Wizard for creating a new position", ReturnTextTypes.MenuText)
        tbutProperties.Text = LangMan.GetButtonText("tbutProperties", "Properties", ReturnTextTypes.MenuText)
        tbutProperties.ToolTipText = LangMan.GetToolTipText("tbutProperties", "View properties", ReturnTextTypes.MenuText)
        tbutDeviceQuery.Text = LangMan.GetButtonText("tbutDeviceQuery", "Devices", ReturnTextTypes.MenuText)
        tbutDeviceQuery.ToolTipText = LangMan.GetToolTipText("tbutDeviceQuery", "Devices", ReturnTextTypes.MenuText)
        tbutPosSets.Text = LangMan.GetButtonText("tbutPosSets", "Position Sets", ReturnTextTypes.MenuText)
        tbutPosSets.ToolTipText = LangMan.GetToolTipText("tbutPosSets", "Position sets", ReturnTextTypes.MenuText)
        tbutDevSets.Text = LangMan.GetButtonText("tbutDevSets", "Device Sets", ReturnTextTypes.MenuText)
        tbutDevSets.ToolTipText = LangMan.GetToolTipText("tbutDevSets", "Device sets", ReturnTextTypes.MenuText)
        tbutCalibrator.Text = LangMan.GetButtonText("tbutCalibrator", "Calibration", ReturnTextTypes.MenuText)
        tbutCalibrator.ToolTipText = LangMan.GetToolTipText("tbutCalibrator", "Calibrator send/receive", ReturnTextTypes.MenuText)
        tbutPrint.Text = LangMan.GetButtonText("tbutPrint", "Documents", ReturnTextTypes.MenuText)
        tbutPrint.ToolTipText = LangMan.GetToolTipText("tbutPrint", "Print certificates and lists", ReturnTextTypes.MenuText)

        ' In WinForms a StatusBar shows its own Text only while ShowPanels is false. When panels
        ' are shown, this text is not visible.
        StatusBar1.Text = LangMan.GetFormText("frmMainMDI", "StatusBar1", "Date", ReturnTextTypes.MenuText)

        'Tab Headers
        tabQuery.Text = LangMan.GetFormText("frmMainMDI", "tabQuery", "Positions", ReturnTextTypes.MenuText)
        ' Tab captions are set after the tree controls are wired but do not depend on them.
        tabPlant.Text = LangMan.GetFormText("frmMainMDI", "tabPlant", "Plant Structure", ReturnTextTypes.MenuText)
        tabWorkOrder.Text = LangMan.GetFormText("frmMainMDI", "tabWorkOrder", "Work Orders", ReturnTextTypes.MenuText)

        'Enable/Disable relevant buttons and menus
        SetEnabledButtonsAndMenus()


        ' The database menu is hidden in every edition and log-off is always shown. The
        ' light-version call hides mnuFileDb again, along with more items.
        mnuFileDb.Visible = False
        mnuFileLogoff.Visible = True
        If _samOptions.OptionLightVersion Then ELVILIXLightMenus()


        ' iH and iW hold the size just after the saved placement is restored. They let a temporary
        ' resize for command-line parameters be undone.
        Dim iH As Integer
        Dim iW As Integer

        Dim ff As Form

        ff = Me
        ' Restores the saved placement of the form and panContainer; Dispose writes it back with
        ' FormLocation.Write. It runs before the size is captured, so the restored size is what
        ' gets put back later.
        FormLocation.Read(ff, panContainer)

        iH = Me.Height
        iW = Me.Width
        ' The condition is: parameters were used and at least one of PositionID or DeviceID is
        ' non-empty. The form is then made 1500 high, and the properties window is opened with its
        ' toolbar button shown pushed. And does not short-circuit, but both sides are plain
        ' comparisons.
        If RunWithParametersClass.ParametersUsed And (RunWithParametersClass.PositionID <> "" Or RunWithParametersClass.DeviceID <> "") Then
            Me.Height = 1500

            tbutProperties.Pushed = True
            appHandler.ToggleDataContainerWindow(tbutProperties, False)
        End If
        ' This test does not check ParametersUsed. With PositionID "" and DeviceID "D1", both
        ' blocks run and the device query opens too. With PositionID "P1" and DeviceID "D1", only
        ' the properties window opens.
        If RunWithParametersClass.PositionID = "" And RunWithParametersClass.DeviceID <> "" Then
            tbutDeviceQuery.Pushed = True
            appHandler.ToggleDevQueryWindow(tbutDeviceQuery)
        End If


        ' Interval is in milliseconds, so the timer ticks every 10 seconds once started.
        TimerInfo.Interval = 10000
        TimerInfo.Start()
        ' Same condition as above. It puts back the captured height and width after the windows
        ' were toggled, so the 1500 height lasts only while they open.
        If RunWithParametersClass.ParametersUsed And (RunWithParametersClass.PositionID <> "" Or RunWithParametersClass.DeviceID <> "") Then
            Me.Height = iH
            Me.Width = iW
        End If


    End Sub

    ''' <summary>
    ''' Does nothing in the light version, leaving panItem1 unchanged. Otherwise each call asks the
    ''' session for TestNetworkSpeed and maps the returned milliseconds to a rating.
    ''' </summary>
    Public Sub getNetworkSpeedText()
        If Not _samOptions.OptionLightVersion Then
            Dim resptime As Integer = CType(Talbedex.Session, BrideLia.Session).TestNetworkSpeed
            Dim respTimeTxt As String = LangMan.GetuniversalText("Database_Response_Time", "Database Response Time")

            ' 999999 is checked first and shown as no connection rather than as a slow time.
            If resptime = 999999 Then
                panItem1.Text = respTimeTxt _
                    & ": " & LangMan.GetuniversalText("No_Connection", "No Connection")
            ElseIf resptime < 2 Then
                ' Covers 0 and 1 and always prints "< 1 ms", so a reading of 1 also shows "< 1
                ' ms".
                panItem1.Text = respTimeTxt _
                    & ": " & LangMan.GetuniversalText("Excellent", "Excellent") _
                    & " (< 1 ms)"
            ElseIf resptime < 10 Then
                ' Covers 2 to 9. For example, 7 shows "Good (7 ms)".
                panItem1.Text = respTimeTxt _
                    & ": " & LangMan.GetuniversalText("Good", "Good") _
                    & " (" & resptime & " ms)"
            Else
                ' Covers 10 and up apart from 999999. For example, 25 shows "Slow (25 ms)".
                panItem1.Text = respTimeTxt _
                    & ": " & LangMan.GetuniversalText("Slow", "Slow") _
                    & " (" & resptime & " ms)"
                ' The tooltip is only set here. The other branches leave whatever tooltip panItem1
                ' already has.
                panItem1.ToolTipText = LangMan.GetuniversalText("Slow_Network_Tooltip", "See ELVILIX Manual for more information on how to improve ELVILIX performance in slow networks.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides items not offered in the light version. The constructor calls it after
    ''' SetEnabledButtonsAndMenus, so these hidden states come last.
    ''' </summary>
    Public Sub ELVILIXLightMenus()

        mnuFileDb.Visible = False
        mnuToolsExternals.Visible = False
        mnuReportVariablesELVILIX.Visible = False

    End Sub

    ''' <summary>
    ''' Cleans up resources.
    ''' </summary>
    ''' <param name="disposing">True if resources should be disposed</param>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only on explicit disposal. This mirrors the constructor's FormLocation.Read, so the next
        ' start restores this placement.
        If disposing Then
            Dim ff As Form
            ff = Me
            FormLocation.Write(ff, panContainer)
            ' appHandler is disposed only inside this check, so when components is Nothing it is
            ' not disposed here.
            If Not (components Is Nothing) Then
                components.Dispose()
                appHandler.Dispose()
            End If
        End If
        ' The base form is disposed on both the explicit path and the finalizer path.
        MyBase.Dispose(disposing)

    End Sub

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses in other parts of this partial class can attach
    ''' to these designer controls.
    ''' </summary>
    Protected WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Protected WithEvents Splitter1 As System.Windows.Forms.Splitter
    Protected WithEvents ilsObjects As System.Windows.Forms.ImageList
    Protected WithEvents ilsToolbar As System.Windows.Forms.ImageList
    Protected WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Protected WithEvents panItemDate As System.Windows.Forms.StatusBarPanel

#End Region



End Class
