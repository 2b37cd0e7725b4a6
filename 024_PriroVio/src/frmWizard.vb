''' <summary>
''' Dialog that walks the user through a list of step controls stacked in panContainer, showing only
''' the one at currentIdx. Each index change is followed by SetButtonsAccordingToState (buttons and
''' caption) and SetAllUnvisibleExept (visibility, scrolling, description). The PictureBox image is
''' taken from ImageList1 at the same index, so the image list needs at least as many images as
''' there are steps. Next and Finish act only when the current step's IsComplete returns True.
''' </summary>
Public Class frmWizard

    Sub New(ByVal sText As String, ByVal ctrlList As IList)
        Me.New()
        _Heading = sText

        Me.Text = sText

        ' Every item must be a UserControl that also implements IWizardCtrl, otherwise a cast
        ' throws here or on the next lines.
        For Each ctrl As UserControl In ctrlList
            Me.panContainer.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Top

            ctrl.AutoScroll = False
            DirectCast(ctrl, IWizardCtrl).ShowOnlyImportantFields()
        Next

        currentIdx = 0
        PictureBox1.Image = ImageList1.Images(currentIdx)
    End Sub

    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' Need to setup the helpnamespace in code cause of different help file names
        HelpProvider1.HelpNamespace = ValleRo.Helpers.GenerateHelpFilePath(System.Windows.Forms.Application.StartupPath)

    End Sub

    ''' <summary>
    ''' Zero-based index of the visible step; it starts at 0.
    ''' </summary>
    Private currentIdx As Integer
    Public Property Heading() As String
        Get
            Return _Heading
        End Get
        Set(ByVal Value As String)
            _Heading = Value
        End Set
    End Property
    Private _Heading As String

    ''' <summary>
    ''' An index at or beyond the control count leaves everything unchanged. The visible control
    ''' must also be a RenmeNia.DtViewBase, or the cast below throws.
    ''' </summary>
    Private Sub SetAllUnvisibleExept(ByVal index As Integer)
        If index < panContainer.Controls.Count Then
            Dim i As Integer
            For i = 0 To panContainer.Controls.Count - 1
                If i = index Then
                    DirectCast(panContainer.Controls(i), IWizardCtrl).ActivateViewInWizard()

                    panContainer.Controls(i).Visible = True
                    ' The step decides whether the panel scrolls; its own AutoScroll is switched
                    ' off after activation.
                    panContainer.AutoScroll = CType(panContainer.Controls(i), IWizardCtrl).ShouldContainerAutoscroll
                    CType(panContainer.Controls(i), RenmeNia.DtViewBase).AutoScroll = False

                    If TypeOf panContainer.Controls(i) Is ValleRo.IDescriptible Then
                        Me.lblDescription.Text = CType(panContainer.Controls(i), ValleRo.IDescriptible).GetDescription
                    Else
                        Me.lblDescription.Text = ""
                    End If
                Else
                    panContainer.Controls(i).Visible = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Callers always pass currentIdx. With the default text, Heading "Import" and index 1 of 3
    ''' steps gives the caption "Import - Step 2 of 3", Previous and Next enabled, Finish disabled.
    ''' </summary>
    Private Sub SetButtonsAccordingToState(ByVal index As Integer)
        ' Set state for previous-button
        If currentIdx = 0 Then
            butPrevious.Enabled = False
        Else
            butPrevious.Enabled = True
        End If

        ' Set state for next- and finish-button
        If index = panContainer.Controls.Count - 1 Then
            butNext.Enabled = False
            butFinish.Enabled = True
        Else
            butNext.Enabled = True
            butFinish.Enabled = False
        End If

        Me.Text = _Heading + " " + TalbedexLang.LangMan.GetDialogText("WizardStepText", "- Step %1 of %2", (currentIdx + 1).ToString(), panContainer.Controls.Count.ToString())
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub butPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPrevious.Click
        ' No completeness check going back; Previous is disabled at index 0, so the index stays
        ' non-negative.
        currentIdx -= 1
        Me.SetButtonsAccordingToState(currentIdx)


        Me.SetAllUnvisibleExept(currentIdx)
        PictureBox1.Image = ImageList1.Images(currentIdx)
    End Sub

    Private Sub butNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNext.Click
        ' An incomplete step keeps the wizard where it is.
        If DirectCast(panContainer.Controls(currentIdx), IWizardCtrl).IsComplete Then
            currentIdx += 1
            Me.SetButtonsAccordingToState(currentIdx)

            Me.SetAllUnvisibleExept(currentIdx)
            PictureBox1.Image = ImageList1.Images(currentIdx)
        End If
    End Sub

    Private Sub butFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFinish.Click
        ' When the form is shown modally, setting OK closes it; an incomplete step leaves it open.
        If DirectCast(panContainer.Controls(currentIdx), IWizardCtrl).IsComplete Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        MyBase.OnActivated(e)
        ' Refreshes buttons and caption whenever the form regains focus.
        Me.SetButtonsAccordingToState(currentIdx)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        Me.SetButtonsAccordingToState(currentIdx)
        ' Until this first run, every added step is visible.
        Me.SetAllUnvisibleExept(currentIdx)
    End Sub

End Class
