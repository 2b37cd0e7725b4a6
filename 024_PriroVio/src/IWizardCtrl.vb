Public Interface IWizardCtrl

    Sub ShowOnlyImportantFields()

    Sub ActivateViewInWizard()

    ''' <summary>
    ''' Gates Next and Finish. False keeps the wizard on this page.
    ''' </summary>
    Function IsComplete() As Boolean

    Function ShouldContainerAutoscroll() As Boolean

    ''' <summary>
    ''' When True the page does not check for empty fields.
    ''' </summary>
    Property DoNotCheckForEmptyFields() As Boolean

    ''' <summary>
    ''' The calibration procedure the page edits.
    ''' </summary>
    Function BxGetCalProcedure() As ValleRo.RenleRo.CalProcedure

End Interface
