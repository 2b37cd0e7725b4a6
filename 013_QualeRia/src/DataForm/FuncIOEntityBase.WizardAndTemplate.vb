Imports ValleRo.RenleRo
Imports RenmeNia
Imports PriroVio

Namespace DataForm
Partial Public Class FuncIOEntityBase
    Inherits RenmeNia.DtViewWithFilterBase
    Implements IWizardCtrl

#Region "DIO"

#End Region

    Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
        MyBase.ShowOnlyImportantFields()
    End Sub

#Region "IWizardCtrl implementation"


    Function IsComplete() As Boolean Implements IWizardCtrl.IsComplete
        Return Me.BxIsDataValid
    End Function

    Sub ActivateViewInWizard() Implements IWizardCtrl.ActivateViewInWizard
        bWizarded = True
        BxChangeLayout()
    End Sub
#End Region

#Region "Manage TemplateEntity"


    Public Overrides Sub CreateNew()
        MyBase.CreateNew()

        cboTrigAmplUnit.BxEditable = False
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()

        ' The cast is checked for Nothing first, so an empty category selection leaves quantity
        ' and DIO method editable. Category code -6 locks both fields.
        If CType(Me.cboCategory, ComboBox).SelectedItem IsNot Nothing _
            AndAlso CType(CType(Me.cboCategory, ComboBox).SelectedItem, ListObj).DbCode = ValtaRa.Constants.Categories.SwitchState Then
            Me.cboQuantity.BxEditable = False
            Me.cboDIOMethod.BxEditable = False
        End If
        ' The trigger amplitude unit is never editable in this view, whether editing an existing
        ' entity or creating a new one.
        Me.cboTrigAmplUnit.BxEditable = False
    End Sub


    Public Overrides Sub EndEdit()
        MyBase.EndEdit()

        ' Ending an edit clears the wizard flag, so the view must be activated in the wizard again
        ' for the next edit.
        bWizarded = False

    End Sub

    ''' <summary>
    ''' Get or Set the reference of a template entity in the database.
    ''' Note: hide the category combo box and quantity combo box as is not necessary to see them.
    ''' </summary>
    Public Property TemplateEntityCode As Integer
        Get
            Return _TemplateEntityCode
        End Get
        Set(value As Integer)
            _TemplateEntityCode = value
            ' A code of 0 only stores the value and loads nothing. Without funcIOEntityData the
            ' code is also kept but nothing is loaded.
            If _TemplateEntityCode <> 0 Then
                If Me.funcIOEntityData IsNot Nothing Then
                    ' Both combos are marked unimportant before the template data is loaded and
                    ' the layout is rebuilt, so the new layout leaves them out.
                    Me.cboCategory.BxImportant = False
                    Me.cboQuantity.BxImportant = False
                    Me.BxRefreshWithData(Me.funcIOEntityData.GetEntityTemplateData(_TemplateEntityCode))
                    BxChangeLayout()
                End If
            End If
        End Set
    End Property
#End Region

    Friend Event CategoryChangedEvent As EventHandler
    Friend Event QuantityChangedEvent As EventHandler
    Friend Event UnitChangedEvent As EventHandler
    Friend Event Range100ChangedEvent As EventHandler
    Friend Event Range0ChangedEvent As EventHandler

    ''' <summary>
    ''' Get or Set the functional role of the IO entity represented by this view.
    ''' </summary>
    Public Property EntityRole() As ValtaRa.Constants.EntityRoles
        Get
            Return _EntityRole
        End Get
        Set(ByVal value As ValtaRa.Constants.EntityRoles)
            _EntityRole = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set the category of the signal assigned to a device Output.
    ''' </summary>
    Public Property OutputCategoryEntity() As ValtaRa.Constants.Categories
        Get
            Return _OutputCategoryEntity
        End Get
        Set(ByVal value As ValtaRa.Constants.Categories)
            Me._OutputCategoryEntity = value
            ' Only 0 clears the combo selection. Other values do not select anything in the combo,
            ' and the change event is raised even when the value is unchanged.
            If Me._OutputCategoryEntity = ValtaRa.Constants.Categories.Undefined Then
                CType(Me.cboCategory, ComboBox).SelectedItem = Nothing
            End If
            RaiseEvent CategoryChangedEvent(Me, EventArgs.Empty)
        End Set
    End Property


    ''' <summary>
    ''' Get or Set the Quantity (e.g Voltage, Temperature) of the signal assigned to a device Output
    ''' </summary>
    Public Property Quantity() As ValtaRa.Constants.Quantities
        Get
            Return _Quantity
        End Get
        Set(ByVal value As ValtaRa.Constants.Quantities)

            Me._Quantity = value

            ' Same rule as the category: 0 clears the selection, and the event is always raised.
            If Me._Quantity = ValtaRa.Constants.Quantities.UNDEFINED Then
                CType(Me.cboQuantity, ComboBox).SelectedItem = Nothing
            End If

            RaiseEvent QuantityChangedEvent(Me, EventArgs.Empty)
        End Set
    End Property


End Class
End Namespace
