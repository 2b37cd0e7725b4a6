Imports ValleRo.RenleRo
Imports RenmeNia

Namespace DataForm
Partial Public Class frmFilter
    Inherits JalriZo.Form
    Implements ValleRo.IEditable
    Implements ValleRo.IDeletable
    Implements ValleRo.ICreatable
    Implements RenmeNia.IFilterSource


#Region " Member Variables "

    ''' <summary>
    ''' Panel holding the position criteria. The QueryToExecute getter returns this view's query
    ''' when its argument is True.
    ''' </summary>
    Private m_posView As PosView
    ''' <summary>
    ''' Panel holding the device criteria. The QueryToExecute getter returns this view's query when
    ''' its argument is False.
    ''' </summary>
    Private m_devView As DevView
    ''' <summary>
    ''' Result criteria panel. The QueryToExecute setter gives it the same QueryBase as the position
    ''' and device views, but the getter never reads it.
    ''' </summary>
    Private m_resultFilterView As ResultFilterView
    ''' <summary>
    ''' True from BeginEdit or CreateNew until EndEdit or CancelEdit finishes. While it is set,
    ''' FormClosing cancels every close and UpdateButtons disables New.
    ''' </summary>
    Private _bEdit As Boolean = False
    ''' <summary>
    ''' Marks an edit started by CreateNew. SaveFilterCriterias then passes Nothing as the existing
    ''' filter and treats the accessibility as new.
    ''' </summary>
    Private _bNew As Boolean = False
    ''' <summary>
    ''' The filter last picked in the combo or returned by a save. EndEdit, CancelEdit and
    ''' VisibleChanged reselect it.
    ''' </summary>
    Private _selectedFilter As ValleRo.RenleRo.ListObj = Nothing
    ''' <summary>
    ''' Set in the constructor from the filter target. It picks which view's query is used and
    ''' whether three or four WHERE keywords are skipped when generated SQL is split. It stays False
    ''' if the target is neither POS nor DEV.
    ''' </summary>
    Private _isPos As Boolean
    ''' <summary>
    ''' Part of the SQL before the WHERE shown in the editor. It is prepended to txtSQLQuery.Text
    ''' whenever the query is applied or saved, and is Nothing when no split was made or after
    ''' ClearControls.
    ''' </summary>
    Private _sqlQueryHidden As String = Nothing
    ''' <summary>
    ''' The SQL part last put into the editor. txtSQLQuery_TextChanged compares the text with it to
    ''' decide whether the editor may be closed.
    ''' </summary>
    Private _sqlQueryShown As String = Nothing
    ''' <summary>
    ''' Criteria stored by the last Apply in criteria mode. VisibleChanged restores them into the
    ''' panels when the form is shown again.
    ''' </summary>
    Private _currentFilterCriterias() As FilterCriteria = Nothing
    ''' <summary>
    ''' Hidden prefix plus editor text stored by the last Apply in editor mode. VisibleChanged
    ''' reloads it into the editor when no criteria are stored.
    ''' </summary>
    Friend CurrentFilterQuery As String = Nothing
    ''' <summary>
    ''' Created in SaveFilterCriterias only to read the accessibility codes and list parsed from the
    ''' accessibility text, then disposed there.
    ''' </summary>
    Public frmAccessibilitySelect As QualeRia.AppComp.frmAccessibilitySelect

