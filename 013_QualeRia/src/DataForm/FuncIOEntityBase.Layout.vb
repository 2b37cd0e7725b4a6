' Works out which field controls of the I/O entity editor are shown, editable or preset, from the
' current choices of category, quantity, sensor type, reference-junction mode, I/O method and
' unit. BxChangeLayout rebuilds visibility from a baseline on every call. The baseline is all
' controls, or only the important ones in wizard mode. Fields not needed by the selected quantity
' are then hidden, and the selected category overrides that result, so the category decision wins.
' Two pieces of state carry over between calls: tempcboPort keeps the full port list while cboPort
' shows a filtered copy, and the sensor type flags in funcIOEntityData decide which sensor
' families the lists allow.
Imports TalbedexCtrlLang
Imports ValleRo
Imports BrideLia
Imports ElreTix
Imports ValtaRa

Namespace DataForm
Partial Public Class FuncIOEntityBase
    Inherits RenmeNia.DtViewWithFilterBase
    Implements PriroVio.IWizardCtrl

    ''' <summary>
    ''' Call this after any selection change that affects which fields apply. It only ever starts
    ''' from the baseline, so it can be called repeatedly without stale visibility piling up.
    ''' Because the category block runs after the quantity block, a category rule such as
    ''' SwitchState hiding the span fields overrides whatever the quantity branch left visible.
    ''' </summary>
    Public Sub BxChangeLayout()
        ' Suspending layout lets dozens of Visible changes produce a single relayout. The matching
        ' ResumeLayout is in the Finally block, so layout resumes even if a branch throws.
        Me.SuspendLayout()

        Try
            ' In wizard mode the baseline is the reduced set from ShowOnlyImportantFields;
            ' otherwise every direct child control starts visible and the branches below only hide
            ' or re-show.
            If bWizarded Then
                ShowOnlyImportantFields()
            Else
                Dim e As Control
                'Turn all visible before settings
                For Each e In Me.Controls
                    e.Visible = True
                Next
            End If
            ' The unit combo is reset to a pick-only list on every call. Only the VALUE quantity
            ' with the editable-digit permission switches it back to free text, so the free-text
            ' style does not persist after the quantity changes.
            cboUnit.DropDownStyle = ComboBoxStyle.DropDownList

            'If Category not selected :
            If cboCategory Is Nothing Or cboCategory.SelectedItem Is Nothing Or cboQuantity Is Nothing Or cboQuantity.SelectedItem Is Nothing Then

                Dim e As Control
                'Turn all invisible before settings
                For Each e In Me.Controls
                    e.Visible = False
                Next
                cboCategory.Visible = True
                cboQuantity.Visible = True

                ' The important flag is raised only when both combos are empty. If just one is
                ' selected the flags are left as they were, not cleared.
                If cboCategory.SelectedItem Is Nothing AndAlso cboQuantity.SelectedItem Is Nothing Then
                    cboCategory.BxImportant = True
                    cboQuantity.BxImportant = True

                End If

                ' In the wizard, the two digital-input entity templates also need an I/O method
                ' before the form can go on. The method combo is therefore shown and flagged
                ' important while no method has been picked.
                If bWizarded Then 'Only for Wizarded form display DidO method if have not been selected
                    If (_TemplateEntityCode = SAMEntityTypes.DigitalInputContact Or _TemplateEntityCode = SAMEntityTypes.DigitalInputLevelLogic) AndAlso cboDIOMethod.SelectedItem Is Nothing Then
                        cboDIOMethod.Visible = True
                        cboDIOMethod.BxImportant = True
                    End If
                End If

            End If


            ' Unlocks the three key combos in edit mode. Locks set later in this same call still
            ' win; for example, the SwitchState category sets quantity and method back to
            ' non-editable.
            If BxEditActiveFlag Then
                cboQuantity.BxEditable = True
                cboCategory.BxEditable = True
                cboDIOMethod.BxEditable = True
            End If

            ' Adding new units is off by default on each call; only the pressure branch turns it
            ' back on.
            cboUnit.BxItemAddNew = False

            ' Pressure uses none of the temperature, reference-junction, wire, external-sensor,
            ' frequency or port fields, so all of them are hidden whatever the baseline showed.
            If Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.PRESSURE Then 'Ho solamente impostato tutto a falso
                cboTempScale.Visible = False
                cboSensorType.Visible = False
                cboRJMode.Visible = False
                txtRJValue.Visible = False
                lblDtRJUnit.Visible = False
                cboWire.Visible = False
                cboEXTSensorType.Visible = False
                cboEXTWire.Visible = False
                cboContactType.Visible = False
                txtFreqTrigLevel.Visible = False
                txtFreqAmplitude.Visible = False
                cboTrigAmplUnit.Visible = False
                cboWaveForm.Visible = False
                txtDutyCycle.Visible = False
                lblDutyCycleUnit.Visible = False
                chkInvertOpenClose.Visible = False
                lblSwTrigLevel.Visible = False
                cboPort.Visible = False
                ' The light version never offers adding new units, even for pressure.
                If Not Talbedex.Session.GetSAMModuleOptions().OptionLightVersion Then
                    cboUnit.BxItemAddNew = True
                End If

            ElseIf Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.TEMPERATURE Then

                ' For temperature, the pressure, contact, frequency and port fields are hidden
                ' first. The sensor-type sub-branches below then decide on wire, reference
                ' junction, external sensor and port.
                cboPressureType.Visible = False
                cboContactType.Visible = False
                txtFreqTrigLevel.Visible = False
                txtFreqAmplitude.Visible = False
                cboTrigAmplUnit.Visible = False
                cboWaveForm.Visible = False
                txtDutyCycle.Visible = False
                lblDutyCycleUnit.Visible = False
                chkInvertOpenClose.Visible = False
                lblSwTrigLevel.Visible = False
                cboPort.Visible = False

                ' These flags on the shared data object decide which sensor families the primary
                ' and external sensor lists allow: RTD, TC and CallendarVanDusen are on, pH is
                ' off. The external list's TC flag can be turned off again below, depending on the
                ' reference-junction mode.
                Me.funcIOEntityData.SensorTypeList.RTD = True
                Me.funcIOEntityData.SensorTypeList.TC = True
                Me.funcIOEntityData.SensorTypeList.pH = False
                Me.funcIOEntityData.SensorTypeList.CallendarVanDusen = True

                Me.funcIOEntityData.EXTSensorTypeList.RTD = True
                Me.funcIOEntityData.EXTSensorTypeList.TC = True
                Me.funcIOEntityData.EXTSensorTypeList.pH = False
                Me.funcIOEntityData.EXTSensorTypeList.CallendarVanDusen = True
                ' Both sensor combos may offer adding new entries, except in the light version.
                If Not Talbedex.Session.GetSAMModuleOptions().OptionLightVersion Then
                    cboSensorType.BxItemAddNew = True
                    cboEXTSensorType.BxItemAddNew = True
                End If

                ' Sensor-specific rules apply only to a real selection. The placeholder
                ' NothingItem counts as no sensor, leaving the fields as set above.
                If Not cboSensorType.SelectedItem Is Nothing AndAlso Not TypeOf cboSensorType.SelectedItem Is RenmeNia.DtComboBox.NothingItem Then
                    'if it is rtd/tc/sic etc
                    If funcIOEntityData.GetSensorFamily(CType(cboSensorType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode) = SAMEntityTypes.TemperatureSensor_RTD_TC_etc Then
                        ' In the RTD/TC family the wire field is hidden. Visibility of the
                        ' reference-junction fields then follows the selected RJ mode.
                        cboWire.Visible = False

                        ' RJ mode has three outcomes. EXTERNAL hides the external sensor and wire
                        ' but keeps the RJ value and unit. INTERNAL or SimplyExternal keeps the
                        ' external sensor fields but hides the RJ value. Any other mode hides all
                        ' four. With no mode or the placeholder selected, none of these fields are
                        ' changed.
                        If Not cboRJMode.SelectedItem Is Nothing AndAlso Not TypeOf cboRJMode.SelectedItem Is RenmeNia.DtComboBox.NothingItem Then 'external Customized
                            If CType(cboRJMode.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.RJModes.EXTERNAL Then

                                cboEXTSensorType.Visible = False
                                cboEXTWire.Visible = False
                            ElseIf CType(cboRJMode.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.RJModes.INTERNAL Or CType(cboRJMode.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.RJModes.SimplyExternal Then
                                ' For these RJ modes the external sensor list drops TC, overriding
                                ' the TC flag set just above. Only RTD and CallendarVanDusen
                                ' remain.
                                funcIOEntityData.EXTSensorTypeList.RTD = True
                                funcIOEntityData.EXTSensorTypeList.TC = False
                                funcIOEntityData.EXTSensorTypeList.pH = False
                                funcIOEntityData.EXTSensorTypeList.CallendarVanDusen = True
                                txtRJValue.Visible = False
                                lblDtRJUnit.Visible = False
                            Else
                                cboEXTSensorType.Visible = False
                                cboEXTWire.Visible = False
                                txtRJValue.Visible = False
                                lblDtRJUnit.Visible = False
                            End If
                        End If


                        ' The port field applies only to some I/O methods. With no method
                        ' selected, the port keeps the visibility it already had.
                        If Not cboDIOMethod.SelectedItem Is Nothing Then
                            ' Open_Collector and Pulse show a port choice; every other method
                            ' hides it and defaults it to "1".
                            If CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Open_Collector OrElse CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Pulse Then
                                ' If "1" or "2" is missing from the visible list, the full list is
                                ' copied back from tempcboPort, along with its selected index.
                                ' Contains is given freshly built ListObj instances, so the test
                                ' depends on how ListObj compares items.
                                If Not cboPort.Items.Contains(New ValleRo.RenleRo.ListObj("1", 1)) Or Not cboPort.Items.Contains(New ValleRo.RenleRo.ListObj("2", 2)) Then
                                    cboPort.Items.Clear()
                                    For Each t As Object In tempcboPort.Items
                                        cboPort.Items.Add(t)
                                    Next
                                    ' The index is copied by position, so it maps to the same item
                                    ' only because both lists now hold the same items in the same
                                    ' order.
                                    cboPort.SelectedIndex = tempcboPort.SelectedIndex
                                End If
                                cboPort.Visible = True
                                ' With more than two entries, the full list is first stored in
                                ' tempcboPort and then filtered. Example: items "1", "2" and ""
                                ' give a backup of three, and cboPort keeps "1" and "2". On the
                                ' next call the count is 2, so the backup is not overwritten and
                                ' still holds all three entries for a later restore.
                                If cboPort.Items.Count > 2 Then
                                    tempcboPort.Items.Clear()
                                    For Each t As Object In cboPort.Items
                                        tempcboPort.Items.Add(t)
                                    Next

                                    ' Copying the index before clearing is what lets the old
                                    ' selection be looked up in the backup after cboPort is
                                    ' emptied.
                                    tempcboPort.SelectedIndex = cboPort.SelectedIndex

                                    ' Rebuilds cboPort without entries whose text is empty.
                                    ' Items.Clear drops the selection, so the old item is put
                                    ' back only if it is still in the shorter list.
                                    ' Otherwise cboPort is left with no selection.
                                    cboPort.Items.Clear()

                                    For Each t As Object In tempcboPort.Items
                                        If Not t.ToString = "" Then
                                            cboPort.Items.Add(t)
                                        End If
                                    Next

                                    If tempcboPort.SelectedItem IsNot Nothing AndAlso cboPort.Items.Contains(tempcboPort.SelectedItem) Then
                                        cboPort.SelectedItem = tempcboPort.SelectedItem

                                    End If

                                End If
                            Else
                                ' Methods without a port force the selection to port "1" and hide
                                ' the field. A stored value is therefore still defined when the
                                ' field is not shown.
                                cboPort.SelectedItem = New ValleRo.RenleRo.ListObj("1", 1)
                                cboPort.Visible = False
                            End If

                        End If
                        'if it is not rtd or tc family 
                    ElseIf funcIOEntityData.GetSensorFamily(CType(cboSensorType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode) = SAMEntityTypes.TemperatureSensor_ROOM_SIC_STC_ADVA Or funcIOEntityData.GetSensorFamily(CType(cboSensorType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode) = SAMEntityTypes.TemperatureSensor_Digital Then
                        cboRJMode.Visible = False
                        txtRJValue.Visible = False
                        lblDtRJUnit.Visible = False
                        cboEXTSensorType.Visible = False
                        cboEXTWire.Visible = False

                        ' Port handling here is the same as in the RTD/TC branch above: restore
                        ' from tempcboPort when "1" or "2" is missing, then filter out entries
                        ' with empty text.
                        If Not cboDIOMethod.SelectedItem Is Nothing Then
                            If CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Open_Collector OrElse CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Pulse Then
                                If Not cboPort.Items.Contains(New ValleRo.RenleRo.ListObj("1", 1)) Or Not cboPort.Items.Contains(New ValleRo.RenleRo.ListObj("2", 2)) Then
                                    cboPort.Items.Clear()
                                    For Each t As Object In tempcboPort.Items
                                        cboPort.Items.Add(t)
                                    Next
                                    cboPort.SelectedIndex = tempcboPort.SelectedIndex
                                End If
                                cboPort.Visible = True

                                ' The same backup-then-filter step as above. The backup is
                                ' refreshed only while cboPort still holds more than two entries.
                                If cboPort.Items.Count > 2 Then
                                    tempcboPort.Items.Clear()
                                    For Each t As Object In cboPort.Items
                                        tempcboPort.Items.Add(t)
                                    Next

                                    tempcboPort.SelectedIndex = cboPort.SelectedIndex

                                    cboPort.Items.Clear()

                                    For Each t As Object In tempcboPort.Items
                                        If Not t.ToString = "" Then
                                            cboPort.Items.Add(t)
                                        End If
                                    Next

                                    If tempcboPort.SelectedItem IsNot Nothing AndAlso cboPort.Items.Contains(tempcboPort.SelectedItem) Then
                                        cboPort.SelectedItem = tempcboPort.SelectedItem

                                    End If
                                End If
                            Else
                                cboPort.SelectedItem = New ValleRo.RenleRo.ListObj("1", 1)
                                cboPort.Visible = False
                            End If
                        End If
                    End If
                End If


            ElseIf Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.ELECTRICAL Then

                ' For electrical quantities the temperature, pressure, reference-junction, contact
                ' and port fields are hidden first. Then the selected unit decides which of the
                ' wire, frequency and port fields come back.
                cboTempScale.Visible = False
                cboSensorType.Visible = False
                cboRJMode.Visible = False
                txtRJValue.Visible = False
                lblDtRJUnit.Visible = False
                cboPressureType.Visible = False
                cboEXTSensorType.Visible = False
                cboEXTWire.Visible = False
                cboContactType.Visible = False
                chkInvertOpenClose.Visible = False
                lblSwTrigLevel.Visible = False
                cboPort.Visible = False

                ' Units fall into four groups: voltage, current, resistance and frequency units;
                ' dBm2 and dBm4; the unitless codes; and everything else. With no unit selected,
                ' none of the remaining fields are touched.
                If Not cboUnit.SelectedItem Is Nothing Then 'Etupasia pressioni,voltage,density
                    If CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.MV OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.V OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.MA OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.OHM OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.KOHM OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.MOhm OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.HZ OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.ONE_PER_HZ Then

                        ' The measurable units never use the wire field. What else is shown then
                        ' depends on the I/O method.
                        cboWire.Visible = False
                        If Not cboDIOMethod.SelectedItem Is Nothing Then
                            ' Open_Collector and ContactDetection fix the trigger amplitude unit
                            ' to ONE_PER_HZ and lock it. The loop stops at the first match; if no
                            ' item has that code, the unit keeps its current value and stays
                            ' editable.
                            If CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Open_Collector OrElse CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.ContactDetection Then 'isws contact energopoihse
                                For Each u As ValleRo.RenleRo.ListObj In cboTrigAmplUnit.Items
                                    If u.DbCode = ValtaRa.Constants.Units.ONE_PER_HZ Then
                                        cboTrigAmplUnit.SelectedItem = u
                                        cboTrigAmplUnit.BxEditable = False
                                        Exit For
                                    End If
                                Next
                            End If
                            ' For open collector the contact type is shown. The frequency trigger
                            ' level and its unit appear only when the contact type is Frequency.
                            ' The length test stops an item with empty text from being cast and
                            ' compared, because AndAlso stops evaluating at the first False.
                            If CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Open_Collector Then
                                cboContactType.Visible = True
                                If Not cboContactType.SelectedItem Is Nothing AndAlso Not cboContactType.SelectedItem.ToString.Length = 0 AndAlso CType(cboContactType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.ContactTypes.Frequency Then
                                    txtFreqTrigLevel.Visible = True
                                    cboTrigAmplUnit.Visible = True
                                Else
                                    txtFreqTrigLevel.Visible = False
                                    cboTrigAmplUnit.Visible = False
                                End If

                                txtFreqAmplitude.Visible = False
                                cboWaveForm.Visible = False
                                txtDutyCycle.Visible = False
                                lblDutyCycleUnit.Visible = False
                                chkInvertOpenClose.Visible = False
                            ElseIf CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.ContactDetection Then

                                ' ContactDetection hides only the trigger level. The other
                                ' frequency fields keep whatever visibility the baseline gave
                                ' them.
                                txtFreqTrigLevel.Visible = False
                            Else
                                ' Every other method hides all contact and frequency fields.
                                txtFreqAmplitude.Visible = False
                                cboContactType.Visible = False
                                txtFreqTrigLevel.Visible = False
                                cboWaveForm.Visible = False
                                cboTrigAmplUnit.Visible = False
                                txtDutyCycle.Visible = False
                                lblDutyCycleUnit.Visible = False
                                chkInvertOpenClose.Visible = False
                            End If
                        End If

                    ElseIf CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.dBm2 OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.dBm4 Then
                        ' dBm units use none of the contact or frequency fields. The port field
                        ' appears only for open collector.
                        cboContactType.Visible = False
                        txtFreqTrigLevel.Visible = False
                        txtFreqAmplitude.Visible = False
                        cboWaveForm.Visible = False
                        cboTrigAmplUnit.Visible = False
                        txtDutyCycle.Visible = False
                        lblDutyCycleUnit.Visible = False
                        chkInvertOpenClose.Visible = False
                        lblSwTrigLevel.Visible = False

                        If Not cboDIOMethod.SelectedItem Is Nothing Then

                            If CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Open_Collector Then

                                ' The full list is restored only when cboPort holds one or two
                                ' entries, which is the state left by the filtering or by the
                                ' removal of "2". An empty combo is not refilled. Unlike the
                                ' temperature branches, the selection is not copied back here.
                                If cboPort.Items.Count < 3 And cboPort.Items.Count > 0 Then
                                    cboPort.Items.Clear()
                                    For Each t As Object In tempcboPort.Items
                                        cboPort.Items.Add(t)
                                    Next
                                End If
                                cboPort.Visible = True
                            Else
                                cboPort.Visible = False
                            End If

                        End If

                    ElseIf CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.NONE OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.No OrElse CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Units.No2 Then
                        ' For the unitless codes, wire, contact and frequency fields are hidden.
                        ' The I/O method then decides whether a port is shown and which entries it
                        ' lists.
                        cboWire.Visible = False
                        cboContactType.Visible = False
                        txtFreqTrigLevel.Visible = False
                        txtFreqAmplitude.Visible = False
                        cboWaveForm.Visible = False
                        cboTrigAmplUnit.Visible = False
                        txtDutyCycle.Visible = False
                        lblDutyCycleUnit.Visible = False
                        chkInvertOpenClose.Visible = False
                        lblSwTrigLevel.Visible = False

                        If Not cboDIOMethod.SelectedItem Is Nothing Then
                            If CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.Open_Collector Then
                                If cboPort.Items.Count < 3 And cboPort.Items.Count > 0 Then
                                    cboPort.Items.Clear()
                                    For Each t As Object In tempcboPort.Items
                                        cboPort.Items.Add(t)
                                    Next
                                End If
                                cboPort.Visible = True

                            ElseIf CType(cboDIOMethod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.IOMethods.ContactDetection Then
                                ' ContactDetection stores the full list and then removes the "2"
                                ' entry. Example: "1", "2" and "" are kept in tempcboPort, and
                                ' cboPort keeps "1" and "". If the method later changes to open
                                ' collector, the count of 2 falls in the one-to-two range and the
                                ' three entries are restored. Remove is given a new ListObj, so it
                                ' finds the entry only if ListObj treats the two as equal.
                                If cboPort.Items.Count > 2 Then
                                    tempcboPort.Items.Clear()
                                    For Each t As Object In cboPort.Items
                                        tempcboPort.Items.Add(t)
                                    Next
                                    cboPort.Items.Remove(New ValleRo.RenleRo.ListObj("2", 2))
                                End If
                                cboPort.Visible = True

                            Else
                                cboPort.Visible = False

                            End If

                        End If

                    Else
                        ' Any other electrical unit shows none of the wire, contact, frequency or
                        ' port fields.
                        cboWire.Visible = False
                        cboContactType.Visible = False
                        txtFreqTrigLevel.Visible = False
                        txtFreqAmplitude.Visible = False
                        cboWaveForm.Visible = False
                        cboTrigAmplUnit.Visible = False
                        txtDutyCycle.Visible = False
                        lblDutyCycleUnit.Visible = False
                        chkInvertOpenClose.Visible = False
                        lblSwTrigLevel.Visible = False
                        cboPort.Visible = False

                    End If

                End If

            ElseIf Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.PH Then
                'PID

                cboPressureType.Visible = False
                ' For pH, all temperature, reference-junction, wire, external-sensor and frequency
                ' fields are hidden. The sensor combo is left as it was, and its list is limited
                ' to pH sensors by the flags below.
                cboTempScale.Visible = False
                cboRJMode.Visible = False
                txtRJValue.Visible = False
                lblDtRJUnit.Visible = False
                cboWire.Visible = False
                cboEXTSensorType.Visible = False
                cboEXTWire.Visible = False
                cboContactType.Visible = False
                txtFreqTrigLevel.Visible = False
                txtFreqAmplitude.Visible = False
                cboTrigAmplUnit.Visible = False
                cboWaveForm.Visible = False
                txtDutyCycle.Visible = False
                lblDutyCycleUnit.Visible = False
                chkInvertOpenClose.Visible = False
                lblSwTrigLevel.Visible = False

                Me.funcIOEntityData.SensorTypeList.RTD = False
                Me.funcIOEntityData.SensorTypeList.TC = False
                Me.funcIOEntityData.SensorTypeList.pH = True
                Me.funcIOEntityData.SensorTypeList.CallendarVanDusen = False

                ' A pH input never shows a port.
                cboPort.Visible = False
            ElseIf Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.STATE Then
                ' Pid switch

                For Each c As ValleRo.RenleRo.ListObj In cboCategory.Items
                    ' Choosing the STATE quantity also selects the SwitchState category, so the
                    ' category block below takes the SwitchState path in this same call. If the
                    ' category list has no SwitchState item, the category is left unchanged.
                    If c.DbCode = ValtaRa.Constants.Categories.SwitchState Then
                        cboCategory.SelectedItem = c
                        Exit For
                    End If

                Next
                ' A state quantity never shows a port.
                cboPort.Visible = False

            ElseIf Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.VALUE Then
                ' Pid math funct

                If Talbedex.Session.ActionAllowed(BxEntityActions.Configure_Editable_Digit_Statistics) Then
                    ' Only users with the editable-digit permission get a free-text unit for
                    ' VALUE. Everyone else keeps the pick-only list set at the top.
                    cboUnit.DropDownStyle = ComboBoxStyle.DropDown
                End If
                ' A VALUE quantity uses none of the sensor, reference-junction, wire, contact,
                ' frequency or port fields.
                cboPressureType.Visible = False
                cboTempScale.Visible = False
                cboSensorType.Visible = False
                cboRJMode.Visible = False
                txtRJValue.Visible = False
                lblDtRJUnit.Visible = False
                cboWire.Visible = False
                cboEXTSensorType.Visible = False
                cboEXTWire.Visible = False
                cboContactType.Visible = False
                txtFreqTrigLevel.Visible = False
                txtFreqAmplitude.Visible = False
                cboWaveForm.Visible = False
                cboTrigAmplUnit.Visible = False
                txtDutyCycle.Visible = False
                lblDutyCycleUnit.Visible = False
                chkInvertOpenClose.Visible = False
                lblSwTrigLevel.Visible = False
                cboPort.Visible = False
                ' An empty unit text is filled from _unit, so the unit box keeps showing the
                ' stored unit even when it is not one of the listed items.
                If cboUnit.Text.Length = 0 Then
                    cboUnit.Text = _unit

                End If
            ElseIf Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.CHECKLIST Then

                ' A checklist needs no measurement setup at all, so the method, span, unit, sensor
                ' and port fields are all hidden.
                cboSensorType.Visible = False
                cboPressureType.Visible = False
                cboDIOMethod.Visible = False
                txtspan0.Visible = False
                txtSpan100.Visible = False
                cboUnit.Visible = False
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
                cboPort.Visible = False

                ' All four sensor type flags are cleared, so the sensor lists allow no family for
                ' a checklist.
                Me.funcIOEntityData.SensorTypeList.RTD = False
                Me.funcIOEntityData.SensorTypeList.TC = False
                Me.funcIOEntityData.SensorTypeList.pH = False
                Me.funcIOEntityData.SensorTypeList.CallendarVanDusen = False

                cboPort.Visible = False
                txtspan0.Visible = False
                txtSpan100.Visible = False
                cboUnit.Visible = False
                cboDIOMethod.Visible = False
                ' The method label is hidden only for checklists, together with its combo.
                lblMethod.Visible = False
            Else
                ' For any other quantity, or when no quantity is selected, the quantity-specific
                ' fields are hidden. Span, unit and method keep their baseline visibility.
                cboPressureType.Visible = False
                cboTempScale.Visible = False
                cboSensorType.Visible = False
                cboRJMode.Visible = False
                txtRJValue.Visible = False
                lblDtRJUnit.Visible = False
                cboWire.Visible = False
                cboEXTSensorType.Visible = False
                cboEXTWire.Visible = False
                cboContactType.Visible = False
                txtFreqTrigLevel.Visible = False
                txtFreqAmplitude.Visible = False
                cboWaveForm.Visible = False
                cboTrigAmplUnit.Visible = False
                txtDutyCycle.Visible = False
                lblDutyCycleUnit.Visible = False
                chkInvertOpenClose.Visible = False
                lblSwTrigLevel.Visible = False
                cboPort.Visible = False
            End If


            'Category
            If Not cboCategory.SelectedItem Is Nothing Then
                ' The category block runs last and can override everything above.
                If CType(cboCategory.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Categories.SwitchState Then


                    ' SwitchState turns the input into a two-state contact: resolution, sensor,
                    ' span, unit and reference-junction fields are hidden, and contact type and
                    ' invert are shown.
                    txtRequiredResolution.Visible = False
                    txtRequiredResolution.Text = ""
                    cboSensorType.Visible = False
                    cboPressureType.Visible = False
                    ' The span is forced to 0 to 1 before those fields are hidden, so the stored
                    ' range stays valid for a two-state value even though the user cannot see it.
                    txtspan0.Text = "0"
                    txtSpan100.Text = "1"

                    txtspan0.Visible = False
                    txtSpan100.Visible = False
                    cboUnit.Visible = False
                    cboRJMode.Visible = False
                    cboTempScale.Visible = False
                    txtRJValue.Visible = False
                    lblDtRJUnit.Visible = False
                    cboWire.Visible = False
                    cboEXTSensorType.Visible = False
                    cboEXTWire.Visible = False
                    cboContactType.Visible = True
                    ' As for open collector, the frequency trigger fields appear only when the
                    ' contact type is Frequency. A blank item is not cast or compared.
                    If Not cboContactType.SelectedItem Is Nothing AndAlso Not cboContactType.SelectedItem.ToString.Length = 0 AndAlso CType(cboContactType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.ContactTypes.Frequency Then
                        txtFreqTrigLevel.Visible = True
                        cboTrigAmplUnit.Visible = True
                    Else
                        txtFreqTrigLevel.Visible = False
                        cboTrigAmplUnit.Visible = False
                    End If

                    txtFreqAmplitude.Visible = False
                    cboWaveForm.Visible = False
                    txtDutyCycle.Visible = False
                    lblDutyCycleUnit.Visible = False
                    chkInvertOpenClose.Visible = True
                    lblFreqTrigLevel.Visible = False
                    lblSwTrigLevel.Visible = True
                    ' The switch trigger label takes over the bounds of the frequency trigger
                    ' label it replaces, so it appears in the same place.
                    lblSwTrigLevel.Bounds = lblFreqTrigLevel.Bounds

                    ' A switch is locked to the STATE quantity, the Open_Collector method and the
                    ' ONE_PER_HZ trigger unit. Each loop takes the first matching item and then
                    ' makes its combo non-editable. If an item is missing, that combo keeps its
                    ' value and stays editable. Changing the quantity here does not rerun the
                    ' quantity branches in this call.
                    For Each u As ValleRo.RenleRo.ListObj In cboQuantity.Items
                        If u.DbCode = ValtaRa.Constants.Quantities.STATE Then
                            cboQuantity.SelectedItem = u
                            cboQuantity.BxEditable = False
                            Exit For
                        End If
                    Next

                    For Each u As ValleRo.RenleRo.ListObj In cboDIOMethod.Items
                        If u.DbCode = ValtaRa.Constants.IOMethods.Open_Collector Then
                            cboDIOMethod.SelectedItem = u
                            cboDIOMethod.BxEditable = False
                            Exit For
                        End If
                    Next

                    For Each u As ValleRo.RenleRo.ListObj In cboTrigAmplUnit.Items
                        If u.DbCode = ValtaRa.Constants.Units.ONE_PER_HZ Then
                            cboTrigAmplUnit.SelectedItem = u
                            cboTrigAmplUnit.BxEditable = False
                            Exit For
                        End If
                    Next

                ElseIf CType(cboCategory.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Categories.AnalogReadOut Then

                    ' Analog read-outs have fields hidden by HideFieldsWhenReadout and never ask
                    ' for a resolution. The resolution text is cleared so that no value is kept
                    ' for it.
                    HideFieldsWhenReadout()
                    txtRequiredResolution.Visible = False
                    txtRequiredResolution.Text = ""
                ElseIf CType(cboCategory.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Categories.AnalogVariable Then
                    ' An analog variable asks for required readability unless its quantity is
                    ' VALUE. The label text comes from the language manager by key, with the given
                    ' English text as the default.
                    If Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.VALUE Then
                        txtRequiredResolution.Visible = False
                        txtRequiredResolution.Text = ""
                    Else
                        txtRequiredResolution.Visible = True
                        lblRequiredResolution.Text = TalbedexLang.LangMan.GetuniversalText("Analog_Output_Readability", "Required Readability")
                    End If
                    HideFieldsWhenReadout()

                ElseIf CType(cboCategory.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Categories.DigitalVariable Then

                    ' A digital variable follows the same rule, labelled as required resolution
                    ' instead of readability.
                    If Not cboQuantity.SelectedItem Is Nothing AndAlso CType(cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.VALUE Then
                        txtRequiredResolution.Visible = False
                        txtRequiredResolution.Text = ""
                    Else
                        txtRequiredResolution.Visible = True
                        lblRequiredResolution.Text = TalbedexLang.LangMan.GetuniversalText("Digital_Output_Resolution", "Required Resolution")
                    End If
                    HideFieldsWhenReadout()


                ElseIf CType(cboCategory.SelectedItem, ValleRo.RenleRo.ListObj).DbCode <> ValtaRa.Constants.Categories.AnalogVariable AndAlso Not CType(cboCategory.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Categories.DigitalVariable Then

                    ' This branch is reached by every remaining category, because the analog and
                    ' digital variable categories are matched by earlier branches. It hides and
                    ' clears the resolution and restores the frequency trigger label text, which
                    ' form translation supplies from the label's original text.
                    txtRequiredResolution.Visible = False
                    txtRequiredResolution.Text = ""
                    lblFreqTrigLevel.Text = TalbedexLang.LangMan.GetFormText(MyBase.Name, lblFreqTrigLevel.Name, lblFreqTrigLevel.BxGetOriginalText, TalbedexLang.LangMan.ReturnTextTypes.NormalText)
                End If
            Else
                ' With no category selected, every field that depends on the category is hidden.
                ' Only category and quantity stay usable.
                cboSensorType.Visible = False
                cboPressureType.Visible = False
                cboDIOMethod.Visible = False
                txtspan0.Visible = False
                txtSpan100.Visible = False
                cboUnit.Visible = False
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
                cboPort.Visible = False
            End If

            ' The wizard never shows the resolution field, whatever the category branch decided.
            If bWizarded Then
                txtRequiredResolution.Visible = False
            End If

            ' The base class rebuilds its layout only after all visibility is final, so it places
            ' exactly the controls that remain shown.
            MyBase.BxReCreateLayout()

        Finally
            ' Pairs with the SuspendLayout at the start and runs even when a branch throws, so the
            ' form is never left with layout suspended.
            Me.ResumeLayout()
        End Try

    End Sub


End Class
End Namespace
