' Shows and edits one calibration module range record: its limits, constant and relative errors
' and temperature coefficient, along with unit, sensor and reference junction choices. The
' constructor binds each combo to a list of CalibModuleRangeViewData1. On load, the base
' BxUpdateFromSource passes each MODRANGE numeric field to BxHandleUnboundData, which fills the
' five Value fields, and this class then copies them into the text boxes. On save, EndEdit parses
' the boxes back into the Value fields before the base EndEdit asks for them through
' BxRequestUnboundValue. Combo change handlers call ChangeLayout to relabel the limits and show or
' hide the controls that depend on quantity, sensor family and reference junction mode.
Namespace DataForm
Public Class CalModuleRangeView
    Inherits RenmeNia.DtViewBase
    Implements ValleRo.IDeletable

    ''' <summary>
    ''' These are filled by BxHandleUnboundData when loading and by EndEdit when saving.
    ''' BxRequestUnboundValue reads them back.
    ''' </summary>
    Private Range0Value As ValtaRa.Value
    Private Range100Value As ValtaRa.Value
    ''' <summary>
    ''' Each Value holds a reading and a resolution. A resolution field only changes whichever Value
    ''' its reading field has already stored, so a reading that arrives after its resolution
    ''' replaces that resolution.
    ''' </summary>
    Private TempCoeffValue As ValtaRa.Value
    Private BaseErrorValue As ValtaRa.Value
    Private RelativeErrorValue As ValtaRa.Value

    ''' <summary>
    ''' The session is assigned before any list is read. Some list sources feed two combos:
    ''' OhmWireCountList, SensorTypeList and TempUnitList each back two boxes.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.CalibModuleRangeViewData1.Session = Talbedex.Session()
        Me.cboQuantity.BxListSource = Me.CalibModuleRangeViewData1.QuantityList
        Me.cboMethod.BxListSource = Me.CalibModuleRangeViewData1.MethodList
        Me.cboLoLimitUnit.BxListSource = Me.CalibModuleRangeViewData1.UnitList
        Me.cboSType.BxListSource = Me.CalibModuleRangeViewData1.SensorTypeList
        Me.cboTempScale.BxListSource = Me.CalibModuleRangeViewData1.TempScaleList
        Me.cboTempunit.BxListSource = Me.CalibModuleRangeViewData1.TempUnitList
        Me.cboPType.BxListSource = Me.CalibModuleRangeViewData1.PressureTypeList
        Me.cboOhmWireCount.BxListSource = Me.CalibModuleRangeViewData1.OhmWireCountList
        Me.cboRefJunction.BxListSource = Me.CalibModuleRangeViewData1.RefJunctionList
        Me.cboExtOhmWireCount.BxListSource = Me.CalibModuleRangeViewData1.OhmWireCountList
        Me.cboExtStype.BxListSource = Me.CalibModuleRangeViewData1.SensorTypeList
        Me.cboRJUnit.BxListSource = Me.CalibModuleRangeViewData1.TempUnitList
        Me.cboErrCalcMethod.BxListSource = Me.CalibModuleRangeViewData1.SuperPosList
        Me.cboSpecCalc.BxListSource = Me.CalibModuleRangeViewData1.SpecFormulaList


        Me.txtTempCoeffUnit.Text = TalbedexLang.LangMan.GetuniversalText("PERCENT_RDG_C", "% RDG / °C")

        ' Builds the layout once, after every list source is in place.
        Me.BxReCreateLayout()
    End Sub

    Private _calModobj As ValleRo.RenleRo.CalModule
    ''' <summary>
    ''' Setting the module re-runs the weight-range check so that a module assigned after the form
    ''' has loaded still forces the mass quantity.
    ''' </summary>
    Public Property calModobj() As ValleRo.RenleRo.CalModule
        Get
            Return _calModobj
        End Get
        Set(ByVal value As ValleRo.RenleRo.CalModule)
            _calModobj = value
            CheckAndSetWeightRange()
        End Set
    End Property

    ''' <summary>
    ''' OnLoad repeats the check, which covers a module assigned before load, once the combo items
    ''' exist.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        CheckAndSetWeightRange()
    End Sub

    ''' <summary>
    ''' Does nothing without a module or when IsWeigthRange rejects its DbCode. Otherwise it selects
    ''' the first quantity item coded MASS, and cboQuantity_SelectedValueChanged then reloads the
    ''' units and the layout. If no item matches, the selection is left unchanged.
    ''' </summary>
    Private Sub CheckAndSetWeightRange()
        If Me._calModobj IsNot Nothing Then
            If Me.CalibModuleRangeViewData1.IsWeigthRange(Me._calModobj.DbCode) Then
                For Each itm As ValleRo.RenleRo.ListObj In Me.cboQuantity.Items
                    If itm.DbCode = ValtaRa.Constants.Quantities.MASS Then
                        Me.cboQuantity.SelectedItem = itm
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        Me.txtConstErr.Text = ""
        Me.txtRelErr.Text = ""
        Me.txtTempCoefficient.Text = ""

        ' Resets every Value to NaN before loading, so a field the record lacks or holds as
        ' Nothing keeps that reset value. The check below then leaves its box empty.
        Me.Range0Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        Me.Range100Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        Me.BaseErrorValue = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        Me.RelativeErrorValue = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        Me.TempCoeffValue = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)

        Me.txtLoLimit.Text = ""
        Me.txtHiLimit.Text = ""
        Me.txtConstErr.Text = ""
        Me.txtRelErr.Text = ""
        Me.txtTempCoefficient.Text = ""


        ' The base load calls BxHandleUnboundData for the unbound MODRANGE fields, and that call
        ' replaces the NaN Values above.
        MyBase.BxUpdateFromSource()

        ' A box is filled only when its Value reports a legal reading. Otherwise it keeps the
        ' empty text set before the load.
        If Not Me.Range0Value.IsIllegalValue Then Me.txtLoLimit.Text = Me.Range0Value.ToString()
        If Not Me.Range100Value.IsIllegalValue Then Me.txtHiLimit.Text = Me.Range100Value.ToString()
        If Not Me.BaseErrorValue.IsIllegalValue Then Me.txtConstErr.Text = Me.BaseErrorValue.ToString()
        If Not Me.RelativeErrorValue.IsIllegalValue Then Me.txtRelErr.Text = Me.RelativeErrorValue.ToString()
        If Not Me.TempCoeffValue.IsIllegalValue Then Me.txtTempCoefficient.Text = Me.TempCoeffValue.ToString()

        ' The constant-error unit depends on the spec formula. With DbCode 1 and a sensor type
        ' chosen, it comes from the sensor family; in every other case it copies the range unit
        ' text.
        If Me.cboSpecCalc.SelectedItem IsNot Nothing Then
            If CType(Me.cboSpecCalc.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = 1 Then
                Try
                    'voglio la costant unit
                    If Not Me.cboSType.SelectedItem Is Nothing Then
                        ' The family whose Code equals the sensor type's DbCode decides the unit:
                        ' "mV" if its ToString converts to -2, otherwise "ohm". If no family
                        ' matches, the unit text is left as it was.
                        For Each objFamily As ValleRo.RenleRo.ListObj In Me.CalibModuleRangeViewData1.SensorFamilyList.GetObjects()
                            If objFamily.Code = CType(Me.cboSType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode Then
                                If CInt(CType(objFamily, ValleRo.RenleRo.Base).ToString()) = -2 Then
                                    Me.txtConstErrorUnit.Text = "mV"
                                Else
                                    Me.txtConstErrorUnit.Text = "ohm"
                                End If
                            End If
                        Next
                    End If
                Catch
                    ' Any exception in the family lookup, such as a ToString that does not convert
                    ' to an integer, falls back to the range unit text.
                    Me.txtConstErrorUnit.Text = Me.cboLoLimitUnit.Text
                End Try
            Else
                Me.txtConstErrorUnit.Text = Me.cboLoLimitUnit.Text
            End If
        Else
            Me.txtConstErrorUnit.Text = Me.cboLoLimitUnit.Text
        End If
    End Sub

    ''' <summary>
    ''' Nothing changes, not even the layout rebuild, while no quantity is selected.
    ''' </summary>
    Private Sub ChangeLayout()
        If Me.cboQuantity.SelectedItem IsNot Nothing Then
            ' A MASS quantity relabels the two limits as masses. GetFriendlyNameByField returns
            ' these label texts, so field names in messages follow this choice.
            If CType(Me.cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.MASS Then
                Me.lblLoLimit.Text = TalbedexLang.LangMan.GetFormText("CalModuleRangeView", "lblLoLimitWeight", "Nominal Mass", TalbedexLang.LangMan.ReturnTextTypes.ForObjectView)
                Me.lblHighLimit.Text = TalbedexLang.LangMan.GetFormText("CalModuleRangeView", "lblHighLimitWeight", "Conventional Mass", TalbedexLang.LangMan.ReturnTextTypes.ForObjectView)
            Else
                Me.lblLoLimit.Text = TalbedexLang.LangMan.GetFormText("CalModuleRangeView", "lblLoLimit", "Low Limit", TalbedexLang.LangMan.ReturnTextTypes.ForObjectView)
                Me.lblHighLimit.Text = TalbedexLang.LangMan.GetFormText("CalModuleRangeView", "lblHighLimit", "High Limit", TalbedexLang.LangMan.ReturnTextTypes.ForObjectView)
            End If


            ' The pressure type is shown only for PRESSURE. The sensor type, temperature scale and
            ' reference junction are shown only for TEMPERATURE, and the wire count starts hidden.
            Me.cboPType.Visible = CType(Me.cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.PRESSURE
            Me.cboSType.Visible = CType(Me.cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Quantities.TEMPERATURE
            Me.cboTempScale.Visible = Me.cboSType.Visible
            Me.cboRefJunction.Visible = Me.cboSType.Visible
            Me.cboOhmWireCount.Visible = False

            Try
                ' For a temperature quantity with a sensor chosen, the matching family decides. A
                ' family whose text converts to -2 shows the reference junction and hides the wire
                ' count; any other family does the opposite.
                If Me.cboSType.Visible AndAlso Not Me.cboSType.SelectedItem Is Nothing Then
                    For Each objFamily As ValleRo.RenleRo.ListObj In Me.CalibModuleRangeViewData1.SensorFamilyList.GetObjects()
                        If objFamily.Code = CType(Me.cboSType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode Then
                            If CInt(CType(objFamily, ValleRo.RenleRo.Base).ToString()) = -2 Then
                                Me.cboRefJunction.Visible = True
                                Me.cboOhmWireCount.Visible = False
                            Else
                                Me.cboRefJunction.Visible = False
                                Me.cboOhmWireCount.Visible = True
                            End If
                        End If
                    Next
                Else
                    ' Without a visible sensor type, the wire count shows only when the range
                    ' unit's DbCode is -70 or -83. If no unit is selected, it stays hidden.
                    If Not Me.cboLoLimitUnit.SelectedItem Is Nothing Then
                        Me.cboOhmWireCount.Visible = (CType(Me.cboLoLimitUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = -70) Or (CType(Me.cboLoLimitUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = -83)
                    End If
                End If
            Catch

            End Try

            ' The NothingItem test comes before the cast to ListObj. The manual RJ value box
            ' appears only for a visible, real reference junction whose mode is MANUAL, and the RJ
            ' unit combo follows that box.
            If Me.cboRefJunction.Visible AndAlso Me.cboRefJunction.SelectedItem IsNot Nothing AndAlso Not TypeOf Me.cboRefJunction.SelectedItem Is RenmeNia.DtComboBox.NothingItem Then
                Me.txtRJValue.Visible = (CType(Me.cboRefJunction.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.RJModes.MANUAL)
            Else
                Me.txtRJValue.Visible = False
            End If
            Me.cboRJUnit.Visible = Me.txtRJValue.Visible


            ' The external sensor type and its wire count appear only for the EXTERNAL reference
            ' junction mode, under the same real-item checks.
            If Me.cboRefJunction.Visible AndAlso Me.cboRefJunction.SelectedItem IsNot Nothing AndAlso Not TypeOf Me.cboRefJunction.SelectedItem Is RenmeNia.DtComboBox.NothingItem Then
                Me.cboExtStype.Visible = (CType(Me.cboRefJunction.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.RJModes.EXTERNAL)
            Else
                Me.cboExtStype.Visible = False
            End If
            Me.cboExtOhmWireCount.Visible = Me.cboExtStype.Visible

            ' Rebuilds the layout after the visibility changes so that hidden controls no longer
            ' take up space.
            Me.BxReCreateLayout()
        End If
    End Sub

#Region "Combo box"


    Private Sub cboQuantity_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboQuantity.SelectedValueChanged
        If Me.cboQuantity.SelectedItem IsNot Nothing Then
            ' Filters the unit list to the chosen quantity. With no quantity selected it uses
            ' quantity 0.
            Me.CalibModuleRangeViewData1.UnitList.Quantity = CType(CType(Me.cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, ValtaRa.Constants.Quantities)
        Else
            Me.CalibModuleRangeViewData1.UnitList.Quantity = CType(0, ValtaRa.Constants.Quantities)
        End If
        ' The unit combo is refreshed from the filtered list before its text is copied into the
        ' high-limit and constant-error unit boxes.
        Me.cboLoLimitUnit.BxUpdateFromSource()

        Me.txtHiLimitUnit.Text = Me.cboLoLimitUnit.Text
        Me.txtConstErrorUnit.Text = Me.cboLoLimitUnit.Text

        ChangeLayout()
    End Sub

    ''' <summary>
    ''' Changing the range unit relabels the dependent unit boxes. The layout is rerun because the
    ''' wire count can depend on the unit code.
    ''' </summary>
    Private Sub cboLoLimitUnit_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoLimitUnit.SelectedValueChanged
        Me.txtHiLimitUnit.Text = Me.cboLoLimitUnit.Text
        Me.txtConstErrorUnit.Text = Me.cboLoLimitUnit.Text
        ChangeLayout()
    End Sub


    ''' <summary>
    ''' A new reference junction mode can show or hide the manual value and the external sensor
    ''' controls.
    ''' </summary>
    Private Sub cboRefJunction_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRefJunction.SelectedValueChanged
        ChangeLayout()
    End Sub

    ''' <summary>
    ''' Handles both the index change and the text change, so typed text also reaches the three
    ''' temperature unit captions.
    ''' </summary>
    Private Sub cboTempunit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTempunit.SelectedIndexChanged
        ChangeTempUnit()
    End Sub
    Private Sub cboTempunit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTempunit.TextChanged
        ChangeTempUnit()
    End Sub


    ''' <summary>
    ''' The maximum operating temperature and the spec minimum and maximum temperature all display
    ''' the unit of cboTempunit.
    ''' </summary>
    Private Sub ChangeTempUnit()
        Me.txtMaxOpTempUnit.Text = Me.cboTempunit.Text
        Me.txtSpecMinTempUnit.Text = Me.cboTempunit.Text
        Me.txtSpecMaxTempUnit.Text = Me.cboTempunit.Text
    End Sub


#End Region



    ' ===== METHODS TO HANDLE UNBOUND DATA =====

    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        ' Called once per unbound field while the base loads. A Nothing value leaves the current
        ' Value untouched. Unknown fields are ignored, and the function returns True whatever it
        ' receives.
        If sTable = "MODRANGE" And sField = "TEMPCOEFF" Then
            If Not value Is Nothing Then
                Me.TempCoeffValue = New ValtaRa.Value(CDbl(value), ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        ElseIf sTable = "MODRANGE" And sField = "TEMPCOEFFRESOLUTION" Then
            If Not value Is Nothing Then
                ' The resolution is set on the Value already stored for this field. It is
                ' meaningful only if the reading field came first.
                Me.TempCoeffValue.Resolution = CInt(value)
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE0" Then
            If Not value Is Nothing Then
                Me.Range0Value = New ValtaRa.Value(CDbl(value), ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE0RESOLUTION" Then
            If Not value Is Nothing Then
                Me.Range0Value.Resolution = CInt(value)
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE100" Then
            If Not value Is Nothing Then
                Me.Range100Value = New ValtaRa.Value(CDbl(value), ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE100RESOLUTION" Then
            If Not value Is Nothing Then
                Me.Range100Value.Resolution = CInt(value)
            End If
        ElseIf sTable = "MODRANGE" And sField = "BASEERROR" Then
            If Not value Is Nothing Then
                Me.BaseErrorValue = New ValtaRa.Value(CDbl(value), ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        ElseIf sTable = "MODRANGE" And sField = "BASEERRORRESOLUTION" Then
            If Not value Is Nothing Then
                Me.BaseErrorValue.Resolution = CInt(value)
            End If
        ElseIf sTable = "MODRANGE" And sField = "RELATIVEERROR" Then
            If Not value Is Nothing Then
                Me.RelativeErrorValue = New ValtaRa.Value(CDbl(value), ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        ElseIf sTable = "MODRANGE" And sField = "RELATIVEERRORRESOLUTION" Then
            If Not value Is Nothing Then
                Me.RelativeErrorValue.Resolution = CInt(value)
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGEUNITCODE" Then
            ' Impone l'unità di misura corretta
            If Not value Is Nothing Then
                ' Selects the first ListObj item whose DbCode equals the stored unit code. Items
                ' that are not ListObj are skipped, and if nothing matches the selection is left
                ' unchanged.
                For Each cbound As Object In Me.cboLoLimitUnit.Items
                    If TypeOf cbound Is ValleRo.RenleRo.ListObj AndAlso CType(cbound, ValleRo.RenleRo.ListObj).DbCode = CInt(value) Then
                        Me.cboLoLimitUnit.SelectedItem = cbound
                        Exit For
                    End If
                Next
            Else
                ' A Nothing unit code clears both the text and the selection, so no stale unit
                ' stays displayed.
                Me.cboLoLimitUnit.Text = ""
                Me.cboLoLimitUnit.SelectedItem = Nothing
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Called by the base save after EndEdit has parsed the boxes. A reading or resolution is
    ''' returned only when its own text box has non-blank text; a blank box yields an empty string.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        If sTable = "MODRANGE" And sField = "BASEERROR" Then
            If Trim(Me.txtConstErr.Text).Length > 0 Then
                Return Me.BaseErrorValue.Reading
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "BASEERRORRESOLUTION" Then
            If Trim(Me.txtConstErr.Text).Length > 0 Then
                ' A resolution is gated on the reading's text box because both parts come from the
                ' same parsed Value.
                Return Me.BaseErrorValue.Resolution
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "RELATIVEERROR" Then
            If Trim(Me.txtRelErr.Text).Length > 0 Then
                Return Me.RelativeErrorValue.Reading
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "RELATIVEERRORRESOLUTION" Then
            If Trim(Me.txtRelErr.Text).Length > 0 Then
                Return Me.RelativeErrorValue.Resolution
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE0" Then
            If Trim(Me.txtLoLimit.Text).Length > 0 Then
                Return Me.Range0Value.Reading
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE0RESOLUTION" Then
            If Trim(Me.txtLoLimit.Text).Length > 0 Then
                Return Me.Range0Value.Resolution
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE100" Then
            If Trim(Me.txtHiLimit.Text).Length > 0 Then
                Return Me.Range100Value.Reading
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGE100RESOLUTION" Then
            If Trim(Me.txtHiLimit.Text).Length > 0 Then
                Return Me.Range100Value.Resolution
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "TEMPCOEFF" Then
            If Trim(Me.txtTempCoefficient.Text).Length > 0 Then
                Return Me.TempCoeffValue.Reading
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "TEMPCOEFFRESOLUTION" Then
            If Trim(Me.txtTempCoefficient.Text).Length > 0 Then
                Return Me.TempCoeffValue.Resolution
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And sField = "RANGEUNITCODE" Then
            ' Returns a unit code only for a real ListObj item at index 0 or above; NothingItem
            ' and AddNewItem are excluded. Any other case clears the combo text and returns an
            ' empty string.
            If Not TypeOf Me.cboLoLimitUnit.SelectedItem Is RenmeNia.DtComboBox.NothingItem AndAlso Not TypeOf Me.cboLoLimitUnit.SelectedItem Is RenmeNia.DtComboBox.AddNewItem AndAlso Me.cboLoLimitUnit.SelectedIndex > -1 Then
                Return CType(Me.cboLoLimitUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
            Else
                Me.cboLoLimitUnit.Text = ""
                Return ""
            End If
        Else
            Return Nothing    ' ATTENZIONE! Se non riconosci il valore, prego ritornare Nothing (e non la stringa vuota o "0"), in modo tale che sia levato da Values
        End If
    End Function

    ''' <summary>
    ''' Gives the unit's display text for RANGEUNITCODE and hides zero resolutions. Every other
    ''' field is passed to the base.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        If sTable = "MODRANGE" And sField = "RANGEUNITCODE" Then
            If Not TypeOf Me.cboLoLimitUnit.SelectedItem Is RenmeNia.DtComboBox.NothingItem AndAlso Not TypeOf Me.cboLoLimitUnit.SelectedItem Is RenmeNia.DtComboBox.AddNewItem AndAlso Me.cboLoLimitUnit.SelectedIndex > -1 Then
                Return Me.cboLoLimitUnit.Text
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And (sField = "RANGE0RESOLUTION" Or sField = "RANGE100RESOLUTION" Or sField = "BASEERRORRESOLUTION" Or sField = "RELATIVEERRORRESOLUTION") Then
            'no resolution = 0
            'con il controllo False 0 = empty sono tutti uguali
            Dim res As String = MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
            ' Treats a blank resolution and a resolution of 0 the same way. For example, "0" and
            ' "" both become "", while "3" stays "3".
            If (res.Trim.Length > 0 AndAlso CInt(res) = 0) Or res.Trim.Length = 0 Then
                Return ""
            Else
                Return res
            End If
        Else
            Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
        End If
    End Function

    ''' <summary>
    ''' Looks up the symbol of the previously stored unit code through GetUnit. It still requires
    ''' the current combo selection to be a real item, and it returns "" when val is Nothing.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        If sTable = "MODRANGE" And sField = "RANGEUNITCODE" Then
            If Not val Is Nothing AndAlso Not TypeOf Me.cboLoLimitUnit.SelectedItem Is RenmeNia.DtComboBox.NothingItem AndAlso Not TypeOf Me.cboLoLimitUnit.SelectedItem Is RenmeNia.DtComboBox.AddNewItem AndAlso Me.cboLoLimitUnit.SelectedIndex > -1 Then
                Return Me.CalibModuleRangeViewData1.GetUnit(CInt(val)).Symbol
            Else
                Return ""
            End If
        ElseIf sTable = "MODRANGE" And (sField = "RANGE0RESOLUTION" Or sField = "RANGE100RESOLUTION" Or sField = "BASEERRORRESOLUTION" Or sField = "RELATIVEERRORRESOLUTION") Then
            'no resolution = 0
            'con il controllo False 0 = empty sono tutti uguali
            Dim res As String = MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
            ' Blanks an old resolution of 0 or empty in the same way as the current friendly
            ' value.
            If (res.Trim.Length > 0 AndAlso CInt(res) = 0) Or res.Trim.Length = 0 Then
                Return ""
            Else
                Return res
            End If
        Else
            Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
        End If
    End Function

    ' ===== END OF UNBOUND DATA =====

    Public Overrides Sub EndEdit()
        ' Starts from default Values so that a blank box leaves nothing from the last load for
        ' BxRequestUnboundValue. Those Values are not read anyway, because blank boxes return "".
        Me.Range0Value = New ValtaRa.Value()
        Me.Range100Value = New ValtaRa.Value()
        Me.BaseErrorValue = New ValtaRa.Value()
        Me.TempCoeffValue = New ValtaRa.Value()
        Me.RelativeErrorValue = New ValtaRa.Value()

        Dim sErr As String = TalbedexLang.LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
        Try
            ' Each box is parsed on its own. The first FormatException moves focus to the failing
            ' box and raises BxErrorMessageException with the localized message, so later boxes
            ' stay unparsed and the base EndEdit does not run.
            If Trim(Me.txtLoLimit.Text).Length > 0 Then
                Me.Range0Value = New ValtaRa.Value(Me.txtLoLimit.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        Catch ex As FormatException
            Me.txtLoLimit.Focus()
            Throw New ValleRo.BxErrorMessageException(sErr)
        End Try
        Try
            If Trim(Me.txtHiLimit.Text).Length > 0 Then
                Me.Range100Value = New ValtaRa.Value(Me.txtHiLimit.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        Catch ex As FormatException
            Me.txtHiLimit.Focus()
            Throw New ValleRo.BxErrorMessageException(sErr)
        End Try
        Try
            If Trim(Me.txtConstErr.Text).Length > 0 Then
                Me.BaseErrorValue = New ValtaRa.Value(Me.txtConstErr.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        Catch ex As FormatException
            Me.txtConstErr.Focus()
            Throw New ValleRo.BxErrorMessageException(sErr)
        End Try
        Try
            If Trim(Me.txtRelErr.Text).Length > 0 Then
                Me.RelativeErrorValue = New ValtaRa.Value(Me.txtRelErr.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        Catch ex As FormatException
            Me.txtRelErr.Focus()
            Throw New ValleRo.BxErrorMessageException(sErr)
        End Try
        Try
            If Trim(Me.txtTempCoefficient.Text).Length > 0 Then
                Me.TempCoeffValue = New ValtaRa.Value(Me.txtTempCoefficient.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
        Catch ex As FormatException
            Me.txtTempCoefficient.Focus()
            Throw New ValleRo.BxErrorMessageException(sErr)
        End Try

        ' Stores the owning module's code with the range. calModobj must be set before saving,
        ' because the DbCode access fails when it is Nothing.
        Me.BxSetUnboundData("MODRANGE", "CALMODULECODE", CType(Me._calModobj, ValleRo.RenleRo.ListObj).DbCode)

        ' The Value fields are parsed before MyBase.EndEdit, so they match the edited text by
        ' the time the base runs.
        MyBase.EndEdit()
    End Sub

    ''' <summary>
    ''' Deletes the range data only after ConfirmDelete returns True.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If Me.ConfirmDelete() Then
            Me.CalibModuleRangeViewData1.Delete()
        End If
    End Sub

    ''' <summary>
    ''' Matches on the field name alone; sTable is used only when the call falls through to the
    ''' base. The limit, error and coefficient names come from their current label texts, so the
    ''' mass labels set by ChangeLayout apply.
    ''' </summary>
    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        If sField = "RANGE0" Then
            Return Me.lblLoLimit.Text
        ElseIf sField = "RANGE100" Then
            Return Me.lblHighLimit.Text
        ElseIf sField = "RANGE0RESOLUTION" Then
            Return TalbedexLang.LangMan.GetuniversalText("Range0_Resolution", "Low Limit Resolution")
        ElseIf sField = "RANGE100RESOLUTION" Then
            Return TalbedexLang.LangMan.GetuniversalText("Range100_Resolution", "High Limit Resolution")
        ElseIf sField = "RANGEUNITCODE" Then
            Return TalbedexLang.LangMan.GetuniversalText("Range_Unit", "Range Unit")
        ElseIf sField = "RJUNITCODE" Then
            Return TalbedexLang.LangMan.GetuniversalText("RJ_Temp_Unit", "RJ Temperature Unit")
        ElseIf sField = "TEMPUNITCODE" Then
            Return TalbedexLang.LangMan.GetuniversalText("Temp_Unit", "Temperature Unit")
        ElseIf sField = "TEMPCOEFF" Then
            Return Me.lblTempCoefficient.Text
        ElseIf sField = "TEMPCOEFFRESOLUTION" Then
            Return TalbedexLang.LangMan.GetuniversalText("Temp_Coeff_Resolution", "Temp. Coefficient Resolution")
        ElseIf sField = "BASEERROR" Then
            Return Me.lblConstErr.Text
        ElseIf sField = "BASEERRORRESOLUTION" Then
            Return TalbedexLang.LangMan.GetuniversalText("Constant_Error_Resolution", "Constant Error Resolution")
        ElseIf sField = "RELATIVEERROR" Then
            Return Me.lblRelErr.Text
        ElseIf sField = "RELATIVEERRORRESOLUTION" Then
            Return TalbedexLang.LangMan.GetuniversalText("Relative_Error_Resolution", "Relative Error Resolution")
        Else
            Return MyBase.GetFriendlyNameByField(sTable, sField)
        End If
    End Function

    Public Overrides Function ToString() As String
        ' The localized title comes from the "Module Range" text of this form.
        Return TalbedexLang.LangMan.GetFormText("CalModuleRangeView", "Module Range", TalbedexLang.LangMan.ReturnTextTypes.ForTitlebar)
    End Function

    ''' <summary>
    ''' A new sensor type can change its family, and so whether the reference junction or the wire
    ''' count is shown.
    ''' </summary>
    Private Sub cboSType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSType.SelectedValueChanged
        ChangeLayout()
    End Sub
End Class
End Namespace
