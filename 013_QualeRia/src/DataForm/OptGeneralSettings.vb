' Shows the general application options in an edit view and writes them back into the session's
' GeneralSettings. The constructor gives each query and unit list the session and fills the combo
' boxes. It also hides controls whose licensed module options are off. BxUpdateFromSource calls
' PutDataInFields, which copies the stored settings into the controls. EndEdit calls
' GetDataFromFields, which checks the numeric fields, writes an audit-trail entry for each changed
' setting while the old value is still stored, and then overwrites the settings. Event handlers
' cap and validate typed numbers, show a notice when file storing is turned on, and keep the
' work-order checkboxes in step.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Imports System.Windows.Forms
Imports BrideLia.DataAware
Imports BrideLia
Imports ValleRo
Imports TalbedexUnitDataDef.Constants
Imports ValtaRa.Constants
Imports JalriZo
Imports TalbedexLang

Namespace DataForm
''' <summary>
''' Fills the DtViewBase hooks BxUpdateFromSource, BeginEdit, CancelEdit and EndEdit, so the base
''' class decides when settings are loaded and saved.
''' </summary>
Public Class OptGeneralSettings
    Inherits RenmeNia.DtViewBase


#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        PosQueryList1.Session = Talbedex.Session
        ' Each list object gets the current session just before its matching combo box refreshes
        ' its items. PutDataInFields later searches these items, so they must be loaded first.
        cboStartUpQuery.BxUpdateFromSource()

        DevQueryList1.Session = Talbedex.Session
        cboDefaultDevQuery.BxUpdateFromSource()

        CalibratorQueryList1.Session = Talbedex.Session
        cboDefaultCalibratorQuery.BxUpdateFromSource()

        CalibratorModuleQueryList1.Session = Talbedex.Session
        cboDefaultModuleQuery.BxUpdateFromSource()

        TempUnitList1.Session = Talbedex.Session
        cboDefaultTempUnit.BxUpdateFromSource()

        ' In the light version, the tree-size and automatic-refresh rows are hidden before any
        ' other visibility change.
        If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion Then ELVILIXLightSettings()

        ' The six work-order controls follow the licensed work-order option. Hidden controls are
        ' still loaded and saved by PutDataInFields and GetDataFromFields.
        Me.lblEnhancedWorkOrderHandling.Visible = Talbedex.Session.GetSAMModuleOptions.OptionWorkOrderHandling
        Me.chkEnhancedWorkOrderHandling.Visible = Talbedex.Session.GetSAMModuleOptions.OptionWorkOrderHandling
        Me.lblAutomaticWorkOrderStatusUpdate.Visible = Talbedex.Session.GetSAMModuleOptions.OptionWorkOrderHandling
        Me.chkAutomaticWorkOrderStatusUpdate.Visible = Talbedex.Session.GetSAMModuleOptions.OptionWorkOrderHandling
        Me.lblWoTriggerRule.Visible = Talbedex.Session.GetSAMModuleOptions.OptionWorkOrderHandling
        Me.txtWoTriggerRuleSetting.Visible = Talbedex.Session.GetSAMModuleOptions.OptionWorkOrderHandling

        ' The mobile-security checkbox is shown only when that module option is licensed. Its
        ' stored value is also ANDed with the same option on load and save.
        Me.lblMobileSecurityPlus.Visible = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus
        Me.chkMobileSecurityPlus.Visible = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus

    End Sub

    ''' <summary>
    ''' Hides two option rows and asks the base view to rebuild its layout. Visibility is set first
    ''' so the rebuilt layout does not hold those rows.
    ''' </summary>
    Public Sub ELVILIXLightSettings()
        Me.lblMaxItemsInTrees.Visible = False
        Me.txtMaxItemsInTrees.Visible = False
        Me.lblAutomaticRefresh.Visible = False
        Me.chkAutomaticRefresh.Visible = False
        ' Without this rebuild, the hidden rows would keep their layout positions.
        MyBase.BxReCreateLayout()
    End Sub

