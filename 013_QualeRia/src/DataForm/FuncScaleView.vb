' A user control for editing up to four scale divisions of a weighing function. Each division has
' an actual value, a verification value and a lower range bound, shown with unit labels. The
' division combo box drives BxChangeLayout, which shows only the fields for the selected count and
' then calls setUnits to turn the spare unit labels into range captions. When the control is used
' as a wizard page, bWizarded hides the verification fields and the TextChanged handlers copy each
' actual value into its verification box. EndEdit commits or cancels depending on ViewVisible, and
' callers read the results back through the Get...ForFunc methods as four-element lists.
Namespace DataForm
Public Class FuncScaleView
    Inherits RenmeNia.DtViewWithFilterBase

    Implements PriroVio.IWizardCtrl

    ''' <summary>
    ''' Set only by ActivateViewInWizard and cleared in EndEdit. It hides the verification fields
    ''' and makes the actual values copy into them.
    ''' </summary>
    Private bWizarded As Boolean

    ''' <summary>
    ''' Typed view of the data source, assigned in the BxDataSource setter with CType, so a source
    ''' of another reference type fails there with InvalidCastException. While it is Nothing,
    ''' TemplateFuncScaleCode stores the code but loads nothing.
    ''' </summary>
    Protected WithEvents funcScaleData As BrideLia.DataAware.FuncScaleData

    ''' <summary>
    ''' The combo gets four items in order, so SelectedIndex 0 to 3 means one to four divisions;
    ''' BxChangeLayout and setUnits both depend on that index mapping rather than on the item
    ''' values.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.cboScaleDivisions.Items.Add(New ValleRo.RenleRo.ListObj("1", 1))
        Me.cboScaleDivisions.Items.Add(New ValleRo.RenleRo.ListObj("2", 2))
        Me.cboScaleDivisions.Items.Add(New ValleRo.RenleRo.ListObj("3", 3))
        Me.cboScaleDivisions.Items.Add(New ValleRo.RenleRo.ListObj("4", 4))
    End Sub

    ''' <summary>
    ''' Forwards to the base behaviour so the wizard interface is satisfied; BxChangeLayout calls it
    ''' whenever the control is in wizard mode.
    ''' </summary>
    Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
        MyBase.ShowOnlyImportantFields()
    End Sub

    ''' <summary>
    ''' A wizard page counts as complete exactly when the base validation of the bound data passes.
    ''' </summary>
    Public Function IsComplete() As Boolean Implements PriroVio.IWizardCtrl.IsComplete
        Return Me.BxIsDataValid()
    End Function

    ''' <summary>
    ''' The flag must be set before the layout pass so that pass hides the verification fields; from
    ''' here on, edits to actual values are mirrored into verification fields.
    ''' </summary>
    Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
        bWizarded = True
        Me.BxChangeLayout()
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
    End Sub

    ''' <summary>
    ''' A view that was never marked visible has its pending edits discarded instead of committed,
    ''' in or out of the wizard; the flag is reset after either path, so the next layout pass shows
    ''' the verification fields again.
    ''' </summary>
    Public Overrides Sub EndEdit()
        If Not _ViewVisible Then
            MyBase.CancelEdit()
        Else
            MyBase.EndEdit()
        End If
        bWizarded = False
    End Sub

    ''' <summary>
    ''' Defaults to False, so unless a caller sets ViewVisible, EndEdit always cancels and, in
    ''' wizard mode, BxUpdateFromSource skips loading.
    ''' </summary>
    Private _ViewVisible As Boolean = False
    Public Property ViewVisible() As Boolean
        Get
            Return Me._ViewVisible
        End Get
        Set(ByVal value As Boolean)
            _ViewVisible = value
        End Set
    End Property

    Private _TemplateFuncScaleCode As Integer = 0
    ''' <summary>
    ''' Zero means no template; the value is stored even when nothing can be loaded.
    ''' </summary>
    Public Property TemplateFuncScaleCode() As Integer
        Get
            Return Me._TemplateFuncScaleCode
        End Get
        Set(ByVal value As Integer)
            _TemplateFuncScaleCode = value
            If _TemplateFuncScaleCode <> 0 AndAlso Not funcScaleData Is Nothing Then
                ' Loads the template record through the base refresh, then redoes the layout so
                ' visible fields and captions follow the combo selection as it stands after the
                ' refresh.
                BxRefreshWithData(funcScaleData.GetFuncScaleTemplateData(Me._TemplateFuncScaleCode))
                Me.BxChangeLayout()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Layout is suspended for the many visibility changes and resumed in Finally, so a failure
    ''' part way still leaves layout enabled. Outside the wizard every child is first made visible
    ''' and the division block then hides the unused ones; if SelectedIndex is -1, no branch runs
    ''' and everything stays visible.
    ''' </summary>
    Public Sub BxChangeLayout()
        Me.SuspendLayout()
        Try
            If bWizarded Then
                ShowOnlyImportantFields()
                Me.txtVerificationScaleDivision1.Visible = False
                Me.txtVerificationScaleDivision2.Visible = False
                Me.txtVerificationScaleDivision3.Visible = False
                Me.txtVerificationScaleDivision4.Visible = False
                Me.lblDtUnit5.Visible = False
                Me.lblDtUnit6.Visible = False
                Me.lblDtUnit7.Visible = False
                Me.lblDtUnit8.Visible = False
            Else
                For Each cCtrl As Control In Me.Controls
                    cCtrl.Visible = True
                Next
            End If

            ' For example, index 1 (two divisions) shows actual and lower-bound boxes 1 and 2 with
            ' labels 1, 2, 9 and 10, plus verification boxes 1 and 2 with labels 5 and 6 outside
            ' the wizard. Index 0 hides every lower-bound box and labels 9 to 12, so a single
            ' division shows no range.
            If Me.cboScaleDivisions.SelectedIndex = 0 Then
                Me.lblDtUnit1.Visible = True
                Me.lblDtUnit2.Visible = False
                Me.lblDtUnit3.Visible = False
                Me.lblDtUnit4.Visible = False
                Me.lblDtUnit9.Visible = False
                Me.lblDtUnit10.Visible = False
                Me.lblDtUnit11.Visible = False
                Me.lblDtUnit12.Visible = False
                Me.txtActualScaleDivision1.Visible = True
                Me.txtActualScaleDivision2.Visible = False
                Me.txtActualScaleDivision3.Visible = False
                Me.txtActualScaleDivision4.Visible = False
                Me.txtScaleDivision1Range0.Visible = False
                Me.txtScaleDivision2Range0.Visible = False
                Me.txtScaleDivision3Range0.Visible = False
                Me.txtScaleDivision4Range0.Visible = False

                ' Skipped in wizard mode because the verification fields hidden above must stay
                ' hidden.
                If Not bWizarded Then
                    Me.txtVerificationScaleDivision1.Visible = True
                    Me.txtVerificationScaleDivision2.Visible = False
                    Me.txtVerificationScaleDivision3.Visible = False
                    Me.txtVerificationScaleDivision4.Visible = False
                    Me.lblDtUnit5.Visible = True
                    Me.lblDtUnit6.Visible = False
                    Me.lblDtUnit7.Visible = False
                    Me.lblDtUnit8.Visible = False
                End If
            ElseIf Me.cboScaleDivisions.SelectedIndex = 1 Then
                Me.lblDtUnit1.Visible = True
                Me.lblDtUnit2.Visible = True
                Me.lblDtUnit3.Visible = False
                Me.lblDtUnit4.Visible = False
                Me.lblDtUnit9.Visible = True
                Me.lblDtUnit10.Visible = True
                Me.lblDtUnit11.Visible = False
                Me.lblDtUnit12.Visible = False
                Me.txtActualScaleDivision1.Visible = True
                Me.txtActualScaleDivision2.Visible = True
                Me.txtActualScaleDivision3.Visible = False
                Me.txtActualScaleDivision4.Visible = False
                Me.txtScaleDivision1Range0.Visible = True
                Me.txtScaleDivision2Range0.Visible = True
                Me.txtScaleDivision3Range0.Visible = False
                Me.txtScaleDivision4Range0.Visible = False
                If Not bWizarded Then
                    Me.txtVerificationScaleDivision1.Visible = True
                    Me.txtVerificationScaleDivision2.Visible = True
                    Me.txtVerificationScaleDivision3.Visible = False
                    Me.txtVerificationScaleDivision4.Visible = False
                    Me.lblDtUnit5.Visible = True
                    Me.lblDtUnit6.Visible = True
                    Me.lblDtUnit7.Visible = False
                    Me.lblDtUnit8.Visible = False
                End If
            ElseIf Me.cboScaleDivisions.SelectedIndex = 2 Then
                Me.lblDtUnit1.Visible = True
                Me.lblDtUnit2.Visible = True
                Me.lblDtUnit3.Visible = True
                Me.lblDtUnit4.Visible = False
                Me.lblDtUnit9.Visible = True
                Me.lblDtUnit10.Visible = True
                Me.lblDtUnit11.Visible = True
                Me.lblDtUnit12.Visible = False
                Me.txtActualScaleDivision1.Visible = True
                Me.txtActualScaleDivision2.Visible = True
                Me.txtActualScaleDivision3.Visible = True
                Me.txtActualScaleDivision4.Visible = False
                Me.txtScaleDivision1Range0.Visible = True
                Me.txtScaleDivision2Range0.Visible = True
                Me.txtScaleDivision3Range0.Visible = True
                Me.txtScaleDivision4Range0.Visible = False
                If Not bWizarded Then
                    Me.txtVerificationScaleDivision1.Visible = True
                    Me.txtVerificationScaleDivision2.Visible = True
                    Me.txtVerificationScaleDivision3.Visible = True
                    Me.txtVerificationScaleDivision4.Visible = False
                    Me.lblDtUnit5.Visible = True
                    Me.lblDtUnit6.Visible = True
                    Me.lblDtUnit7.Visible = True
                    Me.lblDtUnit8.Visible = False
                End If
            ElseIf Me.cboScaleDivisions.SelectedIndex = 3 Then
                Me.lblDtUnit1.Visible = True
                Me.lblDtUnit2.Visible = True
                Me.lblDtUnit3.Visible = True
                Me.lblDtUnit4.Visible = True
                Me.lblDtUnit9.Visible = True
                Me.lblDtUnit10.Visible = True
                Me.lblDtUnit11.Visible = True
                Me.lblDtUnit12.Visible = True
                Me.txtActualScaleDivision1.Visible = True
                Me.txtActualScaleDivision2.Visible = True
                Me.txtActualScaleDivision3.Visible = True
                Me.txtActualScaleDivision4.Visible = True
                Me.txtScaleDivision1Range0.Visible = True
                Me.txtScaleDivision2Range0.Visible = True
                Me.txtScaleDivision3Range0.Visible = True
                Me.txtScaleDivision4Range0.Visible = True
                If Not bWizarded Then
                    Me.txtVerificationScaleDivision1.Visible = True
                    Me.txtVerificationScaleDivision2.Visible = True
                    Me.txtVerificationScaleDivision3.Visible = True
                    Me.txtVerificationScaleDivision4.Visible = True
                    Me.lblDtUnit5.Visible = True
                    Me.lblDtUnit6.Visible = True
                    Me.lblDtUnit7.Visible = True
                    Me.lblDtUnit8.Visible = True
                End If
            End If
            ' Re-applies the last unit and upper bound so the range captions match the new
            ' division count; the base layout is rebuilt only after all visibility is final.
            setUnits(wiUnit, wiRange100)
            MyBase.BxReCreateLayout()
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Reports every unbound value as handled without storing it.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Supplies Nothing for every unbound field, so this view has no unbound values of its own.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        Return Nothing
    End Function

    Public Overrides Property BxDataSource() As ValleRo.IDtViewDataSource
        Get
            Return MyBase.BxDataSource
        End Get
        Set(ByVal value As ValleRo.IDtViewDataSource)
            ' The base gets the source first; the typed copy below is what TemplateFuncScaleCode
            ' uses for template lookups.
            MyBase.BxDataSource = value
            Me.funcScaleData = CType(value, BrideLia.DataAware.FuncScaleData)
        End Set
    End Property

    Public Overrides Sub BxUpdateFromSource()
        Try
            ' In the wizard the fields are loaded only when the view is shown, which matches
            ' EndEdit saving only visible views.
            If Me.bWizarded Then
                If Me._ViewVisible Then MyBase.BxUpdateFromSource()
            Else
                MyBase.BxUpdateFromSource()
            End If
        Catch
            ' Rethrows with the original stack, so failures from the base load reach the caller
            ' unchanged.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' wiUnit and wiRange100 hold the last arguments passed to setUnits, so BxChangeLayout and the
    ''' lower-bound TextChanged handlers can rebuild captions later. Both start empty, so before the
    ''' first setUnits call a caption holds only the bound text.
    ''' </summary>
    Private wiUnit As String = ""
    Private wiRange100 As String = ""

    ''' <summary>
    ''' Every one of the twelve labels first gets the plain unit; labels 9 to 12 are then rewritten
    ''' as upper-bound captions. Each division's caption shows the next division's lower bound, and
    ''' the last division's caption shows range100. Example: three divisions, unit "kg", lower
    ''' bounds "10" and "50" for divisions 2 and 3, range100 "150" gives " - 10 kg", " - 50 kg", " -
    ''' 150 kg", while label 12 keeps "kg" and is hidden.
    ''' </summary>
    Public Sub setUnits(ByVal unit As String, ByVal range100 As String)
        Me.lblDtUnit1.Text = unit
        Me.lblDtUnit2.Text = unit
        Me.lblDtUnit3.Text = unit
        Me.lblDtUnit4.Text = unit
        Me.lblDtUnit5.Text = unit
        Me.lblDtUnit6.Text = unit
        Me.lblDtUnit7.Text = unit
        Me.lblDtUnit8.Text = unit
        Me.lblDtUnit9.Text = unit
        Me.lblDtUnit10.Text = unit
        Me.lblDtUnit11.Text = unit
        Me.lblDtUnit12.Text = unit

        ' Index 0 or -1 leaves all labels as the plain unit, since a single division has no
        ' visible range captions.
        If Me.cboScaleDivisions.SelectedIndex = 0 Then
            'nothing
        ElseIf Me.cboScaleDivisions.SelectedIndex = 1 Then
            Me.lblDtUnit9.Text = " - " & Me.txtScaleDivision2Range0.Text & " " & unit
            Me.lblDtUnit10.Text = " - " & range100 & " " & unit
        ElseIf Me.cboScaleDivisions.SelectedIndex = 2 Then
            Me.lblDtUnit9.Text = " - " & Me.txtScaleDivision2Range0.Text & " " & unit
            Me.lblDtUnit10.Text = " - " & Me.txtScaleDivision3Range0.Text & " " & unit
            Me.lblDtUnit11.Text = " - " & range100 & " " & unit
        ElseIf Me.cboScaleDivisions.SelectedIndex = 3 Then
            Me.lblDtUnit9.Text = " - " & Me.txtScaleDivision2Range0.Text & " " & unit
            Me.lblDtUnit10.Text = " - " & Me.txtScaleDivision3Range0.Text & " " & unit
            Me.lblDtUnit11.Text = " - " & Me.txtScaleDivision4Range0.Text & " " & unit
            Me.lblDtUnit12.Text = " - " & range100 & " " & unit
        End If
        ' The arguments are stored only after the labels are set, so later layout passes reuse
        ' exactly these values.
        wiUnit = unit
        wiRange100 = range100
    End Sub

    ''' <summary>
    ''' Layout is redone before the event is raised, so handlers already see the new set of visible
    ''' fields.
    ''' </summary>
    Private Sub cboScaleDivisions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboScaleDivisions.SelectedIndexChanged
        Me.BxChangeLayout()
        RaiseEvent ScaleDivisonChangedEvent(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Parses the selected item's text rather than its value and returns 0 if nothing is selected
    ''' or that text is not numeric; otherwise the result is the division count shown in the combo.
    ''' </summary>
    Public Function GetScaleIntervalsForFunc() As Integer
        If Me.cboScaleDivisions.SelectedItem IsNot Nothing Then
            If IsNumeric(Me.cboScaleDivisions.SelectedItem.ToString()) Then
                Return CInt(Me.cboScaleDivisions.SelectedItem.ToString())
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Always returns four entries in division order, whatever the selected count, including text
    ''' from hidden boxes. Numeric text is kept as the original string and anything else becomes
    ''' DBNull.Value; for example "0.5", "", "abc" and "2" give "0.5", DBNull, DBNull and "2".
    ''' </summary>
    Public Function Get_E_ValuesForFunc() As ArrayList
        Dim value As New ArrayList
        If IsNumeric(Me.txtVerificationScaleDivision1.Text) Then
            value.Add(Me.txtVerificationScaleDivision1.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtVerificationScaleDivision2.Text) Then
            value.Add(Me.txtVerificationScaleDivision2.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtVerificationScaleDivision3.Text) Then
            value.Add(Me.txtVerificationScaleDivision3.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtVerificationScaleDivision4.Text) Then
            value.Add(Me.txtVerificationScaleDivision4.Text)
        Else
            value.Add(DBNull.Value)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Built the same way from the actual-value boxes; in wizard mode it matches the verification
    ''' list, because the TextChanged handlers copy each actual value across.
    ''' </summary>
    Public Function Get_D_ValuesForFunc() As ArrayList
        Dim value As New ArrayList
        If IsNumeric(Me.txtActualScaleDivision1.Text) Then
            value.Add(Me.txtActualScaleDivision1.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtActualScaleDivision2.Text) Then
            value.Add(Me.txtActualScaleDivision2.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtActualScaleDivision3.Text) Then
            value.Add(Me.txtActualScaleDivision3.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtActualScaleDivision4.Text) Then
            value.Add(Me.txtActualScaleDivision4.Text)
        Else
            value.Add(DBNull.Value)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Division 1's lower bound is read even when only one division is selected and its box is
    ''' hidden.
    ''' </summary>
    Public Function GetScaleRanges0ForFunc() As ArrayList
        Dim value As New ArrayList
        If IsNumeric(Me.txtScaleDivision1Range0.Text) Then
            value.Add(Me.txtScaleDivision1Range0.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtScaleDivision2Range0.Text) Then
            value.Add(Me.txtScaleDivision2Range0.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtScaleDivision3Range0.Text) Then
            value.Add(Me.txtScaleDivision3Range0.Text)
        Else
            value.Add(DBNull.Value)
        End If

        If IsNumeric(Me.txtScaleDivision4Range0.Text) Then
            value.Add(Me.txtScaleDivision4Range0.Text)
        Else
            value.Add(DBNull.Value)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Keeps division 1's upper-bound caption in step while division 2's lower bound is typed,
    ''' using the unit stored by setUnits.
    ''' </summary>
    Private Sub txtScaleDivision2Range0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScaleDivision2Range0.TextChanged
        Me.lblDtUnit9.Text = " - " & Me.txtScaleDivision2Range0.Text & " " & wiUnit
    End Sub

    ''' <summary>
    ''' Same rule one step on: division 3's lower bound is division 2's upper bound.
    ''' </summary>
    Private Sub txtScaleDivision3Range0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScaleDivision3Range0.TextChanged
        Me.lblDtUnit10.Text = " - " & Me.txtScaleDivision3Range0.Text & " " & wiUnit
    End Sub

    ''' <summary>
    ''' Division 4's lower bound is division 3's upper bound.
    ''' </summary>
    Private Sub txtScaleDivision4Range0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScaleDivision4Range0.TextChanged
        Me.lblDtUnit11.Text = " - " & Me.txtScaleDivision4Range0.Text & " " & wiUnit
    End Sub

    ''' <summary>
    ''' In wizard mode the verification box is hidden, so it takes the actual value and the
    ''' verification data equals the actual data; outside the wizard the two boxes are independent.
    ''' </summary>
    Private Sub txtActualScaleDivision1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActualScaleDivision1.TextChanged
        If bWizarded Then
            Me.txtVerificationScaleDivision1.Text = Me.txtActualScaleDivision1.Text
        End If
    End Sub

    Private Sub txtActualScaleDivision2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActualScaleDivision2.TextChanged
        If bWizarded Then
            Me.txtVerificationScaleDivision2.Text = Me.txtActualScaleDivision2.Text
        End If
    End Sub

    Private Sub txtActualScaleDivision3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActualScaleDivision3.TextChanged
        If bWizarded Then
            Me.txtVerificationScaleDivision3.Text = Me.txtActualScaleDivision3.Text
        End If
    End Sub

    Private Sub txtActualScaleDivision4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActualScaleDivision4.TextChanged
        If bWizarded Then
            Me.txtVerificationScaleDivision4.Text = Me.txtActualScaleDivision4.Text
        End If
    End Sub

    ''' <summary>
    ''' Only in wizard mode, the control takes the parent's width and each visible text or combo box
    ''' with a nonzero minimum width is stretched to end 10 pixels short of the right edge. For
    ''' example, width 400 and a box at X 150 give width 240, and the 100 pixel minimum keeps it at
    ''' least that wide.
    ''' </summary>
    Private Sub FuncScaleView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If bWizarded Then
            If (Not Me.Parent Is Nothing) Then
                Me.Width = Me.Parent.Width
                For Each c As Control In Me.Controls
                    If TypeOf c Is RenmeNia.DtTextBox Or TypeOf c Is RenmeNia.DtComboBox Then
                        If c.Visible Then
                            If c.MinimumSize.Width > 0 Then 'don't wanna change labels
                                c.MinimumSize = New Size(100, 0)
                                c.Width = (Me.Width - c.Location.X) - 10
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The display name comes from the language manager under this form key, with the English text
    ''' passed as the default.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return TalbedexLang.LangMan.GetFormText("FuncScaleView", "Partial Weighing Ranges", TalbedexLang.LangMan.ReturnTextTypes.Text)
    End Function

    ''' <summary>
    ''' Always asks the wizard container to scroll, since this page can be taller than the space it
    ''' is given.
    ''' </summary>
    Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
        Return True
    End Function

    ''' <summary>
    ''' Raised only after a division-count change has been laid out; being Friend, it can be handled
    ''' only within this assembly.
    ''' </summary>
    Friend Event ScaleDivisonChangedEvent As EventHandler
End Class
End Namespace