#End Region

    ''' <summary>
    ''' Builds the five criteria panels, fills panContainer in an order that depends on the target,
    ''' and then configures the filter bar for either the full or the light version. The combo
    ''' boxes' filter mode is set last, after all panels are in the container.
    ''' </summary>
    Sub New(ByVal filterTarget As ITEM)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HelpProvider1.HelpNamespace = ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath)

        ' Each panel gets the session's hidden field services and is switched into create-filter
        ' mode before it is added to the container.
        m_devView = New DevView
        m_devView.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices
        m_devView.Dock = DockStyle.Top
        m_devView.BxSetContainerInCreateFilterMode()

        m_posView = New PosView
        m_posView.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices
        m_posView.Dock = DockStyle.Top
        m_posView.BxSetContainerInCreateFilterMode()

        ' CalProcedure and FuncView are locals. After construction they are reached only through
        ' panContainer.Controls, which every criteria loop in this form walks.
        Dim calProcedure As New CalProcedure(True)
        calProcedure.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices
        calProcedure.Dock = DockStyle.Top
        calProcedure.AutoScroll = False
        calProcedure.BxSetContainerInCreateFilterMode()

        Dim funcView As New FuncView
        funcView.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices
        funcView.Dock = DockStyle.Top
        funcView.BxSetContainerInCreateFilterMode()
        ' FuncView's nested input, output and scale views are switched into filter mode
        ' separately, because the call on FuncView itself does not reach them here.
        funcView.InputEntity.BxSetContainerInCreateFilterMode()
        funcView.OutputEntity.BxSetContainerInCreateFilterMode()
        funcView.FuncScaleView.BxSetContainerInCreateFilterMode()

        m_resultFilterView = New ResultFilterView()
        m_resultFilterView.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices
        m_resultFilterView.Dock = DockStyle.Top
        m_resultFilterView.BxSetContainerInCreateFilterMode()

        ' All panels dock to Top. WinForms docks the last control in the collection first, so the
        ' target view (added last) ends up at the top of the panel. With any other target, no
        ' panels are added.
        If filterTarget = ITEM.POS Then
            panContainer.Controls.AddRange( _
            New System.Windows.Forms.Control() {m_devView, _
                                                calProcedure, _
                                                funcView, _
                                                m_resultFilterView, _
                                                m_posView})
            ' Gives focus to the target view.
            m_posView.Select()
            _isPos = True
        ElseIf filterTarget = ITEM.DEV Then
            panContainer.Controls.AddRange( _
            New System.Windows.Forms.Control() {m_posView, _
                                                calProcedure, _
                                                funcView, _
                                                m_resultFilterView, _
                                                m_devView})
            m_devView.Select()
            _isPos = False
        End If

        ' Full version: wires the filter bar and applies permissions. Light version: hides the bar
        ' and the SQL editor and lets the criteria panel take their space.
        If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then

            ' Registers this form as the edit bar's editable object.
            EditButtonBar1.BxEditableObject = Me
            EditButtonBar1.HelpURL = BxHelpURL
            ' Filter1 needs the session before its permission checks and before the combo is
            ' filled from it.
            FilterView1.Filter1.Session = Talbedex.Session
            UpdateButtons()
            FilterView1.cboFilterName.Enabled = True
            FilterView1.cboFilterName.DropDownStyle = ComboBoxStyle.DropDownList
            ' Filter1.isPos mirrors _isPos. ClearControls and butApply_Click read Filter1.isPos to
            ' choose the default WHERE text.
            If filterTarget = ITEM.POS Then
                FilterView1.Filter1.isPos = True
            Else
                FilterView1.Filter1.isPos = False
            End If
            ' Without accessibility view rights, the three accessibility controls are hidden. The
            ' description label and box move into their place, and the box grows by the
            ' accessibility box's height.
            If Not FilterView1.Filter1.IsAccessibilityViewAllowed Then
                FilterView1.txtAccessibility.Visible = False
                FilterView1.lblAccessibility.Visible = False
                FilterView1.butAccessibility.Visible = False
                FilterView1.lblFilterDescription.Location = FilterView1.lblAccessibility.Location
                FilterView1.txtFilterDescription.Location = FilterView1.txtAccessibility.Location
                FilterView1.txtFilterDescription.Height = FilterView1.txtFilterDescription.Height + FilterView1.txtAccessibility.Height
            End If
            ' Fills the filter name combo from its source.
            FilterView1.cboFilterName.BxUpdateFromSource()
            ' The description is writable but stays disabled until BeginEdit or CreateNew enables
            ' it.
            FilterView1.txtFilterDescription.ReadOnly = False
            FilterView1.txtFilterDescription.Enabled = False
            FilterView1.txtAccessibility.Enabled = False
            EditButtonBar1.BxEditableObject = Me

            ' The SQL editor buttons stay hidden unless the user may use the SQL editor.
            If Not FilterView1.Filter1.IsFilterSQLEditorAllowed Then
                butSQLEditor.Visible = False
                butCloseEditor.Visible = False
            End If

            ' This check comes after UpdateButtons, which had enabled New, so the missing maintain
            ' right wins.
            If Not FilterView1.Filter1.IsFilterMaintainAllowed Then
                EditButtonBar1.BxEditEnabled = False
                EditButtonBar1.BxNewEnabled = False
            End If
        Else
            ' LV
            EditButtonBar1.Visible = False
            ' The panel moves to the origin and grows by the combined height of the two hidden
            ' bars.
            FilterView1.Visible = False
            panContainer.Location = New Point(0, 0)
            panContainer.Height += FilterView1.Height + EditButtonBar1.Height
            butSQLEditor.Visible = False
            butCloseEditor.Visible = False
        End If

        ' Only direct children of each panel are checked. The four named DtComboBoxes get
        ' BxItemInFilterMode False and every other DtComboBox gets True. This must happen before
        ' the controls' names are set (per the existing note).
        For Each ctrl As Control In panContainer.Controls
            '-- all IDtControl who return "ItemInFilterMode" must be set before setting name (database)
            Dim idtctrl As IDtControl = Nothing
            For i As Integer = 0 To ctrl.Controls.Count - 1
                If TypeOf ctrl.Controls(i) Is DtComboBox Then

                    If CType(ctrl.Controls(i), JalriZo.ComboBox).Name = "cboPerson" _
                    Or CType(ctrl.Controls(i), JalriZo.ComboBox).Name = "cboSignStatus" _
                    Or CType(ctrl.Controls(i), JalriZo.ComboBox).Name = "cboTransFunc" _
                    Or CType(ctrl.Controls(i), JalriZo.ComboBox).Name = "cboRepeatabilityFormula" Then
                        CType(ctrl.Controls(i), RenmeNia.DtComboBox).BxItemInFilterMode = False
                    Else
                        CType(ctrl.Controls(i), RenmeNia.DtComboBox).BxItemInFilterMode = True
                    End If
                End If
            Next i

        Next
    End Sub

#Region " Implements ValleRo.IEditable "

    ''' <summary>
    ''' Always allows editing. AddAllowed and DeleteAllowed below also implement IEditable members
    ''' and also always return True.
    ''' </summary>
    Public Overridable Function EditAllowed() As Boolean Implements ValleRo.IEditable.EditAllowed
        Return True
    End Function

#End Region

#Region " Implements ValleRo.ICreatable "

    Public Overridable Function AddAllowed() As Boolean Implements ValleRo.IEditable.AddAllowed
        Return True
    End Function

#End Region

#Region " Implements ValleRo.IDeletable "

    Public Overridable Function DeleteAllowed() As Boolean Implements ValleRo.IEditable.DeleteAllowed
        Return True
    End Function

#End Region

    ''' <summary>
    ''' New is disabled while an edit is open. It is only called from the constructor, where _bEdit
    ''' is still False.
    ''' </summary>
    Private Sub UpdateButtons()
        If _bEdit Then
            EditButtonBar1.BxNewEnabled = False
        Else
            EditButtonBar1.BxNewEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Two modes, chosen by whether the SQL editor is visible. In editor mode the editor text is
    ''' validated and applied as saved SQL. Otherwise saved SQL is cleared and the panel criteria
    ''' are used. Either way, an empty selection aborts instead of returning OK.
    ''' </summary>
    Private Sub butApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butApply.Click

        If txtSQLQuery.Visible Then
            Dim sqlQueryPrefix As String = ""
            ' On Oracle, "SELECT * FROM (" is put in front of the applied SQL. This prefix is not
            ' kept in CurrentFilterQuery.
            If ValleRo.Helpers.IsOracle Then
                sqlQueryPrefix = "SELECT * FROM ("
            End If

            ' If IsSQLInjection flags the text, a message is shown and the method returns. The
            ' form stays open, and the saved SQL is not changed yet.
            If ValleRo.Helpers.IsSQLInjection(txtSQLQuery.Text) Then
                MessageBox.Show(TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data"), TalbedexLang.LangMan.GetFormText("frmFilter", "butSQLEditor", "SQL Editor", TalbedexLang.LangMan.ReturnTextTypes.Text), MessageBoxButtons.OK)
                Exit Sub
            End If
            ' The applied SQL is the Oracle prefix, then the hidden part, then the editor text.
            QueryToExecute(_isPos).useSavedSQLQuery(sqlQueryPrefix & _sqlQueryHidden & txtSQLQuery.Text)
        Else
            QueryToExecute(_isPos).useSavedSQLQuery(Nothing)
        End If

        ' OK is set first. An empty or default editor text then downgrades it to Abort.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        If txtSQLQuery.Visible Then

            ' Exact match with the defaults ClearControls writes, trailing space included. For
            ' example, a position filter with "WHERE POSITION.POSCODE <> 0 " aborts, but the same
            ' text with one more space is applied as a real query.
            If (FilterView1.Filter1.isPos AndAlso txtSQLQuery.Text = "WHERE POSITION.POSCODE <> 0 ") Or (Not FilterView1.Filter1.isPos AndAlso txtSQLQuery.Text = "WHERE DEVICE.DEVCODE <> 0 ") Or txtSQLQuery.Text = "" Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                QueryToExecute(_isPos).useSavedSQLQuery(Nothing)
                _currentFilterCriterias = Nothing
                _selectedFilter = Nothing
                CurrentFilterQuery = Nothing
                Me.Close()
                Exit Sub
            End If

            ' Criteria are dropped so that VisibleChanged restores this SQL through
            ' SetFilterQuery.
            _currentFilterCriterias = Nothing
            CurrentFilterQuery = _sqlQueryHidden & txtSQLQuery.Text
        Else
            ' IsNothingSelected ignores the cleared defaults of the special checkboxes, so a
            ' freshly cleared form ends filtering rather than applying empty criteria.
            If IsNothingSelected() Then
                EndFiltering()
                Exit Sub
            End If
            CurrentFilterQuery = Nothing
            ' Query is dropped so that VisibleChanged restores these criteria through
            ' SetFilterCriterias.
            _currentFilterCriterias = BxGetFilterCriterias()
        End If

        ' The window is set back to Normal before closing.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancels the active filter. It aborts the dialog result, clears saved SQL on the target
    ''' query, resets the panels, and forgets the filter, criteria and query so the next showing
    ''' starts empty. FormClosing still blocks the close while an edit is open.
    ''' </summary>
    Public Sub EndFiltering()
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        QueryToExecute(_isPos).useSavedSQLQuery(Nothing)
        'botao cancelar
        ClearControls()

        _currentFilterCriterias = Nothing
        _selectedFilter = Nothing
        CurrentFilterQuery = Nothing
        Me.Close()
    End Sub

#Region " Implements ValleRo.IEditable "

    ''' <summary>
    ''' TestLogin runs before any state changes. The combo becomes typeable so the name can be
    ''' changed, and Apply and Cancel are disabled, so the dialog cannot be finished while the edit
    ''' is open.
    ''' </summary>
    Public Sub BeginEdit() Implements ValleRo.IEditable.BeginEdit
        Talbedex.Session.TestLogin()
        _bEdit = True
        FilterView1.cboFilterName.DropDownStyle = ComboBoxStyle.DropDown
        FilterView1.txtFilterDescription.Enabled = True
        butApply.Enabled = False
        butCancel.Enabled = False
        ' The accessibility box is enabled only with view rights, and it is writable only with
        ' edit rights as well.
        If FilterView1.Filter1.IsAccessibilityViewAllowed Then
            FilterView1.txtAccessibility.Enabled = True
            If FilterView1.Filter1.IsAccessibilityEditAllowed Then
                FilterView1.txtAccessibility.ReadOnly = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty name throws before anything is saved. _bEdit then stays True and the form stays in
    ''' edit mode and cannot be closed.
    ''' </summary>
    Public Sub EndEdit() Implements ValleRo.IEditable.EndEdit

        Talbedex.Session.TestLogin()
        If FilterView1.cboFilterName.Text = "" Then
            Throw New ValleRo.BxInvalidDataException("FILTER", "cboFilterName", FilterView1.lblFilterName.Text)
        End If
        ' Saves under the current name. It also sets _selectedFilter to the filter returned by the
        ' save.
        SaveFilterCriterias()

        FilterView1.cboFilterName.DropDownStyle = ComboBoxStyle.DropDownList
        FilterView1.txtFilterDescription.Enabled = False
        FilterView1.txtAccessibility.Enabled = False
        FilterView1.txtAccessibility.ReadOnly = True
        butApply.Enabled = True
        butCancel.Enabled = True
        ' The combo is refilled so a new or renamed filter appears, and the saved filter is then
        ' reselected.
        FilterView1.cboFilterName.BxUpdateFromSource()
        FilterView1.cboFilterName.SelectedItem = _selectedFilter

        ' If no item ends up selected, panels and texts are cleared so no unsaved values remain
        ' shown.
        If FilterView1.cboFilterName.SelectedItem Is Nothing Then
            ClearControls()
            FilterView1.txtAccessibility.Text = ""
            FilterView1.txtFilterDescription.Text = ""
        End If
        ' The flags are cleared only after a successful save, and SaveFilterCriterias still sees
        ' _bNew as it was.
        _bEdit = False
        _bNew = False
    End Sub

    ''' <summary>
    ''' Discards the edit. The flags are reset first, the read-only UI is restored, the previous
    ''' filter is reselected, and FilterChanged reloads its stored criteria or SQL. With no previous
    ''' filter, FilterChanged only clears the panels.
    ''' </summary>
    Public Sub CancelEdit() Implements ValleRo.IEditable.CancelEdit
        Talbedex.Session.TestLogin()

        _bEdit = False
        _bNew = False

        FilterView1.cboFilterName.DropDownStyle = ComboBoxStyle.DropDownList
        FilterView1.txtFilterDescription.Enabled = False
        FilterView1.txtAccessibility.Enabled = False
        FilterView1.txtAccessibility.ReadOnly = True
        butApply.Enabled = True
        butCancel.Enabled = True

        'if nothing is selected yet, must be a new filter
        If Not _selectedFilter Is Nothing Then
            FilterView1.cboFilterName.SelectedItem = _selectedFilter
        End If

        FilterChanged()
    End Sub

    ''' <summary>
    ''' Deletes only after Yes in a Yes/No/Cancel prompt. BxErrorMessageException is shown as a
    ''' message box, and any other exception propagates to the caller.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        Try
            If Not FilterView1.cboFilterName.SelectedItem Is Nothing Then

                Dim caption As String
                Dim message As String
                caption = TalbedexLang.LangMan.GetuniversalText("delete_item", "Delete item")
                message = TalbedexLang.LangMan.GetDialogText("sure_delete_item", "Are you sure you want to delete item '%1'? ", FilterView1.cboFilterName.Text)


                If MessageBox.Show(message, _
                               caption, _
                               MessageBoxButtons.YesNoCancel, _
                               MessageBoxIcon.Question) = DialogResult.Yes Then

                    ' After the deletion, panels, editor text, hidden SQL and descriptions are
                    ' cleared, and the combo is refilled without the deleted filter.
                    FilterView1.Filter1.DeleteFilter(FilterView1.cboFilterName.SelectedItem)
                    ClearControls()
                    txtSQLQuery.Text = ""
                    _sqlQueryHidden = Nothing
                    FilterView1.txtAccessibility.Text = ""
                    FilterView1.txtFilterDescription.Text = ""
                    FilterView1.cboFilterName.BxUpdateFromSource()
                End If
            End If

        Catch ex As ValleRo.BxErrorMessageException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same UI switch as BeginEdit, but it also sets _bNew, blanks name, accessibility and
    ''' description, clears the panels, and forgets the current filter. No TestLogin call is made
    ''' here.
    ''' </summary>
    Public Sub CreateNew() Implements ValleRo.ICreatable.CreateNew
        _bEdit = True
        _bNew = True
        FilterView1.cboFilterName.DropDownStyle = ComboBoxStyle.DropDown
        FilterView1.txtFilterDescription.Enabled = True
        If FilterView1.Filter1.IsAccessibilityViewAllowed Then
            FilterView1.txtAccessibility.Enabled = True
            If FilterView1.Filter1.IsAccessibilityEditAllowed Then
                FilterView1.txtAccessibility.ReadOnly = False
            End If
        End If
        butApply.Enabled = False
        FilterView1.cboFilterName.Text = ""
        FilterView1.txtAccessibility.Text = ""
        FilterView1.txtFilterDescription.Text = ""
        ClearControls()
        ' With no selected filter, SaveFilterCriterias skips reading the old accessibility and
        ' CancelEdit skips reselecting.
        _selectedFilter = Nothing
        ' ClearControls has just written the default WHERE text, and this line blanks it again.
        txtSQLQuery.Text = ""
        ' The new filter starts in criteria mode. The editor is hidden, and the button to open it
        ' is shown only to users allowed to use it.
        If FilterView1.Filter1.IsFilterSQLEditorAllowed Then
            butSQLEditor.Visible = True
        End If
        butCloseEditor.Visible = False
        txtSQLQuery.Visible = False
    End Sub
#End Region

#Region " Public Methods/Properties "

    ''' <summary>
    ''' Concatenates every panel's criteria in container order. Each child of panContainer is cast
    ''' to IFilterSource, so a child that does not implement it raises InvalidCastException. With no
    ''' criteria it returns an empty array.
    ''' </summary>
    Public Function BxGetFilterCriterias() As FilterCriteria() Implements RenmeNia.IFilterSource.BxGetFilterCriterias
        Dim fcList As New ArrayList
        For Each ctrl As IFilterSource In panContainer.Controls
            fcList.AddRange(ctrl.BxGetFilterCriterias)
        Next
        ' ArrayList.ToArray with the element type produces a typed array for the cast.
        Return CType(fcList.ToArray(GetType(ValleRo.RenleRo.FilterCriteria)), ValleRo.RenleRo.FilterCriteria())
    End Function

    ''' <summary>
    ''' Generates SQL for the current criteria. It builds an unnamed Filter and asks the target
    ''' QueryBase for the filter-only SQL, then switches that mode off again, because the same
    ''' QueryBase instance is shared with the views.
    ''' </summary>
    Private Function GetSQLQuery() As String

        Dim tmpFilter As New ValleRo.RenleRo.Filter("", BxGetFilterCriterias())
        Dim tmpQueryBase As ValleRo.RenleRo.QueryBase = QueryToExecute(_isPos)
        tmpQueryBase.getOnlyFilterSQLQuery(True)
        Dim sqlQuery As String = Nothing
        sqlQuery = tmpQueryBase.GetSQL(tmpFilter)
        tmpQueryBase.getOnlyFilterSQLQuery(False)

        Return sqlQuery
    End Function

    ''' <summary>
    ''' Saves the current filter. The criteria XML is always built, but which payload is stored
    ''' depends on editor visibility. The accessibility is read before and after the save to decide
    ''' whether it must be stored separately.
    ''' </summary>
    Private Sub SaveFilterCriterias()

        'get filter criterias
        Dim fcArr() As FilterCriteria = BxGetFilterCriterias()

        'serialize
        Dim ser As New System.Xml.Serialization.XmlSerializer(fcArr.GetType)
        Dim sb As New System.Text.StringBuilder
        Dim sw As New System.IO.StringWriter(sb)
        ser.Serialize(sw, fcArr)
        sw.Flush()
        sw.Close()

        Dim sqlQuery As String
        ' Editor mode stores an empty criteria string and the SQL. FilterChanged treats an empty
        ' string like Nothing, so such a filter reloads into the editor.
        If txtSQLQuery.Visible Then
            sb = Nothing
            sqlQuery = ""
        Else
            ' Criteria mode blanks the editor text, so the SQL argument below is just
            ' _sqlQueryHidden. This assignment also raises TextChanged.
            txtSQLQuery.Text = ""
            sqlQuery = sb.ToString
        End If
        ' Stays 0 unless the accessibility list is empty. In that case the current user's DbCode
        ' is passed instead.
        Dim Accessibility As Integer = 0

        Dim accessibilitycodeList As ArrayList
        Dim accessibilityDesc As String = ""
        Dim accessibilitylist As String = ""

        'descobre qual é a accessibility deste filtro antes de alterá-lo
        If _selectedFilter IsNot Nothing Then
            accessibilityDesc = FilterView1.Filter1.getFilterAccessibility(_selectedFilter.DbCode)
        End If

        ' The selection dialog is built only to parse the accessibility text into its code list
        ' and description list, and is disposed right after.
        frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(FilterView1.ImageList, FilterView1.txtAccessibility.Text, False)
        accessibilitycodeList = frmAccessibilitySelect.AccessibilityCodeList
        accessibilitylist = frmAccessibilitySelect.AccessibilityList
        frmAccessibilitySelect.Dispose()


        If accessibilitylist = "" Then Accessibility = Talbedex.Session.User.DbCode

        ' A new filter passes Nothing as the existing one. Either way the returned filter replaces
        ' _selectedFilter, which EndEdit then reselects.
        If _bNew Then
            _selectedFilter = FilterView1.Filter1.saveFilterCriterias(FilterView1.cboFilterName.Text, Accessibility, _sqlQueryHidden & txtSQLQuery.Text, sqlQuery, FilterView1.txtFilterDescription.Text, _isPos, Nothing)
        Else
            _selectedFilter = FilterView1.Filter1.saveFilterCriterias(FilterView1.cboFilterName.Text, Accessibility, _sqlQueryHidden & txtSQLQuery.Text, sqlQuery, FilterView1.txtFilterDescription.Text, _isPos, _selectedFilter)
        End If

        'test if accessibility field has been changed, if it did
        If (accessibilityDesc.Equals(accessibilitylist) = False) Or (_bNew = True And accessibilitylist <> "") Then
            FilterView1.Filter1.SaveFilterAccessibility(_selectedFilter, accessibilitycodeList, Not _bNew, FilterView1.lblAccessibility.Text, accessibilityDesc, accessibilitylist)
        End If

    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Clears all criteria and resets the editor text to the default WHERE. Enabling the close
    ''' button lets the user return to criteria mode.
    ''' </summary>
    Private Sub butClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butClear.Click
        ClearControls()
        butCloseEditor.Enabled = True
    End Sub
#End Region

#Region " implements IFilterable "

    ''' <summary>
    ''' The getter picks the position query when pos is True (also when omitted) and the device
    ''' query otherwise. The setter ignores pos and gives one QueryBase to the position, device and
    ''' result views only.
    ''' </summary>
    Public Property QueryToExecute(Optional ByVal pos As Boolean = True) As ValleRo.RenleRo.QueryBase
        Get
            If pos = True Then
                Return m_posView.QueryToExecute
            Else
                Return m_devView.QueryToExecute
            End If
        End Get
        Set(ByVal Value As ValleRo.RenleRo.QueryBase)
            m_posView.QueryToExecute = Value
            m_devView.QueryToExecute = Value
            m_resultFilterView.QueryToExecute = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads the filter selected in the combo. The panels are cleared first so values from the
    ''' previous filter do not mix in. The wait cursor is reset in Finally, even on the early exit.
    ''' </summary>
    Public Sub FilterChanged()
        Try
            Me.Cursor = Cursors.WaitCursor

            ClearControls()

            ' With no selection, only the clearing happens.
            If FilterView1.cboFilterName.SelectedIndex = -1 Then
                Exit Sub
            End If

            _selectedFilter = FilterView1.cboFilterName.SelectedItem

            ' Criteria XML, accessibility and description are all looked up by the filter's
            ' DbCode.
            Dim fcS As String = FilterView1.Filter1.getFilterCriterias(_selectedFilter.DbCode)
            FilterView1.txtAccessibility.Text = FilterView1.Filter1.getFilterAccessibility(_selectedFilter.DbCode)
            FilterView1.txtFilterDescription.Text = FilterView1.Filter1.getDescription(_selectedFilter.DbCode)
            ' Empty or missing criteria XML means the filter was saved from the SQL editor, so its
            ' stored SQL is loaded into the editor instead.
            If fcS <> Nothing Then
                Dim fcArr() As ValleRo.RenleRo.FilterCriteria
                ' The current criteria are fetched only so their array type can be given to
                ' XmlSerializer.
                Dim fcTmplt() As ValleRo.RenleRo.FilterCriteria = BxGetFilterCriterias()

                Dim ser As New System.Xml.Serialization.XmlSerializer(fcTmplt.GetType)
                Dim sr As New System.IO.StringReader(fcS)
                fcArr = CType(ser.Deserialize(sr), ValleRo.RenleRo.FilterCriteria())
                sr.Close()

                SetFilterCriterias(fcArr)
            Else
                Dim sqlQuery As String
                sqlQuery = FilterView1.Filter1.getSQLQuery(_selectedFilter.DbCode)
                SetFilterQuery(sqlQuery)
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Puts deserialized criteria back into the panels. It leaves SQL mode first. Then, for every
    ''' panel, criterion and direct child, it copies values into controls whose table and field
    ''' match, followed by name-based rules for controls that share a table and field or need
    ''' conversion.
    ''' </summary>
    Private Sub SetFilterCriterias(ByVal fcArr() As ValleRo.RenleRo.FilterCriteria)
        QueryToExecute(_isPos).useSavedSQLQuery(Nothing)
        If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion = False Then
            If FilterView1.Filter1.IsFilterSQLEditorAllowed Then
                butSQLEditor.Visible = True
            End If
        End If
        butCloseEditor.Visible = False
        txtSQLQuery.Visible = False

        ' Cost grows as panels × criteria × children. One criterion may set a control twice, once
        ' by the generic match and once by a name rule.
        For Each ctrlIC As Control In panContainer.Controls
            For Each fc As ValleRo.RenleRo.FilterCriteria In fcArr
                Dim idtctrl As IDtControl = Nothing
                For i As Integer = 0 To ctrlIC.Controls.Count - 1
                    ' Any error while setting one child is swallowed. That child keeps its
                    ' previous value and the loop goes on.
                    Try
                        If TypeOf ctrlIC.Controls(i) Is IDtControl Then
                            idtctrl = DirectCast(ctrlIC.Controls(i), IDtControl)
                            If idtctrl.BxTableId = fc.Table AndAlso idtctrl.BxFieldId = fc.Field Then
                                idtctrl.BxSetData(fc.Value)
                            End If
                            'hack to set the fc value to the right posview or devview
                            'because two dtcontrols can have the same tableid and fieldid and 
                            'wrong values are set
                            If ctrlIC.Name = "PosView" Then
                                If ctrlIC.Controls(i).Name = "chkApproved" And ctrlIC.Controls(i).Visible Then
                                    If fc.Table = "PosView" And fc.Field = "chkApproved" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "cboSignStatus" And ctrlIC.Controls(i).Visible Then
                                    If fc.Table = "PosView" And fc.Field = "cboSignStatus" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If
                                End If
                            End If
                            'hack to set the fc value to the right posview or devview
                            'because two dtcontrols can have the same tableid and fieldid and 
                            'wrong values are set
                            If ctrlIC.Name = "DevView" Then
                                If ctrlIC.Controls(i).Name = "chkApproved" And ctrlIC.Controls(i).Visible Then
                                    If fc.Table = "DevView" And fc.Field = "chkApproved" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "cboSignStatus" And ctrlIC.Controls(i).Visible Then
                                    If fc.Table = "DevView" And fc.Field = "cboSignStatus" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If
                                End If
                            End If
                            If ctrlIC.Name = "ResultFilterView" Then

                                ' The two date boxes share table and field and are told apart only
                                ' by Comparison, which must be exactly " >=" or " <=" with the
                                ' leading space.
                                If ctrlIC.Controls(i).Name = "DtFromCalTime" Then
                                    If fc.Table = "CALREPEATHISTORY" And fc.Field = "REPEATTIME" And fc.Comparison = " >=" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "DtToCalTime" Then
                                    If fc.Table = "CALREPEATHISTORY" And fc.Field = "REPEATTIME" And fc.Comparison = " <=" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "cboPerson" Then
                                    If fc.Table = "CALREPEATHISTORY" And fc.Field = "MADEBY" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "cboCalibrator" Then
                                    If fc.Table = "CALIBRATOR" And fc.Field = "CALIBRATORCODE" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "cboModule" Then
                                    If fc.Table = "CALMODULE" And fc.Field = "CALMODULECODE" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "cboSignStatus" And ctrlIC.Controls(i).Visible Then
                                    If fc.Table = "ResultFilterView" And fc.Field = "cboSignStatus" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "chkApproved" Then
                                    If fc.Table = "ResultFilterView" And fc.Field = "chkApproved" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "chkAsFound" Then
                                    If fc.Table = "ResultFilterView" And fc.Field = "chkAsFound" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "chkAsLeft" Then
                                    If fc.Table = "ResultFilterView" And fc.Field = "chkAsLeft" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "chkSearchCalHistory" Then
                                    If fc.Table = "ResultFilterView" And fc.Field = "chkSearchCalHistory" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                End If
                            End If

                            If ctrlIC.Name = "CalProcedure" Then
                                If ctrlIC.Controls(i).Name = "txtRejectIfErr" Then
                                    If fc.Table = "CALPROCEDURE" And fc.Field = "REJECTIFRELATIVEERROR" Then
                                        idtctrl.BxSetData(fc.Value)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "txtAdjustIfErr" Then
                                    ' The stored value is parsed with away-from-zero rounding,
                                    ' converted to Double and multiplied by 100. A stored 0.05 is
                                    ' therefore shown as 5.
                                    If fc.Table = "CALPROCEDURE" And fc.Field = "ADJUSTIFERROR" Then
                                        'FixUrs2504
                                        idtctrl.BxSetData(Convert.ToDouble(New ValtaRa.Value(fc.Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding)) * 100)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "txtDontAdjustIfErr" Then
                                    If fc.Table = "CALPROCEDURE" And fc.Field = "DONTADJUSTIFERROR" Then
                                        'FixUrs2504
                                        idtctrl.BxSetData(Convert.ToDouble(New ValtaRa.Value(fc.Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding)) * 100)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "txtAdjustToError" Then
                                    If fc.Table = "CALPROCEDURE" And fc.Field = "ADJUSTTOERROR" Then
                                        'FixUrs2504
                                        idtctrl.BxSetData(Convert.ToDouble(New ValtaRa.Value(fc.Value.ToString, ValtaRa.Value.UseAwayFromZeroRounding)) * 100)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "chkResultNotePassed" Then
                                    ' All three result-note checkboxes read the same
                                    ' REQUIRERESULTNOTE criterion as a set of flag bits. For
                                    ' example, a value with the Passed and Skipped bits set ticks
                                    ' those two boxes and leaves Failed clear.
                                    If fc.Table = "CALPROCEDURE" And fc.Field = "REQUIRERESULTNOTE" Then
                                        'FixIDT05
                                        Dim requireResultNoteInt As ValtaRa.Constants.RequireResultNote = CInt(fc.Value)
                                        idtctrl.BxSetData((requireResultNoteInt And ValtaRa.Constants.RequireResultNote.Passed) = ValtaRa.Constants.RequireResultNote.Passed)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "chkResultNoteFailed" Then
                                    If fc.Table = "CALPROCEDURE" And fc.Field = "REQUIRERESULTNOTE" Then
                                        'FixIDT05
                                        Dim requireResultNoteInt As ValtaRa.Constants.RequireResultNote = CInt(fc.Value)
                                        idtctrl.BxSetData((requireResultNoteInt And ValtaRa.Constants.RequireResultNote.Failed) = ValtaRa.Constants.RequireResultNote.Failed)
                                    End If

                                ElseIf ctrlIC.Controls(i).Name = "chkResultNoteSkipped" Then
                                    If fc.Table = "CALPROCEDURE" And fc.Field = "REQUIRERESULTNOTE" Then
                                        'FixIDT05
                                        Dim requireResultNoteInt As ValtaRa.Constants.RequireResultNote = CInt(fc.Value)
                                        idtctrl.BxSetData((requireResultNoteInt And ValtaRa.Constants.RequireResultNote.Skipped) = ValtaRa.Constants.RequireResultNote.Skipped)
                                    End If

                                End If
                            End If

                        ElseIf TypeOf ctrlIC.Controls(i) Is DtViewBase Then
                            For Each c As Control In ctrlIC.Controls(i).Controls
                                If TypeOf c Is IDtControl Then
                                    idtctrl = DirectCast(c, IDtControl)
                                    If idtctrl.BxTableId = fc.Table AndAlso idtctrl.BxFieldId = fc.Field Then
                                        idtctrl.BxSetData(fc.Value)

                                    End If
                                End If
                            Next
                        End If
                    Catch
                    End Try
                Next 'For i...
            Next
        Next
    End Sub

    '############################################################################
    ' Description : this function is only used in LC2 and later, only admins create filters
    ' Parameters  : sqlQuery  SQL command
    '               
    ' Return      : Nothing
    ' Note        : ---
    '############################################################################
    Private Sub SetFilterQuery(ByVal sqlQuery As String)
        ' Shows stored SQL in the editor and applies it. It splits the SQL at the third occurrence
        ' of "WHERE" (the fourth for devices). Each search starts six characters after the
        ' previous hit, and the search is case-sensitive.
        butSQLEditor.Visible = False
        If FilterView1.Filter1.IsFilterSQLEditorAllowed Then
            butCloseEditor.Visible = True
        End If
        txtSQLQuery.Visible = True

        Dim index As Integer

        ' If fewer occurrences exist, the index ends at -1, so the whole SQL is shown and nothing
        ' is hidden.
        If sqlQuery IsNot Nothing Then
            index = sqlQuery.IndexOf("WHERE", 0)
            If index <> -1 Then index = sqlQuery.IndexOf("WHERE", index + 6)
            If index <> -1 Then index = sqlQuery.IndexOf("WHERE", index + 6)
            If Not _isPos AndAlso index <> -1 Then
                index = sqlQuery.IndexOf("WHERE", index + 6)
            End If
        End If
        If sqlQuery IsNot Nothing AndAlso index <> -1 Then
            ' For example, a position query with three WHEREs hides everything before the third
            ' one and shows that WHERE clause onward.
            _sqlQueryHidden = sqlQuery.Substring(0, index)
            _sqlQueryShown = sqlQuery.Substring(index, sqlQuery.Length - index)
        Else
            _sqlQueryHidden = Nothing
            _sqlQueryShown = sqlQuery
        End If
        txtSQLQuery.Text = _sqlQueryShown

        ' Applies the hidden part plus the editor text, which is the whole SQL again.
        QueryToExecute(_isPos).useSavedSQLQuery(_sqlQueryHidden & txtSQLQuery.Text)
        ' This runs after TextChanged had enabled the button. Closing the editor is then possible
        ' only after Clear, or after an edit leaves the text equal to _sqlQueryShown again.
        butCloseEditor.Enabled = False
    End Sub

    ''' <summary>
    ''' Resets every criteria control that holds a non-empty value. chkSearchCalHistory is set to
    ''' True instead of being cleared, and nested DtViewBase children are cleared too. Errors on one
    ''' control are swallowed.
    ''' </summary>
    Private Sub ClearControls()
        For Each ctrlIC As Control In panContainer.Controls
            Dim idtctrl As IDtControl = Nothing
            For i As Integer = 0 To ctrlIC.Controls.Count - 1
                Try
                    If TypeOf ctrlIC.Controls(i) Is IDtControl Then
                        idtctrl = DirectCast(ctrlIC.Controls(i), IDtControl)
                        If idtctrl.BxGetData IsNot Nothing AndAlso idtctrl.BxGetData.ToString <> "" Then
                            If ctrlIC.Controls(i).Name = "chkSearchCalHistory" Then
                                idtctrl.BxSetData(True)
                            Else
                                idtctrl.BxClear()
                            End If
                        End If
                    ElseIf TypeOf ctrlIC.Controls(i) Is DtViewBase Then
                        For Each c As Control In ctrlIC.Controls(i).Controls
                            If TypeOf c Is IDtControl Then
                                idtctrl = DirectCast(c, IDtControl)
                                If idtctrl.BxGetData IsNot Nothing AndAlso idtctrl.BxGetData.ToString <> "" Then
                                    idtctrl.BxClear()
                                End If
                            End If
                        Next
                    End If
                Catch
                End Try
            Next
        Next
        ' Writes the default WHERE text for the target. butApply_Click treats this exact text as
        ' "no query".
        If FilterView1.Filter1.isPos Then
            txtSQLQuery.Text = "WHERE POSITION.POSCODE <> 0 "
        Else
            txtSQLQuery.Text = "WHERE DEVICE.DEVCODE <> 0 "
        End If

        'hide sql
        _sqlQueryHidden = Nothing
    End Sub

    '############################################################################
    ' Description : used in LC2 and later
    ' Parameters  : Sender     : 
    '               e          :
    '               
    ' Return      : Nothing
    ' Note        : ---
    '############################################################################
    Private Sub butSQLEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butSQLEditor.Click

        ' Opens the editor with SQL generated from the current criteria. It splits it like
        ' SetFilterQuery, but without the -1 checks, so it expects at least three WHERE keywords
        ' (four for devices) in GetSQLQuery's output.
        butSQLEditor.Visible = False
        butCloseEditor.Visible = True
        txtSQLQuery.Visible = True
        butCloseEditor.Enabled = True

        Dim sqlQuery As String = GetSQLQuery()

        Dim index As Integer
        index = sqlQuery.IndexOf("WHERE", 0)
        index = sqlQuery.IndexOf("WHERE", index + 6)
        index = sqlQuery.IndexOf("WHERE", index + 6)
        If Not _isPos Then
            index = sqlQuery.IndexOf("WHERE", index + 6)
        End If
        _sqlQueryHidden = sqlQuery.Substring(0, index)
        _sqlQueryShown = sqlQuery.Substring(index, sqlQuery.Length - index)
        ' The text now equals _sqlQueryShown, so TextChanged enables the close button.
        txtSQLQuery.Text = _sqlQueryShown
    End Sub

    ''' <summary>
    ''' Returns False at the first control holding a meaningful value. chkSearchCalHistory counts
    ''' only when False (its cleared state is True), the result-note boxes count only when ticked,
    ''' and any other non-empty value counts.
    ''' </summary>
    Private Function IsNothingSelected() As Boolean

        For Each ctrlIC As Control In panContainer.Controls
            Dim idtctrl As IDtControl = Nothing
            For i As Integer = 0 To ctrlIC.Controls.Count - 1
                Try
                    ' Edit: do this inside controls too
                    If TypeOf ctrlIC.Controls(i) Is IDtControl Then
                        idtctrl = DirectCast(ctrlIC.Controls(i), IDtControl)
                        If idtctrl.BxGetData IsNot Nothing AndAlso idtctrl.BxGetData.ToString <> "" Then

                            If ctrlIC.Controls(i).Name = "chkSearchCalHistory" Then
                                If CBool(idtctrl.BxGetData) = False Then
                                    Return False
                                End If
                            ElseIf ctrlIC.Controls(i).Name = "chkResultNotePassed" _
                            Or ctrlIC.Controls(i).Name = "chkResultNoteFailed" _
                            Or ctrlIC.Controls(i).Name = "chkResultNoteSkipped" Then
                                If CBool(idtctrl.BxGetData) Then
                                    Return False
                                End If
                            Else
                                Return False
                            End If

                        End If
                    ElseIf TypeOf ctrlIC.Controls(i) Is DtViewBase AndAlso ctrlIC.Controls(i).Visible Then
                        For Each c As Control In ctrlIC.Controls(i).Controls
                            If TypeOf c Is IDtControl Then
                                idtctrl = DirectCast(c, IDtControl)
                                If idtctrl.BxGetData IsNot Nothing AndAlso idtctrl.BxGetData.ToString <> "" Then
                                    Return False
                                End If
                            End If
                        Next
                    End If
                Catch
                End Try
            Next
        Next
        ' Example: right after ClearControls only chkSearchCalHistory holds a value, and it is
        ' True, so the result is True.
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Back to criteria mode. The editor text is kept, but butApply_Click ignores it while the
    ''' editor is hidden.
    ''' </summary>
    Private Sub butCloseEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCloseEditor.Click
        butSQLEditor.Visible = True
        butCloseEditor.Visible = False
        txtSQLQuery.Visible = False
    End Sub

    ''' <summary>
    ''' Cancels every close while an edit is open, including closes from Apply, EndFiltering, Cancel
    ''' and the window's close box.
    ''' </summary>
    Private Sub frmFilter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _bEdit Then
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Puts the target view's text in front of the form title. Shown is raised only on the first
    ''' display, so the prefix is added once.
    ''' </summary>
    Private Sub frmFilter_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'set title
        If _isPos Then
            Me.Text = m_posView.Text & " " & Me.Text
        Else
            Me.Text = m_devView.Text & " " & Me.Text
        End If
    End Sub

    ''' <summary>
    ''' Restores state on each reshow. The saved filter is reloaded first, then overridden by the
    ''' criteria or SQL last applied. If neither was applied, the panels are cleared.
    ''' </summary>
    Private Sub frmFilter_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            If _selectedFilter IsNot Nothing Then
                FilterView1.cboFilterName.SelectedItem = _selectedFilter
                FilterChanged()
            End If
            If _currentFilterCriterias IsNot Nothing Then
                ClearControls()
                SetFilterCriterias(_currentFilterCriterias)
            ElseIf CurrentFilterQuery IsNot Nothing Then
                SetFilterQuery(CurrentFilterQuery)
            ElseIf CurrentFilterQuery Is Nothing Then
                ClearControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing the editor is allowed only while the text equals the part last generated or loaded.
    ''' </summary>
    Private Sub txtSQLQuery_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSQLQuery.TextChanged
        If txtSQLQuery.Text <> _sqlQueryShown Then
            butCloseEditor.Enabled = False
        Else
            butCloseEditor.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Closes without clearing anything, so the last applied criteria or SQL come back on the next
    ''' showing.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empty.
    ''' </summary>
    Public Overridable Sub AfterTransactionProcessing() Implements ValleRo.IEditable.AfterTransactionProcessing

    End Sub

End Class
End Namespace