#End Region

    ''' <summary>
    ''' True only while PutDataInFields copies stored values into controls. Change handlers check
    ''' it, so a load is not mistaken for user input.
    ''' </summary>
    Private _puttingDataInFields As Boolean = False

    ' BxUpdateFromSource
    '
    ' Fills the control with data and updates it's properties in
    ' order for it to be visually ready. The view will be directly
    ' presenting the data entity content already in GUI - the data transferal
    ' is done when swapping the view content. 
    '
    ' Parameters:
    '  none
    '
    ' Return codes:
    '  none
    '
    Public Overrides Sub BxUpdateFromSource()
        ' The view edits the session settings in place, so refreshing from the source just reloads
        ' every control.
        Me.PutDataInFields()
    End Sub
    ''' <summary>
    ''' Selects each combo item that equals its list's default query. When no item matches, the
    ''' previous selection is left unchanged. It then copies each stored setting into its control.
    ''' </summary>
    Public Sub PutDataInFields()
        ' Setting Checked below raises CheckedChanged. The flag stops
        ' chkAllowFileStoring_CheckedChanged from showing its notice during a load.
        _puttingDataInFields = True
        Dim item As ValleRo.RenleRo.QueryBase
        ' Exit For stops at the first equal item, so the first of any duplicates is the one
        ' selected.
        For Each item In cboStartUpQuery.Items
            If item.Equals(PosQueryList1.GetDefaultQuery) Then
                cboStartUpQuery.SelectedItem = item
                Exit For
            End If
        Next
        For Each item In cboDefaultDevQuery.Items
            If item.Equals(DevQueryList1.GetDefaultQuery) Then
                cboDefaultDevQuery.SelectedItem = item
                Exit For
            End If
        Next
        For Each item In cboDefaultCalibratorQuery.Items
            If item.Equals(CalibratorQueryList1.GetDefaultQuery) Then
                cboDefaultCalibratorQuery.SelectedItem = item
                Exit For
            End If
        Next
        For Each item In cboDefaultModuleQuery.Items
            If item.Equals(CalibratorModuleQueryList1.GetDefaultQuery) Then
                cboDefaultModuleQuery.SelectedItem = item
                Exit For
            End If
        Next
        ' Numbers and the separator character are turned into text here. GetDataFromFields turns
        ' them back with CInt and CChar.
        chkAutomaticRefresh.Checked = Talbedex.Session.AppSettings.GeneralSettings.AutomaticRefresh
        txtPlantLevelNumber.Text = Talbedex.Session.AppSettings.GeneralSettings.PlantLevelNumber.ToString
        chkRemeberPlantSelection.Checked = Talbedex.Session.AppSettings.GeneralSettings.RememberPlantSelection
        txtMaxItemsInTrees.Text = Talbedex.Session.AppSettings.GeneralSettings.MaxNumberOfResults.ToString
        txtPlantPathSeparator.Text = CType(Talbedex.Session.AppSettings.GeneralSettings.PlantSeparator, String)
        chkAutomaticCheckOut.Checked = Talbedex.Session.AppSettings.GeneralSettings.AutomaticCheckOut
        chkAllowFileStoring.Checked = Talbedex.Session.AppSettings.GeneralSettings.AllowFileStoringInDatabase
        ' The auto-update box is set after the enhanced box. Any clearing done by
        ' chkEnhancedWorkOrderHandling_CheckedChanged is therefore overwritten by the stored
        ' value.
        chkEnhancedWorkOrderHandling.Checked = Talbedex.Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling
        chkAutomaticWorkOrderStatusUpdate.Checked = Talbedex.Session.AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate
        ' Auto-update can be edited only when enhanced handling is checked. The same rule is kept
        ' by the change handler and by OnLoad.
        chkAutomaticWorkOrderStatusUpdate.Enabled = chkEnhancedWorkOrderHandling.Checked
        lblAutomaticWorkOrderStatusUpdate.Enabled = chkEnhancedWorkOrderHandling.Checked

        ' Only the exact stored value "SAVED" shows the Saved text. Any other value, including an
        ' empty one, shows Approved.
        If Talbedex.Session.AppSettings.GeneralSettings.WoTriggerRule = "SAVED" Then
            txtWoTriggerRuleSetting.Text = LangMan.GetuniversalText("SAVED", "Saved")
        Else
            txtWoTriggerRuleSetting.Text = LangMan.GetuniversalText("APPROVED", "Approved")
        End If

        ' Shown checked only when the module option is licensed and the stored setting is also
        ' true.
        chkMobileSecurityPlus.Checked = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus And Talbedex.Session.AppSettings.GeneralSettings.MobileSecurityPlus
        chkShowUTCOffset.Checked = Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset
        Dim unit As ValleRo.RenleRo.ListObj
        Dim unitItem As Object
        ' Items that are not ListObj are skipped. The first item whose DbCode equals the stored
        ' unit code is selected.
        For Each unitItem In cboDefaultTempUnit.Items
            If TypeOf unitItem Is ValleRo.RenleRo.ListObj Then
                unit = CType(unitItem, ValleRo.RenleRo.ListObj)
                If unit.DbCode = Talbedex.Session.AppSettings.GeneralSettings.DefaultTemperatureUnit Then
                    cboDefaultTempUnit.SelectedItem = unitItem
                    Exit For

                End If
            End If
        Next
        ' The flag is cleared only after all controls are filled, so every change event raised
        ' above sees a load in progress.
        _puttingDataInFields = False
    End Sub

    ''' <summary>
    ''' Checks and defaults the text fields and logs each changed setting to the audit trail. It
    ''' then writes every control back into GeneralSettings. Logging must come first, because it
    ''' compares against the values still stored.
    ''' </summary>
    Public Sub GetDataFromFields()
        Dim strOldvalue As String
        Dim strnewValue As String
        Dim iOldvalue As Integer
        Dim iNewvalue As Integer
        Dim unit As ValleRo.RenleRo.ListObj

        ' A non-empty, non-numeric entry ends the save at once. No audit entry is written and no
        ' setting is changed, including the unrelated ones.
        If txtMaxItemsInTrees.Text.Length > 0 And Not IsNumeric(txtMaxItemsInTrees.Text) Then Exit Sub
        ' An empty field is saved as the default. For example, a blank tree limit becomes 3000 and
        ' a blank plant level becomes 3.
        If txtMaxItemsInTrees.Text.Length = 0 Then txtMaxItemsInTrees.Text = "3000"
        If txtPlantLevelNumber.Text.Length > 0 And Not IsNumeric(txtPlantLevelNumber.Text) Then Exit Sub
        If txtPlantLevelNumber.Text.Length = 0 Then txtPlantLevelNumber.Text = "3"
        ' A blank separator becomes "/". CChar later needs at least one character.
        If txtPlantPathSeparator.Text.Length = 0 Then txtPlantPathSeparator.Text = "/"

        ' code to be inserted into audit trail
        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then

            ' A query setting stores the selected query's GetHashCode. A change is detected when
            ' that code differs from the one currently stored.
            If Not cboStartUpQuery.SelectedItem Is Nothing AndAlso Not Talbedex.Session.AppSettings.GeneralSettings.DefaultPosQuery = CType(cboStartUpQuery.SelectedItem, ValleRo.RenleRo.Base).GetHashCode Then
                ' The stored code is used directly as an index into the items. For example, a
                ' stored 2 logs the text of the third item as the old value.
                strOldvalue = cboStartUpQuery.Items(Talbedex.Session.AppSettings.GeneralSettings.DefaultPosQuery).ToString
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetUniversalText("GeneralSettings", "General Settings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblStartUpQuery.Text, _
                                                strOldvalue, _
                                                cboStartUpQuery.SelectedItem.ToString, _
                                                False)
            End If

            ' Each query block logs only when a query is selected and its code differs from the
            ' stored one.
            If Not cboDefaultDevQuery.SelectedItem Is Nothing AndAlso Not Talbedex.Session.AppSettings.GeneralSettings.DefaultDevQuery = CType(cboDefaultDevQuery.SelectedItem, ValleRo.RenleRo.Base).GetHashCode Then
                ' Codes 1 and 0 map to item indexes 0 and 1 in swapped order. Any other code is
                ' used as the index unchanged. For example, stored 1 logs Items(0).
                Select Case Talbedex.Session.AppSettings.GeneralSettings.DefaultDevQuery
                    Case 1
                        strOldvalue = cboDefaultDevQuery.Items(0).ToString
                    Case 0
                        strOldvalue = cboDefaultDevQuery.Items(1).ToString
                    Case Else
                        strOldvalue = cboDefaultDevQuery.Items(Talbedex.Session.AppSettings.GeneralSettings.DefaultDevQuery).ToString
                End Select

                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "General Settings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblDefaultDevQuery.Text, _
                                                strOldvalue, _
                                                cboDefaultDevQuery.SelectedItem.ToString, _
                                                    False)
            End If

            ' Logs only when a calibrator query is selected and its code differs from the stored
            ' one.
            If Not cboDefaultCalibratorQuery.SelectedItem Is Nothing AndAlso Not Talbedex.Session.AppSettings.GeneralSettings.DefaultCalibratorQuery = CType(cboDefaultCalibratorQuery.SelectedItem, ValleRo.RenleRo.Base).GetHashCode Then
                ' Codes 0, 2 and 3 map to indexes 0, 1 and 2. For example, stored 3 logs Items(2).
                ' Any other code leaves iOldvalue at its current value, which is 0 unless set
                ' earlier.
                Select Case Talbedex.Session.AppSettings.GeneralSettings.DefaultCalibratorQuery
                    Case 0
                        iOldvalue = 0
                    Case 2
                        iOldvalue = 1
                    Case 3
                        iOldvalue = 2
                End Select
                ' The text of the mapped item is the value logged as old.
                strOldvalue = cboDefaultCalibratorQuery.Items(iOldvalue).ToString

                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "General Settings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblDefaultCalibratorQuery.Text, _
                                                strOldvalue, _
                                                cboDefaultCalibratorQuery.SelectedItem.ToString, _
                                                    False)

            End If

            ' Uses the same code-to-index mapping as the calibrator query. The looked-up text goes
            ' into strnewValue.
            If Not cboDefaultModuleQuery.SelectedItem Is Nothing AndAlso Not Talbedex.Session.AppSettings.GeneralSettings.DefaultCalibratorModuleQuery = CType(cboDefaultModuleQuery.SelectedItem, ValleRo.RenleRo.Base).GetHashCode Then
                Select Case Talbedex.Session.AppSettings.GeneralSettings.DefaultCalibratorModuleQuery
                    Case 0
                        iNewvalue = 0
                    Case 2
                        iNewvalue = 1
                    Case 3
                        iNewvalue = 2
                End Select
                ' This item text is passed in the old-value position of the log call, and the
                ' selected item is passed as the new value.
                strnewValue = cboDefaultModuleQuery.Items(iNewvalue).ToString
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "General Settings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblDefaultModuleQuery.Text, _
                                                strnewValue, _
                                                cboDefaultModuleQuery.SelectedItem.ToString, _
                                                    False)

            End If

            ' Booleans and integers are passed as the old value without ToString. Option Strict
            ' Off lets them convert to the parameter type.
            If Not Talbedex.Session.AppSettings.GeneralSettings.AutomaticRefresh = chkAutomaticRefresh.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblAutomaticRefresh.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.AutomaticRefresh, _
                                                chkAutomaticRefresh.Checked.ToString _
                                                 , False)


            End If

            ' The text is known to be numeric or defaulted by this point, so CInt does not fail on
            ' letters.
            If Not Talbedex.Session.AppSettings.GeneralSettings.PlantLevelNumber = CInt(txtPlantLevelNumber.Text) Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblPlantLevelNumber.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.PlantLevelNumber, _
                                                txtPlantLevelNumber.Text _
                                                 , False)


            End If

            If Not Talbedex.Session.AppSettings.GeneralSettings.RememberPlantSelection = chkRemeberPlantSelection.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblRememberPlantSelection.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.RememberPlantSelection, _
                                                chkRemeberPlantSelection.Checked.ToString _
                                                 , False)


            End If

            If Not Talbedex.Session.AppSettings.GeneralSettings.MaxNumberOfResults = CInt(txtMaxItemsInTrees.Text) Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblMaxItemsInTrees.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.MaxNumberOfResults, _
                                                txtMaxItemsInTrees.Text _
                                                 , False)

            End If


            ' The empty Then branch means only a differing separator is logged. The stored Char is
            ' compared as a one-character string.
            If CType(Talbedex.Session.AppSettings.GeneralSettings.PlantSeparator, String) = txtPlantPathSeparator.Text Then
            Else
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "General Settings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblPlantPathSeparator.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.PlantSeparator, _
                                                txtPlantPathSeparator.Text _
                                                     , False)
            End If


            If Not Talbedex.Session.AppSettings.GeneralSettings.AutomaticCheckOut = chkAutomaticCheckOut.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblAutomaticCheckOut.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.AutomaticCheckOut, _
                                                chkAutomaticCheckOut.Checked.ToString _
                                                 , False)


            End If

            If Not Talbedex.Session.AppSettings.GeneralSettings.AllowFileStoringInDatabase = chkAllowFileStoring.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblAllowFileStoring.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.AllowFileStoringInDatabase, _
                                                chkAllowFileStoring.Checked.ToString _
                                                 , False)


            End If

            If Not Talbedex.Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling = chkEnhancedWorkOrderHandling.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblEnhancedWorkOrderHandling.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling, _
                                                chkEnhancedWorkOrderHandling.Checked.ToString _
                                                 , False)


            End If

            If Not Talbedex.Session.AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate = chkAutomaticWorkOrderStatusUpdate.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblAutomaticWorkOrderStatusUpdate.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate, _
                                                chkAutomaticWorkOrderStatusUpdate.Checked.ToString _
                                                 , False)


            End If

            If Not Talbedex.Session.AppSettings.GeneralSettings.MobileSecurityPlus = chkMobileSecurityPlus.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblMobileSecurityPlus.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.MobileSecurityPlus, _
                                                chkMobileSecurityPlus.Checked.ToString _
                                                 , False)


            End If

            If Not Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset = chkShowUTCOffset.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                                LangMan.GetuniversalText("Options", "Options"), _
                                                LangMan.GetuniversalText("GeneralSettings", "GeneralSettings"), _
                                                CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                "", "", _
                                                lblShowUTCOffset.Text, _
                                                Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset, _
                                                chkShowUTCOffset.Checked.ToString _
                                                 , False)
            End If

            ' Nothing is logged when no unit is selected.
            If Not cboDefaultTempUnit.SelectedItem Is Nothing Then
                If Not Talbedex.Session.AppSettings.GeneralSettings.DefaultTemperatureUnit = CType(cboDefaultTempUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode Then
                    ' Reset so that if no item's DbCode equals the stored unit, Nothing is logged
                    ' as the old value. For Each casts every item to ListObj.
                    strnewValue = Nothing
                    For Each unit In cboDefaultTempUnit.Items
                        If unit.DbCode = Talbedex.Session.AppSettings.GeneralSettings.DefaultTemperatureUnit Then
                            strnewValue = unit.ToString
                            Exit For
                        End If
                    Next


                    Talbedex.Session.ProcessAuditTrailLog( _
                                                    LangMan.GetuniversalText("Options", "Options"), _
                                                    LangMan.GetuniversalText("GeneralSettings", "General Settings"), _
                                                    CType(Talbedex.Session.User, ValleRo.RenleRo.ListObj).DbCode, "", _
                                                    LangMan.GetuniversalText("MODIFIED", "Modified"), _
                                                    "", "", _
                                                    lblDefaultTempUnit.Text, _
                                                    strnewValue, _
                                                    cboDefaultTempUnit.SelectedItem.ToString, _
                                                     False)
                End If

            End If


        End If

        ' A query setting is overwritten only when its combo has a selection. Otherwise the stored
        ' code is kept.
        If Not cboStartUpQuery.SelectedItem Is Nothing Then Talbedex.Session.AppSettings.GeneralSettings.DefaultPosQuery = CType(cboStartUpQuery.SelectedItem, ValleRo.RenleRo.QueryBase).GetHashCode
        If Not cboDefaultDevQuery.SelectedItem Is Nothing Then Talbedex.Session.AppSettings.GeneralSettings.DefaultDevQuery = CType(cboDefaultDevQuery.SelectedItem, ValleRo.RenleRo.QueryBase).GetHashCode
        If Not cboDefaultCalibratorQuery.SelectedItem Is Nothing Then Talbedex.Session.AppSettings.GeneralSettings.DefaultCalibratorQuery = CType(cboDefaultCalibratorQuery.SelectedItem, ValleRo.RenleRo.QueryBase).GetHashCode
        If Not cboDefaultModuleQuery.SelectedItem Is Nothing Then Talbedex.Session.AppSettings.GeneralSettings.DefaultCalibratorModuleQuery = CType(cboDefaultModuleQuery.SelectedItem, ValleRo.RenleRo.QueryBase).GetHashCode

        Talbedex.Session.AppSettings.GeneralSettings.AutomaticRefresh = chkAutomaticRefresh.Checked
        ' CInt rounds decimals that pass IsNumeric, using banker's rounding. For example, "2.5" is
        ' saved as 2 and "3.5" as 4.
        Talbedex.Session.AppSettings.GeneralSettings.PlantLevelNumber = CInt(txtPlantLevelNumber.Text)
        Talbedex.Session.AppSettings.GeneralSettings.RememberPlantSelection = chkRemeberPlantSelection.Checked
        Talbedex.Session.AppSettings.GeneralSettings.MaxNumberOfResults = CInt(txtMaxItemsInTrees.Text)
        ' CChar keeps only the first character, so an entry of "//" is saved as '/'.
        Talbedex.Session.AppSettings.GeneralSettings.PlantSeparator = CChar(txtPlantPathSeparator.Text)
        Talbedex.Session.AppSettings.GeneralSettings.AutomaticCheckOut = chkAutomaticCheckOut.Checked
        Talbedex.Session.AppSettings.GeneralSettings.AllowFileStoringInDatabase = chkAllowFileStoring.Checked
        Talbedex.Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling = chkEnhancedWorkOrderHandling.Checked
        Talbedex.Session.AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate = chkAutomaticWorkOrderStatusUpdate.Checked
        ' Saves false whenever the module option is unlicensed, whatever the checkbox shows.
        Talbedex.Session.AppSettings.GeneralSettings.MobileSecurityPlus = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus And chkMobileSecurityPlus.Checked
        Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset = chkShowUTCOffset.Checked

        ' Like the queries, the unit is kept unchanged when nothing is selected.
        If Not cboDefaultTempUnit.SelectedItem Is Nothing Then Talbedex.Session.AppSettings.GeneralSettings.DefaultTemperatureUnit = CType(cboDefaultTempUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode

    End Sub

    ' BeginEdit
    '
    ' Prepare the edit view to be editable. The method should contain 
    ' all the initialzations necess'ary for edit operation.
    '
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()

        ' Focus moves to this view so the user can type into its controls right away.
        Me.Select() ' Enables control to receive input from user


    End Sub

    ' CancelEdit
    '
    ' Cancels the edit operation and puts the form back to view mode.
    '
    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
    End Sub

    ' EndEdit
    '
    ' Ends the edit operation and swaps the form back to view mode.
    ' The EndEdit() may be called when the Edit state is ended. 
    '
    Public Overrides Sub EndEdit()
        ' The fields are read only after the base class has ended the edit. Settings are written
        ' here, not in CancelEdit.
        MyBase.EndEdit()
        ' Settings are saved after the base class leaves edit mode. An early exit in
        ' GetDataFromFields does not undo that mode change.
        GetDataFromFields()
    End Sub
    
    ''' <summary>
    ''' Runs on every key release, so an over-limit value is corrected while the user types.
    ''' </summary>
    Private Sub txtMaxItemsInTrees_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMaxItemsInTrees.KeyUp
        'check that max number don't got over 50000
        If IsNumeric(txtMaxItemsInTrees.Text) AndAlso CDbl(txtMaxItemsInTrees.Text) > 50000 Then
            ' Option Strict Off turns the integer into the text "50000". For example, typing a
            ' sixth digit to make 60000 turns the text into 50000.
            txtMaxItemsInTrees.Text = 50000
        End If
    End Sub

    ''' <summary>
    ''' Rejects text that is not numeric or is zero or below, such as "abc", "0" or "-5". An empty
    ''' field passes because GetDataFromFields fills in 3000.
    ''' </summary>
    Private Sub txtMaxItemsInTrees_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxItemsInTrees.Validating
        'check that content in control is a positive number
        If (txtMaxItemsInTrees.Text.Length > 0 And (Not IsNumeric(txtMaxItemsInTrees.Text) Or Val(txtMaxItemsInTrees.Text) <= 0)) Then
            ' The message is shown before cancelling, so the user sees why focus is being kept.
            InvalidDataMessage()
            ' Cancelling keeps focus in the text box until the entry is valid or emptied.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the tree limit. For example, "0" or "abc" is refused, while an empty field
    ''' passes and is saved as 3.
    ''' </summary>
    Private Sub txtPlantLevelNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPlantLevelNumber.Validating
        'check that content in control is a positive number
        If (txtPlantLevelNumber.Text.Length > 0 And (Not IsNumeric(txtPlantLevelNumber.Text) Or Val(txtPlantLevelNumber.Text) <= 0)) Then
            InvalidDataMessage()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by both Validating handlers. Shows a localized error box owned by this view, with an
    ''' OK button only.
    ''' </summary>
    Public Sub InvalidDataMessage()
        'shows a message to user when validating fails
        Dim sCaption As String
        Dim sMessage As String
        sCaption = LangMan.GetuniversalText("invalid_data", "Invalid Data")
        sMessage = LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
        MessageBox.Show(Me, sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Warns about database size only when the box becomes checked through user action.
    ''' </summary>
    Private Sub chkAllowFileStoring_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllowFileStoring.CheckedChanged

        ' Loading a stored true value also raises this event, and the flag keeps the notice from
        ' showing then.
        If Not _puttingDataInFields Then
            If chkAllowFileStoring.Checked Then
                Dim sCaption As String
                Dim sMessage As String
                sCaption = LangMan.GetDialogText("DatabaseSizeNotice", "Database size notice")
                sMessage = LangMan.GetDialogText("FileIncreasesDBSize", "Saving files in the database increases the database size with each embedded file!")
                MessageBox.Show(Me, sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the dependent auto-update checkbox and its label enabled only while enhanced handling
    ''' is checked.
    ''' </summary>
    Private Sub chkEnhancedWorkOrderHandling_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnhancedWorkOrderHandling.CheckedChanged
        chkAutomaticWorkOrderStatusUpdate.Enabled = chkEnhancedWorkOrderHandling.Checked
        lblAutomaticWorkOrderStatusUpdate.Enabled = chkEnhancedWorkOrderHandling.Checked
        ' Unchecking enhanced handling also clears auto-update, so the next save writes false for
        ' both. Re-checking does not bring the old auto-update value back.
        If Not chkEnhancedWorkOrderHandling.Checked Then chkAutomaticWorkOrderStatusUpdate.Checked = False

    End Sub

    ''' <summary>
    ''' Runs after the base load so the enabled state of the dependent controls matches the enhanced
    ''' checkbox at first display.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' The CheckedChanged handler runs only when the value changes, so the enabled state is set
        ' here explicitly.
        chkAutomaticWorkOrderStatusUpdate.Enabled = chkEnhancedWorkOrderHandling.Checked
        lblAutomaticWorkOrderStatusUpdate.Enabled = chkEnhancedWorkOrderHandling.Checked


    End Sub
End Class
End Namespace
