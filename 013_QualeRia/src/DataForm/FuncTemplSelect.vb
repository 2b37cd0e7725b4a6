' Shows a list of function templates as one wizard step and reports the chosen template back to
' the wizard. The constructor fills the list from the current session, if there is one. When the
' user picks a template, its FuncCode is copied into whichever of the two wizard views (function
' view, procedure view) the wizard has assigned, and then SelectionChangedEvent is raised. The
' wizard has to set those view properties before a selection is made, or the code never reaches
' them.
Imports ValleRo.RenleRo
Imports PriroVio
Imports TalbedexLang

Namespace DataForm
Public Class FuncTemplSelect
    Inherits RenmeNia.DtViewWithFilterBase
    Implements ValleRo.IDescriptible, PriroVio.IWizardCtrl


    Public Sub New()

        'Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        'Fügen Sie alle Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Talbedex.Session Is Nothing Then Return
        TemplateFuncList1.Session = Talbedex.Session
        lstTemplates.BxUpdateFromSource()
    End Sub

    Public Event SelectionChangedEvent As EventHandler

    Public Property TemplFunc() As TemplFunc
        Get
            ' Returns Nothing while no template is selected.
            Return lstTemplates.SelectedItem
        End Get
        Set(value As TemplFunc)
            lstTemplates.SelectedItem = value
        End Set
    End Property

    Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields

    End Sub

    Function IsComplete() As Boolean Implements IWizardCtrl.IsComplete
        ' The wizard step counts as complete as soon as any template is selected.
        Return lstTemplates.SelectedItem IsNot Nothing
    End Function

    Sub ActivateViewInWizard() Implements IWizardCtrl.ActivateViewInWizard
    End Sub

    Public Function GetDescription() As String Implements ValleRo.IDescriptible.GetDescription
        Return LangMan.GetToolTipText("functemplsel_description", "Select template to create instrument function from", LangMan.ReturnTextTypes.ToolTip)

    End Function

#Region "Property BxWizardFuncView of IWizardCtrl"
    Public Property BxWizardFuncView() As QualeRia.DataForm.FuncView
        Get
            Return Me._BxWizardFuncView
        End Get
        Set(ByVal Value As QualeRia.DataForm.FuncView)
            Me._BxWizardFuncView = Value
        End Set
    End Property
    Private _BxWizardFuncView As QualeRia.DataForm.FuncView
#End Region


#Region "Property BxWizardProcedureView of IWizardCtrl"
    Public Property BxWizardProcedureView() As QualeRia.DataForm.CalProcedure
        Get
            Return Me._BxWizardProcedureView
        End Get
        Set(ByVal Value As QualeRia.DataForm.CalProcedure)
            Me._BxWizardProcedureView = Value
        End Set
    End Property
    Private _BxWizardProcedureView As QualeRia.DataForm.CalProcedure
#End Region


    Private Sub lstTemplates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTemplates.SelectedIndexChanged
        ' Clearing the selection raises no event and leaves the code already pushed to the views
        ' in place.
        If lstTemplates.SelectedItem IsNot Nothing Then
            ' Each view is optional, and only the views that are set receive the FuncCode.
            If Me._BxWizardFuncView IsNot Nothing Then Me._BxWizardFuncView.TemplateFuncCode = DirectCast(lstTemplates.SelectedItem, TemplFunc).FuncCode
            If Me._BxWizardProcedureView IsNot Nothing Then Me._BxWizardProcedureView.TemplateFuncCode = DirectCast(lstTemplates.SelectedItem, TemplFunc).FuncCode
            RaiseEvent SelectionChangedEvent(Me, New EventArgs())
        End If
    End Sub


    Public Function ShouldContainerAutoscroll() As Boolean Implements IWizardCtrl.ShouldContainerAutoscroll
        Return False
    End Function
End Class
End Namespace
