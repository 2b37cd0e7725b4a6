' Edits a supply record (a range value, its unit and a quantity) as a wizard-capable data view
' bound to a FuncIOEntityData source. Assigning BxDataSource casts the source, copies EntityRole
' into it and attaches the unit and quantity list sources, so EntityRole must be set before the
' data source to take effect. Picking a quantity stores its code and reloads the unit combo, while
' clearing it empties the unit combo and the span text. The unit code is never bound directly: the
' base class reads and writes it through the unbound-data overrides, which translate between
' stored codes and the combo's ListObj items.
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.Control
Imports ValtaRa.Constants
Imports ValtaRa.DALEntity
Imports BrideLia.DataAware
Imports AlmeTor
Imports RenmeNia
Imports JalriZo
Imports PriroVio


Namespace DataForm
Public Class FuncSupplyEntity
    Inherits RenmeNia.DtViewWithFilterBase
    Implements IWizardCtrl

    Protected WithEvents funcIOEntityData As BrideLia.DataAware.FuncIOEntityData

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Public methods"
    Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
        MyBase.ShowOnlyImportantFields()
    End Sub

    Public Function IsComplete() As Boolean Implements PriroVio.IWizardCtrl.IsComplete
        ' The wizard counts this page as complete exactly when the base validation passes.
        Return Me.BxIsDataValid()
    End Function

    ''' <summary>
    ''' Set by ActivateViewInWizard and cleared again by EndEdit.
    ''' </summary>
    Private bWizarded As Boolean

    Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
        bWizarded = True
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        bWizarded = False
    End Sub

    Public Property TemplateEntityCode() As Integer
        Get
            Return _TemplateEntityCode
        End Get
        Set(ByVal value As Integer)
            ' The value is stored before the checks, so the getter returns it even when zero or a
            ' missing data source skips the refresh.
            _TemplateEntityCode = value
            If _TemplateEntityCode = 0 Then
                Exit Property
            End If
            If funcIOEntityData Is Nothing Then
                Exit Property
            End If
            ' Once a template fills the view, the quantity combo is no longer flagged as
            ' important.
            cboQuantity.BxImportant = False
            Me.BxRefreshWithData(funcIOEntityData.GetEntityTemplateData(_TemplateEntityCode))
        End Set
    End Property
    Dim _TemplateEntityCode As Integer = 0

    Public Property EntityRole() As ValtaRa.Constants.EntityRoles
        Get
            Return _EntityRole
        End Get
        Set(ByVal value As ValtaRa.Constants.EntityRoles)
            _EntityRole = value
        End Set
    End Property
    Private _EntityRole As ValtaRa.Constants.EntityRoles

    Public Property Quantity() As ValtaRa.Constants.Quantities
        Get
            Return _Quantity
        End Get
        Set(ByVal value As ValtaRa.Constants.Quantities)
            _Quantity = value
        End Set
    End Property
    Private _Quantity As ValtaRa.Constants.Quantities
#End Region

#Region "Unbound data handling"

    ''' <summary>
    ''' Only ENTITY.RANGEUNITCODE is handled. For example, a value of 7 selects the ListObj whose
    ''' DbCode is 7, and if no item matches, the current selection is left as it is. The function
    ''' returns True for every field, so the base class treats every unbound value as handled here.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        'Supply Data(OK)
        If sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            If Not value Is Nothing Then
                For Each o As Object In cboUnit.Items
                    If TypeOf o Is ValleRo.RenleRo.ListObj Then
                        If CType(o, ValleRo.RenleRo.ListObj).DbCode = CInt(value) Then
                            cboUnit.SelectedItem = o
                            Exit For
                        End If
                    End If
                Next
            Else
                cboUnit.Text = ""
                cboUnit.SelectedItem = Nothing
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' RANGE100 returns the span text whatever the table is. The unit field returns a code or an
    ''' empty string, and any other field returns Nothing.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        If sField = "RANGE100" Then
            Return txtSpan0.Text
        ElseIf sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            ' The placeholder items are excluded first because only real ListObj entries can be
            ' cast to read a DbCode.
            If Not TypeOf cboUnit.SelectedItem Is RenmeNia.DtComboBox.NothingItem AndAlso Not TypeOf cboUnit.SelectedItem Is RenmeNia.DtComboBox.AddNewItem AndAlso cboUnit.SelectedIndex > -1 Then
                Return CType(cboUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
            Else

                cboUnit.Text = ""
                Return ""
            End If

        End If
        Return Nothing
    End Function

#End Region

#Region "Data aware"

    Public Overrides Property BxDataSource() As ValleRo.IDtViewDataSource
        Get
            Return MyBase.BxDataSource
        End Get
        Set(ByVal value As ValleRo.IDtViewDataSource)
            MyBase.BxDataSource = value
            If Not value Is Nothing Then
                ' A source of any other type makes this cast throw.
                funcIOEntityData = CType(value, BrideLia.DataAware.FuncIOEntityData)
                ' EntityRole is copied only at assignment, so changing it later does not reach the
                ' source.
                funcIOEntityData.EntityRole = EntityRole
                cboUnit.BxListSource = funcIOEntityData.SupplyUnitList

                ' The quantity list is switched to output before it is bound to the combo.
                funcIOEntityData.QuantityList.InputOutput = ValleRo.InOutCodes.Output
                cboQuantity.BxListSource = funcIOEntityData.QuantityList
            End If
        End Set
    End Property
#End Region

#Region "Events"
    Private Sub cboQuantity_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboQuantity.SelectedValueChanged
        ' With no real quantity, the units and span no longer belong to anything, so they are
        ' cleared.
        If cboQuantity.SelectedItem Is Nothing Or TypeOf cboQuantity.SelectedItem Is RenmeNia.DtComboBox.NothingItem Then
            cboUnit.Items.Clear()
            txtSpan0.Text = ""
            Exit Sub
        End If

        ' The quantity is stored first, and then the unit combo is reloaded from its list source.
        Me.Quantity = CType(Me.cboQuantity.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
        cboUnit.BxUpdateFromSource()

    End Sub

    ''' <summary>
    ''' This does the same clearing as the no-selection path of SelectedValueChanged.
    ''' </summary>
    Private Sub cboQuantity_BxNothingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboQuantity.BxNothingSelected
        cboUnit.Items.Clear()
        txtSpan0.Text = ""
    End Sub
#End Region

#Region "Friendly names"
    Public Overrides Sub BxUpdateFromSource()
        ' Any failure in the base refresh is swallowed, which can leave the view partly refreshed.
        Try
            MyBase.BxUpdateFromSource()
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' RANGE100 gets no label. Other unlisted fields get the base name with a prefix, so a base
    ''' name "Min" becomes "Supply Min".
    ''' </summary>
    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        If sField = "RANGE0" Then
            Return TalbedexLang.LangMan.GetuniversalText("Supply", "Supply")
        ElseIf sField = "RANGEUNITCODE" Then
            Return TalbedexLang.LangMan.GetuniversalText("Supply_Unit", "Supply Unit")
        ElseIf sField = "RANGE100" Then
            Return Nothing
        Else
            Return TalbedexLang.LangMan.GetuniversalText("Supply", "Supply") & " " & MyBase.GetFriendlyNameByField(sTable, sField)
        End If
    End Function

    ''' <summary>
    ''' The unit's friendly value is the combo's displayed text, using the same placeholder checks
    ''' as BxRequestUnboundValue.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        If sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            If Not TypeOf cboUnit.SelectedItem Is RenmeNia.DtComboBox.NothingItem AndAlso Not TypeOf cboUnit.SelectedItem Is RenmeNia.DtComboBox.AddNewItem AndAlso cboUnit.SelectedIndex > -1 Then
                Return cboUnit.Text
            Else
                Return ""
            End If
        End If

        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    ''' <summary>
    ''' The stored old unit code is turned into its unit symbol through the data source, so this
    ''' depends on BxDataSource having been set.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        If sTable = "ENTITY" And sField = "RANGEUNITCODE" Then
            If Not val Is Nothing Then
                Return funcIOEntityData.GetUnit(CType(val, Integer)).Symbol
            Else
                Return ""
            End If
        End If

        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function
#End Region

    Public Overrides Function ToString() As String
        ' The localized form caption falls back to "Sensor Supply".
        Return TalbedexLang.LangMan.GetFormText("SupplyEntity", "Sensor Supply", TalbedexLang.LangMan.ReturnTextTypes.Caption)
    End Function

    Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
        Return True
    End Function

End Class
End Namespace
