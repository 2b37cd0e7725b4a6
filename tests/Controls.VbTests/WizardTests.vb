''' <summary>
''' The wizard dialog walking its pages: Next shows the following page, Finish closes with OK,
''' and an incomplete page keeps the wizard where it is.
''' </summary>
Public Class WizardTests

    ''' <summary>
    ''' Complete sets what IsComplete answers; the other interface members do nothing, so only
    ''' completeness steers the wizard.
    ''' </summary>
    Private Class Page
        Inherits RenmeNia.DtViewBase
        Implements PriroVio.IWizardCtrl

        Public Complete As Boolean = True
        Public Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
        End Sub
        Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
        End Sub
        Public Function IsComplete() As Boolean Implements PriroVio.IWizardCtrl.IsComplete
            Return Complete
        End Function
        Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
            Return False
        End Function
    End Class

    <Fact>
    Public Sub NextShowsTheSecondPageAndFinishClosesWithOk()
        Dim first As New Page, second As New Page
        ' The pages go to the wizard in page order, with Setup as the base of its caption.
        Using wizard As New PriroVio.frmWizard("Setup", New ArrayList From {first, second})
            Dim result = RunModal("frmWizard", AddressOf wizard.ShowDialog,
                Sub(dlg)
                    Assert.True(first.Visible)
                    Assert.False(second.Visible)
                    ' On the first of two pages only Next leads on, and Finish stays disabled.
                    Assert.False(Find(dlg, "butFinish").Enabled)
                    DirectCast(Find(dlg, "butNext"), Button).PerformClick()
                    Assert.False(first.Visible)
                    Assert.True(second.Visible)
                    ' After Next the caption counts the step as 2 of 2, and Next is disabled on
                    ' the last page.
                    Assert.Equal("Setup - Step 2 of 2", dlg.Text)
                    Assert.False(Find(dlg, "butNext").Enabled)
                    ' Finish closes the dialog with OK, which ShowDialog returns and RunModal
                    ' hands back.
                    DirectCast(Find(dlg, "butFinish"), Button).PerformClick()
                End Sub)
            Assert.Equal(DialogResult.OK, result)
        End Using
    End Sub

    <Fact>
    Public Sub IncompletePageKeepsTheWizardOnIt()
        ' The first page says it is not complete, so Next must not leave it.
        Dim first As New Page With {.Complete = False}, second As New Page
        Using wizard As New PriroVio.frmWizard("Setup", New ArrayList From {first, second})
            Dim result = RunModal("frmWizard", AddressOf wizard.ShowDialog,
                Sub(dlg)
                    DirectCast(Find(dlg, "butNext"), Button).PerformClick()
                    Assert.True(first.Visible)
                    Assert.False(second.Visible)
                    ' The wizard stays on page 1 with its caption unchanged.
                    Assert.Equal("Setup - Step 1 of 2", dlg.Text)
                End Sub)
            ' The action leaves the wizard open, so RunModal closes it, and a modal form closed
            ' that way returns Cancel.
            Assert.Equal(DialogResult.Cancel, result)
        End Using
    End Sub

End Class
