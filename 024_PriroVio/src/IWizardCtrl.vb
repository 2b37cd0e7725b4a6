''' <summary>
''' Contract that every wizard step control must implement for frmWizard.
''' </summary>
Public Interface IWizardCtrl

    Sub ShowOnlyImportantFields()

    Sub ActivateViewInWizard()

    Function IsComplete() As Boolean

    Function ShouldContainerAutoscroll() As Boolean

End Interface
