' Popup-menu handlers on the function I/O entity form let the user edit or delete custom units,
' sensor types and external sensor types straight from their combo boxes, and the file also
' carries the form's wizard-hosting members. Every handler does nothing unless OptionLightVersion
' is False. The edit handlers open a modal dialog and, on OK, reload the combo from its list
' source and reselect the item whose DbCode matches the code the dialog reports. The delete
' handlers ask for confirmation, delete through the combo's list source, reload it and clear the
' selection. Sensor list reloads are wrapped by setting ClearCache to True and then back to False.
Imports BrideLia.DataAware
Imports ValtaRa
Imports ValleRo
Imports ValleRo.RenleRo
Imports JalriZo
Imports NorleRen
Imports PrivoTia
Imports RenmeNia
Imports TalbedexLang

Namespace DataForm
    Partial Class FuncIOEntityBase
        Inherits RenmeNia.DtViewWithFilterBase
        Implements PriroVio.IWizardCtrl

#Region "Properties"

#End Region

        ''' <summary>
        ''' The popup only appears for a right click while the form is in edit mode and the quantity
        ''' is a digital channel. With nothing selected, no popup is shown at all.
        ''' </summary>
        Private Sub cboEXTSensorType_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboEXTSensorType.MouseDown
            If (e.Button = MouseButtons.Right) AndAlso _
               (Me.BxEditActiveFlag()) AndAlso _
               (Me.Quantity = ValtaRa.Constants.Quantities.eqDIGITALCHANNEL) Then
                If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
                    If cboEXTSensorType.SelectedItem IsNot Nothing Then
                        ' An item with DbCode 0 or below still gets the popup, but with Edit and
                        ' Delete both disabled. For example, DbCode 0 disables them and DbCode 5
                        ' enables them.
                        If CType(cboEXTSensorType.SelectedItem, ListObj).DbCode > 0 Then
                            Me.mnuExtSensorDelete.Enabled = True
                            Me.mnuExtSensorEdit.Enabled = True
                        Else
                            Me.mnuExtSensorDelete.Enabled = False
                            Me.mnuExtSensorEdit.Enabled = False
                        End If
                        ' The point is the mouse position in the combo's own coordinates, so the
                        ' menu opens where the user clicked.
                        Me.mnuExtSensorPopup.Show(cboEXTSensorType, New Point(e.X, e.Y))
                    End If
                End If
            End If
        End Sub

        Private Sub mnuDeleteUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteUnit.Click
            If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
                Dim dlgtext As String = LangMan.GetDialogText("DeleteCustomUnit", "Are you sure you want to delete the selected unit?")
                Dim title As String = LangMan.GetMenuText("mnuDelete", "Delete", TalbedexLang.LangMan.ReturnTextTypes.ctNoShortcuts)
                Try
                    If MessageBox.Show(dlgtext, title, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        ' The combo's list source is cast to UnitList and asked to delete the
                        ' selected unit's code. The reload and the clearing of the selection only
                        ' happen when the delete reports True, so the combo never keeps pointing
                        ' at a removed unit.
                        If CType(cboUnit.BxListSource, BrideLia.DataAware.UnitList).DeleteUserDefinedUnit(CType(cboUnit.SelectedItem, ListObj).DbCode) Then
                            cboUnit.BxUpdateFromSource()
                            cboUnit.SelectedIndex = -1
                        End If
                    End If
                Catch ex As Exception
                    'if an exception occures, then the selected unit is already used
                    Dim msg As String = LangMan.GetuniversalText("DeleteUnit", "The selected unit is in use and can not be deleted!")
                    ' Any exception raised after the confirmation is shown is reported with this
                    ' same message and title.
                    MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End Sub

        Private Sub mnuEditUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditUnit.Click
            If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
                Dim frmUnit As frmAddNewUnit = Nothing
                Try
                    ' The dialog is given the whole unit list and the selected unit's code, so it
                    ' edits that unit in place.
                    frmUnit = New frmAddNewUnit(CType(cboUnit.BxListSource, BrideLia.DataAware.UnitList), CType(cboUnit.SelectedItem, ListObj).DbCode)

                    If frmUnit.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The reload can replace the item objects, so the loop below finds the
                        ' edited unit by comparing DbCode with frmUnit.unitCode instead of keeping
                        ' the old reference.
                        cboUnit.BxUpdateFromSource()
                        For Each tmp In cboUnit.Items
                            If TypeOf tmp Is ListObj Then
                                If CType(tmp, ListObj).DbCode = frmUnit.unitCode Then
                                    cboUnit.SelectedItem = tmp
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                Catch ex As ApplicationException
                Finally
                    ' ShowDialog does not dispose the form when it closes, so Finally disposes it
                    ' on every path. Only ApplicationException is swallowed above; other
                    ' exceptions still propagate after this cleanup.
                    If Not frmUnit Is Nothing Then frmUnit.Dispose()
                End Try
            End If
        End Sub

        Private Sub mnuSensorEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSensorEdit.Click
            If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
                Dim frmCustomSensor As frmCustomSensorConfiguration = Nothing
                Try
                    ' A sensor edit needs a range unit. Without a selected unit, the user is
                    ' warned and the sensor combo is cleared instead of opening the dialog.
                    If cboUnit.SelectedItem IsNot Nothing Then
                        ' The dialog gets the sensor type list, the selected sensor's code and the
                        ' selected unit's code.
                        frmCustomSensor = New frmCustomSensorConfiguration(funcIOEntityData.SensorTypeList, CType(cboSensorType.SelectedItem, ListObj).DbCode, CType(cboUnit.SelectedItem, ListObj).DbCode)
                        If frmCustomSensor.ShowDialog = Windows.Forms.DialogResult.OK Then
                            ' ClearCache is True only for this one reload and is set back to False
                            ' right after, so later reloads of the list run with it False again.
                            funcIOEntityData.SensorTypeList.ClearCache = True
                            cboSensorType.BxUpdateFromSource()
                            funcIOEntityData.SensorTypeList.ClearCache = False
                            ' The reloaded items are searched for the code the dialog returns in
                            ' sensorCode, so the edited or newly saved sensor ends up selected.
                            For Each tmp In cboSensorType.Items
                                If TypeOf tmp Is ListObj Then
                                    If CType(tmp, ListObj).DbCode = frmCustomSensor.sensorCode Then
                                        cboSensorType.SelectedItem = tmp
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Else
                        Dim title As String = LangMan.GetMenuText("mnuEdit", "&Edit", TalbedexLang.LangMan.ReturnTextTypes.ctNoShortcuts)
                        Dim msg As String = LangMan.GetuniversalText("NoUnitSelected", "Please select a Range Unit first!")
                        MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Clearing the sensor selection after the warning keeps a sensor from
                        ' staying selected while no unit is chosen.
                        cboSensorType.SelectedIndex = -1
                    End If

                Catch ex As ApplicationException
                Finally
                    If Not frmCustomSensor Is Nothing Then frmCustomSensor.Dispose()
                End Try
            End If
        End Sub

        Private Sub mnuSensorDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSensorDelete.Click
            If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
                Dim dlgtext As String = LangMan.GetDialogText("DeleteCustomSensor", "Are you sure you want to delete the selected sensor?")
                Dim title As String = LangMan.GetMenuText("mnuDelete", "Delete", TalbedexLang.LangMan.ReturnTextTypes.ctNoShortcuts)
                Try
                    If MessageBox.Show(dlgtext, title, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        ' This follows the same confirm-delete-reload order as unit deletion, but
                        ' the reload is wrapped in the ClearCache toggle. The selection is only
                        ' reset when DeleteCustomSensor returns True.
                        If CType(cboSensorType.BxListSource, BrideLia.DataAware.SensorTypeList).DeleteCustomSensor(CType(cboSensorType.SelectedItem, ListObj).DbCode) Then
                            funcIOEntityData.SensorTypeList.ClearCache = True
                            cboSensorType.BxUpdateFromSource()
                            funcIOEntityData.SensorTypeList.ClearCache = False
                            cboSensorType.SelectedIndex = -1
                        End If
                    End If
                Catch ex As Exception
                    ' Every exception from the delete path is shown to the user as the sensor
                    ' being in use.
                    Dim msg As String = LangMan.GetuniversalText("DeleteSensor", "The selected sensor is in use and can not be deleted!")
                    MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End Sub

        Private Sub mnuExtSensorEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtSensorEdit.Click
            If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
                Dim frmCustomSensor As frmCustomSensorConfiguration = Nothing
                Try
                    If cboUnit.SelectedItem IsNot Nothing Then
                        ' The external sensor's code and the range unit's code are passed to the
                        ' dialog. On OK, the external sensor list is the one reloaded and searched
                        ' for the returned sensorCode.
                        frmCustomSensor = New frmCustomSensorConfiguration(funcIOEntityData.SensorTypeList, CType(cboEXTSensorType.SelectedItem, ListObj).DbCode, CType(cboUnit.SelectedItem, ListObj).DbCode)
                        If frmCustomSensor.ShowDialog = Windows.Forms.DialogResult.OK Then
                            funcIOEntityData.EXTSensorTypeList.ClearCache = True
                            cboEXTSensorType.BxUpdateFromSource()
                            funcIOEntityData.EXTSensorTypeList.ClearCache = False
                            For Each tmp In cboEXTSensorType.Items
                                If TypeOf tmp Is ListObj Then
                                    If CType(tmp, ListObj).DbCode = frmCustomSensor.sensorCode Then
                                        cboEXTSensorType.SelectedItem = tmp
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Else
                        Dim title As String = LangMan.GetMenuText("mnuEdit", "&Edit", TalbedexLang.LangMan.ReturnTextTypes.ctNoShortcuts)
                        Dim msg As String = LangMan.GetuniversalText("NoUnitSelected", "Please select a Range Unit first!")
                        MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' As with the internal sensor combo, the external combo is cleared when no
                        ' range unit is selected.
                        cboEXTSensorType.SelectedIndex = -1
                    End If

                Catch ex As ApplicationException
                Finally
                    If Not frmCustomSensor Is Nothing Then frmCustomSensor.Dispose()
                End Try
            End If
        End Sub

        Private Sub mnuExtSensorDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtSensorDelete.Click
            If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
                Dim dlgtext As String = LangMan.GetDialogText("DeleteCustomSensor", "Are you sure you want to delete the selected sensor?")
                Dim title As String = LangMan.GetMenuText("mnuDelete", "Delete", TalbedexLang.LangMan.ReturnTextTypes.ctNoShortcuts)
                Try
                    If MessageBox.Show(dlgtext, title, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        ' The external combo's list source is also cast to SensorTypeList, so
                        ' DeleteCustomSensor serves both sensor combos.
                        If CType(cboEXTSensorType.BxListSource, BrideLia.DataAware.SensorTypeList).DeleteCustomSensor(CType(cboEXTSensorType.SelectedItem, ListObj).DbCode) Then
                            funcIOEntityData.EXTSensorTypeList.ClearCache = True
                            cboEXTSensorType.BxUpdateFromSource()
                            funcIOEntityData.EXTSensorTypeList.ClearCache = False
                            cboEXTSensorType.SelectedIndex = -1
                        End If
                    End If
                Catch ex As Exception
                    Dim msg As String = LangMan.GetuniversalText("DeleteSensor", "The selected sensor is in use and can not be deleted!")
                    MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End Sub

        Private Sub cboContactType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContactType.SelectedValueChanged
            ' Any change of contact type makes the form recompute its layout through
            ' BxChangeLayout.
            Me.BxChangeLayout()
        End Sub


#Region "IWizardCtrl"

        ''' <summary>
        ''' This always returns True, so the hosting wizard container is asked to autoscroll this
        ''' control.
        ''' </summary>
        Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
            Return True
        End Function

        ''' <summary>
        ''' The property has no backing field on the form. Reads and writes go straight through to
        ''' funcIOEntityData, so the form and its data object always report the same value.
        ''' </summary>
        Public Property DoNotCheckForEmptyFields As Boolean
            Get
                Return funcIOEntityData.DoNotCheckForEmptyFields
            End Get
            Set(value As Boolean)
                funcIOEntityData.DoNotCheckForEmptyFields = value
            End Set
        End Property

#End Region

    End Class

End Namespace
