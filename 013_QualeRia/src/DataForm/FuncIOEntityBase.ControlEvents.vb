' Keeps the entity editor's combo boxes and text boxes in step with its data source. Choosing a
' category, quantity, sensor type or RJ mode refilters the dependent lists, picks defaults and
' calls BxChangeLayout. The ENTITY fields RJUNITCODE and RANGEUNITCODE are not bound directly: the
' Bx unbound hooks convert between their stored codes and lblDtRJUnit and cboUnit. The
' BxDataSource setter must run first, because it stores funcIOEntityData and gives each combo its
' list source, and most handlers below depend on both. The _unit field is cleared on refresh and
' on unit selection and is filled from typed text during validation, while several handlers raise
' events so a host can follow unit and span changes.
Imports System.ComponentModel
Imports RenmeNia
Imports PriroVio
Imports ValleRo
Imports ValtaRa
Imports BrideLia.DataAware
Imports ValleRo.RenleRo
Imports TalbedexLang

Namespace DataForm
Partial Public Class FuncIOEntityBase
    Inherits DtViewWithFilterBase
    Implements IWizardCtrl

#Region "Event Handlers of Ctrls"

    ''' <summary>
    ''' This only hides controls and never shows any of them again, so whatever code displays them
    ''' later must set Visible back to True itself.
    ''' </summary>
    Private Sub HideFieldsWhenReadout()
        cboSensorType.Visible = False
        cboPressureType.Visible = False
        cboRJMode.Visible = False
        cboTempScale.Visible = False
        txtRJValue.Visible = False
        lblDtRJUnit.Visible = False
        cboWire.Visible = False
        cboEXTSensorType.Visible = False
        cboEXTWire.Visible = False
        cboTrigAmplUnit.Visible = False
        cboContactType.Visible = False
        txtFreqTrigLevel.Visible = False
        txtFreqAmplitude.Visible = False
        cboWaveForm.Visible = False
        txtDutyCycle.Visible = False
        lblDutyCycleUnit.Visible = False
        chkInvertOpenClose.Visible = False
        lblSwTrigLevel.Visible = False
    End Sub

    ''' <summary>
    ''' The base calls this to push an unbound field's stored value into the UI. It returns True for
    ''' every table/field pair, including pairs it ignores.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        ' RJUNITCODE is shown as a unit symbol in lblDtRJUnit. A Nothing value clears both the RJ
        ' value text and the label.
        If sTable = "ENTITY" And sField = "RJUNITCODE" Then
            If value IsNot Nothing Then
                ' CInt requires value to be numeric. GetUnit resolves the code to a unit whose
                ' Symbol becomes the label text.
                lblDtRJUnit.Text = funcIOEntityData.GetUnit(CInt(value)).Symbol.ToString
            Else
                txtRJValue.Text = ""
                lblDtRJUnit.Text = ""
            End If

        ElseIf sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            If value IsNot Nothing Then
                ' Selects the first ListObj whose DbCode equals the stored code; for example, a
                ' value of 5 selects the item with DbCode 5. Non-ListObj entries are skipped. If
                ' nothing matches, the previous selection stays.
                For Each obj As Object In cboUnit.Items
                    If TypeOf obj Is ListObj Then
                        If DirectCast(obj, ListObj).DbCode = CInt(value) Then
                            cboUnit.SelectedItem = obj
                            Exit For
                        End If
                    End If
                Next
            Else
                ' Clearing both the text and the selection keeps typed, unsaved unit text from
                ' carrying over to a record that has no range unit.
                cboUnit.Text = ""
                cboUnit.SelectedItem = Nothing
            End If
        Else

        End If
        Return True
    End Function

    ''' <summary>
    ''' This is the reverse of BxHandleUnboundData: the base asks for the value to store. The RJ
    ''' unit goes from label text back to a code through GetUnitCode.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object

        If sTable = "ENTITY" And sField = "RJUNITCODE" Then
            Return funcIOEntityData.GetUnitCode(lblDtRJUnit.Text)
        ElseIf sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            ' A unit typed into the combo that matches no item (SelectedIndex -1 with non-empty
            ' text) is added to the list source as a new object. The combo is then reloaded, and
            ' the new entry is selected by comparing display text, so requesting the value can
            ' create a unit.
            If TypeOf cboUnit.SelectedItem IsNot DtComboBox.NothingItem AndAlso TypeOf cboUnit.SelectedItem IsNot DtComboBox.AddNewItem _
                   AndAlso cboUnit.SelectedIndex = -1 AndAlso cboUnit.Text <> "" Then
                cboUnit.BxListSource.AddNewObject(cboUnit.Text)
                cboUnit.BxUpdateFromSource()
                For Each obj As Object In cboUnit.Items
                    If obj.ToString = cboUnit.Text Then
                        cboUnit.SelectedItem = obj
                        Exit For
                    End If
                Next
            End If

            ' Only a real list item yields its DbCode. Otherwise the combo text is blanked and an
            ' empty String is returned, not Nothing and not a number.
            If TypeOf cboUnit.SelectedItem IsNot DtComboBox.NothingItem AndAlso TypeOf cboUnit.SelectedItem IsNot DtComboBox.AddNewItem _
                   AndAlso cboUnit.SelectedIndex > -1 Then
                Return (DirectCast(cboUnit.SelectedItem, ListObj)).DbCode
            Else
                cboUnit.Text = ""
                Return ""
            End If
        Else
            Return Nothing  'should never get here
        End If
    End Function
    ''' <summary>
    ''' Returns the text the user sees for each unbound field. For RANGEUNITCODE this is non-empty
    ''' only when a real list item is selected, and other fields are passed to the base.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        If sTable = "ENTITY" And sField = "RJUNITCODE" Then
            Return lblDtRJUnit.Text
        ElseIf sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            If TypeOf cboUnit.SelectedItem IsNot DtComboBox.NothingItem AndAlso TypeOf cboUnit.SelectedItem IsNot DtComboBox.AddNewItem _
                   AndAlso cboUnit.SelectedIndex > -1 Then
                Return cboUnit.Text
            Else
                Return ""
            End If
        Else
            Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
        End If
    End Function

    ''' <summary>
    ''' Turns an old stored code into its unit symbol. When RJUNITCODE comes with val Nothing, the
    ''' first test fails and so does the RANGEUNITCODE test, so the call goes to the base.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        If sTable = "ENTITY" And sField = "RJUNITCODE" And val IsNot Nothing Then
            Return funcIOEntityData.GetUnit(CInt(val)).Symbol
        ElseIf sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            ' For RANGEUNITCODE, the old symbol is returned only if val is set and the combo
            ' currently holds a real item; in every other case it returns an empty string.
            If val IsNot Nothing _
                AndAlso TypeOf cboUnit.SelectedItem IsNot DtComboBox.NothingItem AndAlso TypeOf cboUnit.SelectedItem IsNot DtComboBox.AddNewItem _
                   AndAlso cboUnit.SelectedIndex > -1 Then
                Return funcIOEntityData.GetUnit(CInt(val)).Symbol
            Else
                Return ""
            End If
        Else
            Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
        End If
    End Function
    ''' <summary>
    ''' Runs in every mode. The RJ unit copy below happens only in edit mode, for the temperature
    ''' quantity with the user-defined RJ mode.
    ''' </summary>
    Private Sub cboUnit_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUnit.SelectedValueChanged
        ' The layout is recomputed before the RJ label and the event are handled. Per the comment
        ' in cboQuantity_SelectedValueChanged, this is what updates the unit label.
        BxChangeLayout()
        ' Selecting from the list replaces any text that cboUnit_Validating captured into _unit.
        _unit = ""  'check for unit dirty
        If BxEditActiveFlag Then
            If cboQuantity.SelectedItem IsNot Nothing Then
                ' The label copy needs all of the following: edit mode, the TEMPERATURE quantity,
                ' a real RJ mode item whose DbCode is MANUAL, and a selected unit. If any check
                ' fails, only the copy is skipped; the event below is still raised.
                If CType(cboQuantity.SelectedItem, ListObj).DbCode = CInt(Constants.Quantities.TEMPERATURE) Then
                    If cboRJMode.SelectedItem IsNot Nothing Then
                        If Not TypeOf (cboRJMode.SelectedItem) Is DtComboBox.NothingItem Then
                            If Not TypeOf (cboRJMode.SelectedItem) Is DtComboBox.NothingItem Then
                                If CType(cboRJMode.SelectedItem, ListObj).DbCode = CInt(Constants.RJModes.MANUAL) Then
                                    If cboUnit.SelectedItem IsNot Nothing Then
                                        lblDtRJUnit.Text = cboUnit.SelectedItem.ToString   'this must be here,  do not move to below the raise events line
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The event is raised on every selection change, whether or not edit mode is active.
        RaiseEvent UnitChangedEvent(Me, EventArgs.Empty)
    End Sub
    Private Sub cboUnit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnit.TextChanged
        ' Typing in the combo also raises UnitChangedEvent, so listeners see text edits as well as
        ' list selections.
        RaiseEvent UnitChangedEvent(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Opens the add-unit dialog on the combo's UnitList. On OK it reloads and selects the item
    ''' whose DbCode equals frm.unitCode; on any other result it only reloads.
    ''' </summary>
    Private Sub cboUnit_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnit.BxAddNewSelected
        Dim frm As frmAddNewUnit = Nothing
        Try
            ' The CType requires cboUnit's list source to be a UnitList, which the BxDataSource
            ' setter assigns from funcIOEntityData.UnitList.
            frm = New frmAddNewUnit(CType(cboUnit.BxListSource, UnitList), 0)
            If frm.ShowDialog = DialogResult.OK Then
                cboUnit.BxUpdateFromSource()
                For Each obj As Object In cboUnit.Items
                    If TypeOf obj Is ListObj Then
                        If DirectCast(obj, ListObj).DbCode = frm.unitCode Then
                            cboUnit.SelectedItem = obj
                            Exit For
                        End If
                    End If
                Next
            Else
                cboUnit.BxUpdateFromSource()
            End If

        Catch ex As ApplicationException
        Finally
            ' The Finally disposes the dialog on every path. An ApplicationException is caught and
            ' ignored, while other exceptions propagate after disposal.
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The sensor dialog needs the selected range unit's DbCode. With no unit selected, a warning
    ''' is shown and the sensor selection is reset to -1.
    ''' </summary>
    Private Sub cboSensorType_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSensorType.BxAddNewSelected
        Dim frm As frmCustomSensorConfiguration = Nothing
        Dim msgCap As String
        Dim msg As String

        Try
            If cboUnit.SelectedItem IsNot Nothing Then 'check if a range unit is selected
                frm = New frmCustomSensorConfiguration(funcIOEntityData.SensorTypeList, 0, DirectCast(cboUnit.SelectedItem, ListObj).DbCode)

                If frm.ShowDialog = DialogResult.OK Then
                    ' ClearCache is switched on only around this single reload and switched off
                    ' right after, so later reloads run with it False.
                    funcIOEntityData.SensorTypeList.ClearCache = True
                    cboSensorType.BxUpdateFromSource()
                    funcIOEntityData.SensorTypeList.ClearCache = False
                    For Each obj As Object In cboSensorType.Items
                        If TypeOf obj Is ListObj Then
                            If DirectCast(obj, ListObj).DbCode = frm.sensorCode Then
                                cboSensorType.SelectedItem = obj
                                Exit For
                            End If
                        End If
                    Next
                Else
                    ' The list is reloaded even when the dialog is cancelled, with the same
                    ' ClearCache bracket.
                    funcIOEntityData.SensorTypeList.ClearCache = True
                    cboSensorType.BxUpdateFromSource()
                    funcIOEntityData.SensorTypeList.ClearCache = False
                End If
            Else
                ' The caption reuses the localized New menu text without its ampersand. Both texts
                ' fall back to the given English defaults.
                msgCap = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New", TalbedexLang.LangMan.ReturnTextTypes.WithoutAmpersand)
                msg = TalbedexLang.LangMan.GetuniversalText("NoUnitSelected", "Please select a Range Unit first!")
                MessageBox.Show(msg, msgCap, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboSensorType.SelectedIndex = -1
            End If

        Catch ex As ApplicationException
        Finally
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' This follows the same steps as cboSensorType_BxAddNewSelected, but it refreshes
    ''' EXTSensorTypeList and selects in cboEXTSensorType.
    ''' </summary>
    Private Sub cboEXTSensorType_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEXTSensorType.BxAddNewSelected
        Dim frm As frmCustomSensorConfiguration = Nothing
        Dim msgCap As String
        Dim msg As String

        Try
            If cboUnit.SelectedItem IsNot Nothing Then 'check if a range unit is selected
                frm = New frmCustomSensorConfiguration(funcIOEntityData.SensorTypeList, 0, DirectCast(cboUnit.SelectedItem, ListObj).DbCode)

                If frm.ShowDialog = DialogResult.OK Then
                    ' ClearCache is set True only for this reload and reset to False right after.
                    funcIOEntityData.EXTSensorTypeList.ClearCache = True
                    cboEXTSensorType.BxUpdateFromSource()
                    funcIOEntityData.EXTSensorTypeList.ClearCache = False
                    For Each obj As Object In cboEXTSensorType.Items
                        If TypeOf obj Is ListObj Then
                            If DirectCast(obj, ListObj).DbCode = frm.sensorCode Then
                                cboEXTSensorType.SelectedItem = obj
                                Exit For
                            End If
                        End If
                    Next
                Else
                    funcIOEntityData.EXTSensorTypeList.ClearCache = True
                    cboEXTSensorType.BxUpdateFromSource()
                    funcIOEntityData.EXTSensorTypeList.ClearCache = False
                End If
            Else
                msgCap = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New", TalbedexLang.LangMan.ReturnTextTypes.WithoutAmpersand)
                msg = TalbedexLang.LangMan.GetuniversalText("NoUnitSelected", "Please select a Range Unit first!")
                MessageBox.Show(msg, msgCap, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboEXTSensorType.SelectedIndex = -1
            End If

        Catch ex As ApplicationException
        Finally
            ' Dispose runs whether the dialog closed normally or threw.
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub

#End Region

    ' -----------------------------------------------------
    '                       Properties
    ' -----------------------------------------------------

    Public Overrides Property BxDataSource() As IDtViewDataSource
        Get
            Return MyBase.BxDataSource
        End Get

        Set(ByVal value As IDtViewDataSource)
            ' The base source is stored before the cast. CType throws InvalidCastException if a
            ' non-Nothing source is not a FuncIOEntityData.
            MyBase.BxDataSource = value
            If value IsNot Nothing Then
                funcIOEntityData = CType(value, BrideLia.DataAware.FuncIOEntityData)
                ' EntityRole is pushed into the data object before any combo gets its list.
                funcIOEntityData.EntityRole = EntityRole
                cboSensorType.BxListSource = funcIOEntityData.SensorTypeList
                cboPressureType.BxListSource = funcIOEntityData.PressureTypeList
                cboUnit.BxListSource = funcIOEntityData.UnitList
                cboEXTSensorType.BxListSource = funcIOEntityData.EXTSensorTypeList
                cboTempScale.BxListSource = funcIOEntityData.TempScaleList
                cboRJMode.BxListSource = funcIOEntityData.RJMODEList
                cboWire.BxListSource = funcIOEntityData.WIREList
                ' Both wire combos share the same WIREList object.
                cboEXTWire.BxListSource = funcIOEntityData.WIREList
                cboContactType.BxListSource = funcIOEntityData.ContactType
                cboTrigAmplUnit.BxListSource = funcIOEntityData.TrigAmplUnitList
                cboWaveForm.BxListSource = funcIOEntityData.WaveFormList
                ' A Nothing value still reaches the base, but funcIOEntityData and the combo list
                ' sources keep their previous values.
                cboPort.BxListSource = funcIOEntityData.ChannelList
            End If
       End Set
    End Property

    ''' <summary>
    ''' When the selection is Nothing, only the category is set to Undefined, with no method
    ''' refilter and no layout change. Any real category goes through the full path below.
    ''' </summary>
    Private Sub cboCategory_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedValueChanged
        If cboCategory.SelectedItem Is Nothing Then 'set back to none by nothingItem
            funcIOEntityData.OutputCategoryEntity = Constants.Categories.Undefined
            OutputCategoryEntity = Constants.Categories.Undefined
        Else
            funcIOEntityData.OutputCategoryEntity = CType(CType(cboCategory.SelectedItem, ListObj).DbCode, Constants.Categories)
            OutputCategoryEntity = CType(CType(cboCategory.SelectedItem, ListObj).DbCode, Constants.Categories)
            ' If a quantity was selected, clearing it raises cboQuantity_SelectedValueChanged.
            ' That resets UnitList.QuantityCode to 0 and Quantity to UNDEFINED before the method
            ' list is refiltered.
            cboQuantity.SelectedItem = Nothing
            'always update DIO method list so that when switching to input categories the DIO methods shows all input methods
            If (CType(CType(cboCategory.SelectedItem, ListObj).DbCode, Constants.Categories)) = Constants.Categories.DigitalVariable Then
                funcIOEntityData.MethodList.InputOutput = ValleRo.InOutCodes.Digital
            Else
                ' For a role other than these two, the method list keeps its previous
                ' InputOutput filter.
                If EntityRole = Constants.EntityRoles.Input Then
                    ' The Input role uses the zero InOutCodes value as the filter, while Output
                    ' uses InOutCodes.Output.
                    funcIOEntityData.MethodList.InputOutput = CType(0, ValleRo.InOutCodes)
                ElseIf EntityRole = Constants.EntityRoles.Output Then
                    funcIOEntityData.MethodList.InputOutput = ValleRo.InOutCodes.Output
                End If
            End If
            ' The DIO method combo reloads with the new InputOutput filter for every non-Nothing
            ' category.
            cboDIOMethod.BxUpdateFromSource()

            BxChangeLayout()
        End If
    End Sub

    ''' <summary>
    ''' When the selection is Nothing, the unit filter and Quantity are reset, but units, sensors
    ''' and layout are not refreshed.
    ''' </summary>
    Private Sub cboQuantity_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboQuantity.SelectedValueChanged
        If cboQuantity.SelectedItem Is Nothing Then 'set back to none by nothingItem
            funcIOEntityData.UnitList.QuantityCode = 0
            Quantity = Constants.Quantities.UNDEFINED
        Else
            ' The unit list is filtered by the quantity's DbCode before cboUnit reloads below.
            funcIOEntityData.UnitList.QuantityCode = CType(cboQuantity.SelectedItem, ListObj).DbCode
            Quantity = CType(CType(cboQuantity.SelectedItem, ListObj).DbCode, Constants.Quantities)
            ' The layout is recomputed before the unit and sensor lists reload.
            BxChangeLayout()
            cboUnit.BxUpdateFromSource()
            cboSensorType.BxUpdateFromSource()


            'there is no choice of unit for time, in input when time quantity is selected unit should be set to msec automatically
            'the change evnent of unit will call updatelayout() to set the label.
            If Quantity = Constants.Quantities.SHORT_TERM Then
                ' For SHORT_TERM, the item with DbCode MS is selected, which raises
                ' cboUnit_SelectedValueChanged (layout and UnitChangedEvent). If no item matches,
                ' the unit is left unchanged.
                For Each obj As Object In cboUnit.Items
                    If TypeOf obj Is ListObj Then
                        If DirectCast(obj, ListObj).DbCode = CInt(Constants.Units.MS) Then
                            cboUnit.SelectedItem = obj
                            Exit For
                        End If
                    End If
                Next

                'dio method should be set to reading when time
                For Each obj As Object In cboDIOMethod.Items
                    If TypeOf obj Is ListObj Then
                        ' This selects the READ method the same way, by matching DbCode, and
                        ' leaves the selection unchanged if READ is absent.
                        If DirectCast(obj, ListObj).DbCode = CInt(ValtaRa.Constants.IOMethods.READ) Then
                            cboDIOMethod.SelectedItem = obj
                            Exit For
                        End If
                    End If
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' The TC, RTD and DISC families all select the MANUAL_0C RJ mode, while other families leave
    ''' the RJ mode as it is. GetSensorFamily can be called up to three times for one change.
    ''' </summary>
    Private Sub cboSensorType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSensorType.SelectedValueChanged
        If cboSensorType.SelectedItem IsNot Nothing Then
            If funcIOEntityData.GetSensorFamily(CType(cboSensorType.SelectedItem, ListObj).DbCode) = Constants.SensorFamilies.TC Then
                For Each obj As ListObj In cboRJMode.Items
                    If obj.DbCode = CInt(Constants.RJModes.MANUAL_0C) Then
                        cboRJMode.SelectedItem = obj
                        Exit For
                    End If
                Next
            ElseIf funcIOEntityData.GetSensorFamily(CType(cboSensorType.SelectedItem, ListObj).DbCode) = Constants.SensorFamilies.RTD _
                Or funcIOEntityData.GetSensorFamily(CType(cboSensorType.SelectedItem, ListObj).DbCode) = Constants.SensorFamilies.DISC Then
                For Each obj As ListObj In cboRJMode.Items
                    If obj.DbCode = CInt(Constants.RJModes.MANUAL_0C) Then
                        cboRJMode.SelectedItem = obj
                        Exit For
                    End If
                Next
            Else
            End If


        End If

        ' The layout is recomputed even when no sensor is selected.
        BxChangeLayout()
    End Sub

    Private Sub cboRJMode_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRJMode.SelectedValueChanged
        ' The layout is updated before the RJ fields change.
        BxChangeLayout()
        ' The label is auto-filled only when the mode is MANUAL, the label is empty and a unit is
        ' selected. Every other case clears both the value and the label, including switching to
        ' MANUAL while the label already shows a unit.
        If cboRJMode.SelectedItem IsNot Nothing AndAlso CType(cboRJMode.SelectedItem, ListObj).DbCode = CInt(Constants.RJModes.MANUAL) _
            AndAlso lblDtRJUnit.Text.Trim.Length = 0 AndAlso cboUnit.SelectedItem IsNot Nothing Then
            'if change to User defined option auto fill the value box with published range unit, but users are able to change the
            lblDtRJUnit.Text = cboUnit.SelectedItem.ToString
        Else
            txtRJValue.Text = ""
            lblDtRJUnit.Text = ""
        End If
        ' The EXT sensor list reloads after every RJ mode change, whichever branch ran.
        cboEXTSensorType.BxUpdateFromSource()
    End Sub

    Private Sub cboDIOMethod_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDIOMethod.SelectedValueChanged
        BxChangeLayout()
    End Sub

    ''' <summary>
    ''' A plain wrapper over _scaleInterval that does no range checking.
    ''' </summary>
    Public Property ScaleInterval As Integer
        Get
            Return _scaleInterval
        End Get
        Set(ByVal value As Integer)
            _scaleInterval = value
        End Set
    End Property

    Public Overrides Sub BxUpdateFromSource()
        'clear flags that for capturing dirty before upfreeze/update from soruce in read mode
        _unit = ""

        ' For the Output role, any exception from the base refresh is swallowed. For other roles
        ' it is rethrown, so the layout step below is skipped.
        Try
            MyBase.BxUpdateFromSource()

        Catch ex As Exception
            If _EntityRole = Constants.EntityRoles.Output Then
                'for output from the implcit connection, nice if EntitySettings form will show up
            Else
                Throw ex
            End If
        End Try

        ' The layout is recomputed here only when no category is selected and the role is not
        ' Output.
        If _EntityRole <> Constants.EntityRoles.Output Then      'entitysettings form show first time on not visible component change layout raises error, this insures that changelayout is only run when cboCategory has an item
            ' The layout is recomputed only when the role is not Output and no category is
            ' selected.
            If cboCategory.SelectedItem Is Nothing Then BxChangeLayout()
        End If

    End Sub

    Private Sub cboUnit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboUnit.Validating
        ' Typed text is captured only in the editable DropDown style. With other styles, _unit
        ' keeps its last value, which is the empty string after a refresh or a selection.
        If cboUnit.DropDownStyle = ComboBoxStyle.DropDown Then _unit = cboUnit.Text

    End Sub

    Private Sub txtSpan100_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpan100.TextChanged
        ' The event is raised on every keystroke in the span box, not only on commit.
        RaiseEvent Range100ChangedEvent(Me, EventArgs.Empty)
    End Sub

    Private Sub txtSpan0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtspan0.TextChanged
        ' The event is raised on every keystroke, the same as Range100ChangedEvent.
        RaiseEvent Range0ChangedEvent(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Acts only in wizard mode and only when a parent exists. The control takes the parent's
    ''' width, then each visible DtComboBox is stretched to 10 px short of the right edge; for
    ''' example, Width 400 and Location.X 120 give a combo width of 270.
    ''' </summary>
    Private Sub FuncIOEntityBase_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If bWizarded Then
            'resize all controls to the size of FuncIOEntity ctrl, called on setting as Wizard Control
            If Parent IsNot Nothing Then ' this is important, because during initialization for other uses this resize also occur, eg. NewFuncIOTemplate
                Width = Parent.Width
                For Each ctrl As Control In Controls
                    If TypeOf ctrl Is DtComboBox Then
                        If ctrl.Visible Then
                            If ctrl.MinimumSize.Width > 0 Then 'if this property MinumumSize.Width = 0, its width will not be adjusted at wizarded mode
                                ' After the first resize, MinimumSize.Width is 100, so the combo
                                ' stays above 0 and keeps being stretched on later resizes, while
                                ' combos that started at 0 are never touched.
                                ctrl.MinimumSize = New Size(100, 0)
                                ctrl.Width = Width - ctrl.Location.X - 10
                            End If

                        End If
                    End If
                Next
            End If
        End If
    End Sub
#Region "right buttong for unit"
    ''' <summary>
    ''' The unit popup opens only on a right click, in edit mode, for the PRESSURE quantity, outside
    ''' the light version, and with a unit selected.
    ''' </summary>
    Private Sub cboUnit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboUnit.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If BxEditActiveFlag Then
                If Quantity = Constants.Quantities.PRESSURE Then
                    If Not (Talbedex.Session.GetSAMModuleOptions.OptionLightVersion) Then
                        If Me.cboUnit.SelectedItem IsNot Nothing Then
                            ' A unit with DbCode 0 or less still gets the popup, but with Delete
                            ' and Edit disabled.
                            If CType(cboUnit.SelectedItem, ListObj).DbCode > 0 Then
                                mnuDeleteUnit.Enabled = True
                                mnuEditUnit.Enabled = True
                            Else
                                mnuDeleteUnit.Enabled = False
                                mnuEditUnit.Enabled = False
                            End If
                            ' The menu opens at the click point, in coordinates relative to
                            ' cboUnit.
                            mnuPopup.Show(cboUnit, New Point(e.X, e.Y))
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the unit menu, but for sensors under the temperature quantity.
    ''' </summary>
    Private Sub cboSensorType_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboSensorType.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If BxEditActiveFlag Then
                If Quantity = Constants.Quantities.TEMPERATURE Then
                    If Not (Talbedex.Session.GetSAMModuleOptions.OptionLightVersion) Then
                        If Me.cboSensorType.SelectedItem IsNot Nothing Then
                            ' A sensor with DbCode 0 or less still gets the popup, but with Delete
                            ' and Edit disabled.
                            If CType(cboSensorType.SelectedItem, ListObj).DbCode > 0 Then
                                mnuSensorDelete.Enabled = True
                                mnuSensorEdit.Enabled = True
                            Else
                                mnuSensorDelete.Enabled = False
                                mnuSensorEdit.Enabled = False
                            End If
                            ' The sensor menu opens at the click point relative to cboSensorType.
                            mnuSensorPopup.Show(cboSensorType, New Point(e.X, e.Y))
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class

End Namespace
