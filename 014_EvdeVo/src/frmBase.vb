' A base Windows form for printing and designing reports: the user drops tree nodes onto a list,
' picks a saved layout, and prints, previews or edits it. Drops go through BxAddObjects and
' BxAddObject, which fill the list and enable Print and Preview only when the layout services
' allow it. Most data and print work sits in Overridable members that throw
' NotImplementedException, so a derived form must override the ones its buttons reach. The export
' helpers build translated title and "Language File." entries once, cache them in four
' collections, and add them to LL again on each define event.
Imports ValleRo
Imports FenlaTec
Imports ValleRo.BxData
Imports ValleRo.RenleRo
Imports ValleRo.Helpers
Imports System.ComponentModel
Imports JalriZo
Imports NorleRen.Tree
Imports NorleRen
Imports combit.ListLabel20
Imports combit.ListLabel20.DataSources
Imports combit.ListLabel20.Constants
Imports System.IO
Imports TalbedexLang

Partial Public Class frmBase

	''' <summary>
	''' Service used for data lookups: repeats of a result, the report text links and the export
	''' layout settings. Every lookup passes _session along.
	''' </summary>
	Protected reportServices As IReportServices
    ''' <summary>
    ''' Layout service that decides the button states (design allowed, certificate printing allowed)
    ''' and deletes layouts. It is also handed to the rename dialog.
    ''' </summary>
    Public reportLayoutServices As ValleRo.IReportLayoutServices
	<CLSCompliant(False)> Protected _session As ValleRo.IDataConnection

	''' <summary>
	''' Event arguments kept only so the constructor can call LL_DefineLanguageVariables directly,
	''' outside a real DefineVariables event.
	''' </summary>
	Dim _defineElements As New DefineElementsEventArgs(0, False, 0, False, False)
	''' <summary>
	''' Report-variable-to-language-path links, loaded once in the constructor. GetTextFromVariable
	''' scans them on every lookup.
	''' </summary>
	Private _reportTextlinkArr As ArrayList
    ''' <summary>
    ''' Passed to GetRepeatsByEvent when a dropped result is expanded into its repeats.
    ''' </summary>
    Protected ShowUtcOffset As Boolean
    'definition of variables and Fields for export
    Friend _TitleFieldCollection As New FieldCollection(LL)
    Friend _LanguageFieldCollection As New FieldCollection(LL)
    Friend _TitleVariableCollection As New VariableCollection(LL)
    Friend _LanguageVariableCollection As New VariableCollection(LL)

    ''' <summary>
    ''' Me.New() must run first, so that the controls exist before their Enabled, Visible and Top
    ''' values are set here. The closed handler is optional; a Nothing handler is simply not
    ''' attached.
    ''' </summary>
    Public Sub New(ByVal session As IDataConnection, ByVal reportServices As IReportServices, ByVal reportLayoutServices As ValleRo.IReportLayoutServices, ByVal closedEventHandler As EventHandler, ByVal design As Boolean, ByVal showUTCOffset As Boolean)
        Me.New()
        _session = session
        Me.reportServices = reportServices
        Me.reportLayoutServices = reportLayoutServices
        Me.ShowUtcOffset = showUTCOffset
        If Not closedEventHandler Is Nothing Then AddHandler Me.Closed, closedEventHandler
        ' The four layout-editing buttons share one permission check. BxAddObjects later reads
        ' butDesign.Enabled as that permission when it decides whether Print and Preview can be
        ' used.
        butDesign.Enabled = Me.reportLayoutServices.IsLayoutDesignAllowed()
        butDelete.Enabled = Me.reportLayoutServices.IsLayoutDesignAllowed()
        butNew.Enabled = Me.reportLayoutServices.IsLayoutDesignAllowed()
        butRename.Enabled = Me.reportLayoutServices.IsLayoutDesignAllowed()
        'For Design Report Menu
        butDesign.Visible = design
        butDelete.Visible = design
        butNew.Visible = design
        butRename.Visible = design
        butHelp.Visible = design
        'For Print Report Menu
        butRemove.Visible = Not design
        ' In design mode the hidden Remove button leaves a gap, so the buttons and check boxes are
        ' stacked again in 26 px steps (18, 44, 70 … 200). The check boxes below them use 20 px
        ' steps (226, 246, 266, 286). Tab order follows the same top-to-bottom order.
        If design Then
            'Print Report Menu
            butPrint.Top = 18
            butPreview.Top = 44
            butDesign.Top = 70
            butDesign.TabIndex = 2
            butDelete.Top = 96
            butDelete.TabIndex = 3
            butNew.Top = 122
            butNew.TabIndex = 4
            butRename.Top = 148
            butRename.TabIndex = 5
            butHelp.Top = 174
            butHelp.TabIndex = 6
            butCancel.Top = 200
            butCancel.TabIndex = 7
            chkPrintHistory.Top = 226
            chkPrintHistory.TabIndex = 8
            chkRepeats.Top = 246
            chkRepeats.TabIndex = 9
            chkResults.Top = 266
            chkResults.TabIndex = 10
            chkAVGOnly.Top = 286
            chkAVGOnly.TabIndex = 11
        End If
        ' Must be loaded before any title lookup, because GetTextFromVariable walks this list
        ' without checking it for Nothing.
        Me._reportTextlinkArr = reportServices.GetReportTextLink(Me._session)
        Me.LL_DefineLanguageVariables(Me.LL, Me._defineElements)
        'definition of variables and Fields for export
        _TitleFieldCollection = Nothing
        _LanguageFieldCollection = Nothing
        _TitleVariableCollection = Nothing
        _LanguageVariableCollection = Nothing
    End Sub

    ''' <summary>
    ''' The resize handler is called once by hand so that the single column fills the list width
    ''' from the start, before any real Resize event.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BxObjectListView1_Resize(BxObjectListView1, New EventArgs())
    End Sub

#Region "Get BxDAO data object"
    ''' <summary>
    ''' Data hooks for derived forms. Each throws NotImplementedException here, so a subclass must
    ''' override every hook its own PrintObjects or Design path calls.
    ''' </summary>
    Public Overridable Sub GetLabelData(ByVal Joint As JointObj, ByVal repeatCode As Integer, ByVal dummy As Boolean, ByVal pos As Boolean)
        Throw New NotImplementedException
    End Sub

    Public Overridable Function GetCertificateResults(ByVal carrierItem As FenlaTec.List.CarrierItem) As ValleRo.BxData.RecordObj()
        Throw New NotImplementedException
    End Function

    Public Overridable Function GetCertificateRegularGraphData(ByVal carrierItem As FenlaTec.List.CarrierItem) As ValleRo.BxData.RecordObj()
        Throw New NotImplementedException
    End Function

    Public Overridable Function GetSignatures(ByVal EventCode As Integer, ByVal dummy As Boolean) As ValleRo.BxData.RecordObj()
        Throw New NotImplementedException
    End Function

    Public Overridable Function GetDummyCertificateResults(ByVal carrierItem As FenlaTec.List.CarrierItem) As ValleRo.BxData.RecordObj()
        Throw New NotImplementedException
    End Function

    Public Overridable Sub GetCertificateVariables(ByVal carrierItem As FenlaTec.List.CarrierItem, ByVal dummy As Boolean)
        Throw New NotImplementedException
    End Sub

    Public Overridable Sub GetReportVariables(ByVal Joint As BxData.JointObj, ByVal repeatObj As RenleRo.Result, ByVal testPointCode As Integer, ByVal nominalTestPointCode As Integer, ByVal dummy As Boolean, ByVal pos As Boolean)
        Throw New NotImplementedException
    End Sub

    Public Overridable Sub GetHistoryTrendVariables(ByVal Joint As BxData.JointObj, ByVal repeatObj As RenleRo.Result, ByVal testPointCode As Integer, ByVal dummy As Boolean, ByVal pos As Boolean)
        Throw New NotImplementedException
    End Sub

    Public Overridable Function GetEventClass(ByVal eventcode As Integer) As Integer
        Throw New NotImplementedException
    End Function
#End Region

    ''' <summary>
    ''' Reached from both the Print (False) and Preview (True) buttons. A derived form must override
    ''' it, or both buttons throw.
    ''' </summary>
    Public Overridable Sub PrintObjects(ByVal preview As Boolean)
        Throw New NotImplementedException
    End Sub

    Public Overridable Sub Design(ByVal bNew As Boolean, Optional ByVal LayoutName As String = "", Optional ByVal LayoutDescription As String = "")
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' Runs the new-layout dialog with "&lt;None&gt;" placed at index 0 in front of the existing
    ''' layouts. A failure while adding the list is swallowed, which leaves only "&lt;None&gt;" and
    ''' no selection. The dialog is shown again only after an Abort, meaning the name held an
    ''' invalid character.
    ''' </summary>
    Public Sub NewLayout(ByVal reportType As ReportTypes, ByVal reportLayoutList() As ReportItem, ByVal sExtension As String)
        Dim frmNewLayout As New frmNewLayout(reportType)
        frmNewLayout.setFileExtention = sExtension
        frmNewLayout.CboLayout.Items.Add("<None>")
        Try
            frmNewLayout.CboLayout.Items.AddRange(reportLayoutList)
            If frmNewLayout.CboLayout.Items.Count > 0 Then frmNewLayout.CboLayout.SelectedIndex = 0
        Catch
        End Try

        frmNewLayout.TopMost = False
        Dim bExit As Boolean = False
        Dim frmNewLayoutRet As DialogResult
        While Not bExit
            frmNewLayoutRet = frmNewLayout.ShowDialog(Me)
            If frmNewLayoutRet = DialogResult.Cancel Then
                bExit = True
            ElseIf frmNewLayoutRet = DialogResult.Abort Then
                Dim sMessage As String = LangMan.GetDialogText("invalid_character_error", "The field '%1' contains an invalid character!", frmNewLayout.Label1.Text)
                MessageBox.Show(sMessage, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frmNewLayout.txtNewLayout.Select()
            Else
                ' The offset of one undoes the "<None>" entry. Picking "<None>" (index 0) gives -1
                ' here, which clears this form's selection, and dialog index 3 maps back to layout
                ' index 2.
                CboLayout.SelectedIndex = frmNewLayout.CboLayout.SelectedIndex - 1
                If frmNewLayout.txtNewLayout.Text <> "" Then
                    ' The extension is appended only when the last four characters differ,
                    ' ignoring case. With ".lst", "Cert" becomes "Cert.lst", while "Cert.LST"
                    ' stays as it is.
                    If StrComp(Strings.Right(frmNewLayout.txtNewLayout.Text, 4), sExtension, CompareMethod.Text) <> 0 Then
                        frmNewLayout.txtNewLayout.Text = frmNewLayout.txtNewLayout.Text & sExtension
                    End If
                    'Design layout
                    Design(True, frmNewLayout.txtNewLayout.Text, frmNewLayout.txtNewDesc.Text)
                End If
                ' Runs whether or not a name was entered, so after the dialog the first layout is
                ' selected again.
                If CboLayout.Items.Count > 0 Then CboLayout.SelectedIndex = 0
                bExit = True
            End If
        End While
        frmNewLayout.Dispose()
    End Sub

    Public Overridable Sub NewLayout()
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' Returns True only when a layout was selected and the user confirmed with Yes. The default
    ''' button is No (Button2), so pressing Enter cancels. The caller can use the result to decide
    ''' whether to refresh the layout list.
    ''' </summary>
    Public Function DisplayDeleteLayoutDlg() As Boolean
        If CboLayout.Items.Count > 0 AndAlso Not CboLayout.SelectedItem Is Nothing Then
            Dim warning As String = LangMan.GetDialogText("print_error_delete", "Are you sure you want to delete this report?")
            Dim heading As String = LangMan.GetDialogText("print_error_delete2", "Delete")
            If MessageBox.Show(warning, heading & " " & CboLayout.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                reportLayoutServices.DeleteReport(CType(CboLayout.SelectedItem, ReportItem))
                Return True
            End If
        End If
        Return False
    End Function

    Public Overridable Sub DeleteLayout()
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' Does nothing when the combo is empty. Retry (invalid name) and Abort (invalid character,
    ''' after a warning) show the dialog again with focus on the name box. Any other result ends the
    ''' loop and disposes the dialog.
    ''' </summary>
    Public Sub RenameLayout(ByVal reportType As ReportTypes, ByVal reportLayoutList() As ReportItem, ByVal sExtension As String)
        If CboLayout.Items.Count > 0 Then
            Dim frmRenameLayout As New frmRenameLayout(reportLayoutServices, CType(CboLayout.SelectedItem, ReportItem), reportLayoutList, reportType)
            frmRenameLayout.setFileExtention = sExtension

            frmRenameLayout.TopMost = False
            Dim bExit As Boolean = False
            Dim frmRenameLayoutRet As DialogResult
            While Not bExit
                frmRenameLayoutRet = frmRenameLayout.ShowDialog(Me)
                If frmRenameLayoutRet = DialogResult.Retry Then
                    bExit = False
                    frmRenameLayout.txtRenameLayout.Select()
                ElseIf frmRenameLayoutRet = DialogResult.Abort Then
                    Dim sMessage As String = LangMan.GetDialogText("invalid_character_error", "The field '%1' contains an invalid character!", frmRenameLayout.LblLayoutName.Text)
                    MessageBox.Show(sMessage, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bExit = False
                    frmRenameLayout.txtRenameLayout.Select()
                Else
                    bExit = True
                End If
            End While
            frmRenameLayout.Dispose()
        End If

    End Sub

    Public Overridable Sub RenameLayout()
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' Replaces the whole list and selects the first layout. Through CboLayout_SelectedIndexChanged
    ''' this also updates the description box.
    ''' </summary>
    Public Sub RefreshLayoutNameList(ByVal reportLayoutList() As ReportItem)
        CboLayout.Items.Clear()
        CboLayout.Items.AddRange(reportLayoutList)
        If CboLayout.Items.Count > 0 Then CboLayout.SelectedIndex = 0
    End Sub

#Region "List Propperties & Events"
    Public Overridable Property ImageList() As System.Windows.Forms.ImageList
        Get
            'make shure, that the BxListObject is at leat the base class of List
            Return BxObjectListView1.SmallImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            BxObjectListView1.SmallImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' Plant nodes and the root folder are counted by positions through the layout service, with ""
    ''' standing for the whole tree. Other nodes count their own objects with GetNodeCount(False).
    ''' Above 100 the user must confirm first, so 101 asks and 100 goes straight to BxAddObjects.
    ''' </summary>
    Private Sub BxObjectListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles BxObjectListView1.DragDrop
        Me.Cursor = Cursors.WaitCursor
        Dim EventCarrierNode As CarrierNode
        ' DragEnter allows Copy only when a CarrierNode is present in the data, so a drop reaching
        ' this handler is expected to carry one.
        EventCarrierNode = DirectCast(e.Data.GetData(GetType(CarrierNode)), CarrierNode)
        Dim totalobjectCount As Integer = 0
        Dim printMessage As String
        If (TypeOf EventCarrierNode.RenleRo Is PlantItem) Or (TypeOf EventCarrierNode.RenleRo Is RootFolder) Then

            If (TypeOf EventCarrierNode.RenleRo Is PlantItem) Then
                totalobjectCount = reportLayoutServices.GetUnderlyingPosition(DirectCast(EventCarrierNode.RenleRo, PlantItem).Path)
            Else
                totalobjectCount = reportLayoutServices.GetUnderlyingPosition("")
            End If
            If totalobjectCount > 100 Then
                printMessage = LangMan.GetDialogText("print_error_poscount", "This Plant node contains %1 positions and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(totalobjectCount))
                If (MessageBox.Show(printMessage, Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes) Then
                    Me.BxAddObjects(EventCarrierNode)
                End If
            Else
                Me.BxAddObjects(EventCarrierNode)
            End If
        Else
            totalobjectCount = EventCarrierNode.GetNodeCount(False)
            If totalobjectCount > 100 Then
                printMessage = LangMan.GetDialogText("print_error_objcount", "This node contains %1 objects and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(totalobjectCount))
                If (MessageBox.Show(printMessage, Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes) Then
                    Me.BxAddObjects(EventCarrierNode)
                End If
            Else
                Me.BxAddObjects(EventCarrierNode)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Remembers the item count, then lets the carrier node drive BxAddObject as a callback,
    ''' together with the Result type and True. If the count has not grown, the user is told that
    ''' the selection held no valid results.
    ''' </summary>
    Public Overridable Sub BxAddObjects(ByVal carrierNode As CarrierNode)
        Try

            Me.Visible = True
            Dim iPosCount As Integer = BxObjectListView1.Items.Count
            BxObjectListView1.SuspendLayout()
            carrierNode.BxHandleNodesByDelegate(GetType(RenleRo.Result), AddressOf BxAddObject, True)
            Me.Cursor = Cursors.Default
            BxObjectListView1.Cursor = Cursors.Default
            BxObjectListView1.ResumeLayout()
            If BxObjectListView1.Items.Count = iPosCount Then
                Dim sMessage As String = LangMan.GetDialogText("print_error_selected", "Selected object(s) contains no valid results!")
                MessageBox.Show(BxObjectListView1, sMessage, Text.ToString())
            End If

            ' Print and Preview need all four of these: a non-empty list, design permission (shown
            ' by butDesign.Enabled), a selected layout, and certificate printing allowed.
            If (BxObjectListView1.Items.Count = 0) Or Not butDesign.Enabled Then
                butPrint.Enabled = False
                butPreview.Enabled = False
            Else
                If Not CboLayout.SelectedItem Is Nothing Then
                    butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
                    butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
                Else
                    butPrint.Enabled = False
                    butPreview.Enabled = False
                End If
            End If
        Catch
            Me.Cursor = Cursors.Default
            BxObjectListView1.Cursor = Cursors.Default
            BxObjectListView1.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Results are added only when valid, and then as their repeats from GetRepeatsByEvent rather
    ''' than as the result itself. An invalid result is skipped without any message. Positions,
    ''' devices and their function objects are added directly. An object already in the list raises
    ''' BxObjectExistsExeption, which is shown as information.
    ''' </summary>
    Protected Overridable Sub BxAddObject(ByVal bxTreeObj As Base)

        If TypeOf bxTreeObj Is Result Then
            Try
                If DirectCast(bxTreeObj, Result).IsValid Then
                    'If Result is valid filter for PrintHistory
                    Dim selectedRepeats() As Result = reportServices.GetRepeatsByEvent(_session, DirectCast(bxTreeObj, Result), Me.ShowUtcOffset)
                    ' If one repeat fails to be added, the exception leaves this loop, so the
                    ' remaining repeats of that result are not added.
                    For Each repeat As Base In selectedRepeats
                        Me.BxObjectListView1.BxAddObject(repeat)
                    Next

                End If
            Catch RenleRoEx As FenlaTec.BxObjectExistsExeption
                Me.Cursor = Cursors.Default
                MessageBox.Show(BxObjectListView1, RenleRoEx.Message, Text.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch NotVaildEx As BxErrorMessageException
                Me.Cursor = Cursors.Default
                MessageBox.Show(BxObjectListView1, NotVaildEx.Message, Text.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        ElseIf TypeOf bxTreeObj Is RenleRo.Pos Then
            Try
                BxObjectListView1.BxAddObject(bxTreeObj)
            Catch RenleRoEx As FenlaTec.BxObjectExistsExeption
                Me.Cursor = Cursors.Default
                MessageBox.Show(BxObjectListView1, RenleRoEx.Message, Text.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        ElseIf TypeOf bxTreeObj Is Dev Then
            Try
                BxObjectListView1.BxAddObject(bxTreeObj)
            Catch RenleRoEx As FenlaTec.BxObjectExistsExeption
                Me.Cursor = Cursors.Default
                MessageBox.Show(BxObjectListView1, RenleRoEx.Message, Text.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        ElseIf TypeOf bxTreeObj Is RenleRo.DevFunc Or TypeOf bxTreeObj Is RenleRo.PosFunc Then

            Try
                BxObjectListView1.BxAddObject(bxTreeObj)
            Catch RenleRoEx As FenlaTec.BxObjectExistsExeption
                Me.Cursor = Cursors.Default
                MessageBox.Show(BxObjectListView1, RenleRoEx.Message, Text.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        Else
            ' Any other node type ends the callback with an exception. The catch in BxAddObjects
            ' absorbs it.
            Me.Cursor = Cursors.Default
            Throw New NotImplementedException

        End If
    End Sub

    Private Sub BxObjectListView1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles BxObjectListView1.Resize
        ' The list shows one column, stretched to the inner width so that no horizontal scroll bar
        ' appears.
        ColumnHeader1.Width = DirectCast(sender, FenlaTec.List.BxObjectListView).ClientSize.Width

    End Sub

    Private Sub BxObjectListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles BxObjectListView1.DragEnter
        If e.Data.GetDataPresent(GetType(CarrierNode)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
        BxObjectListView1.Cursor = Cursors.Default
    End Sub

    Private Sub butPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPrint.Click
        Me.PrintObjects(False)
    End Sub

    Private Sub butDesign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDesign.Click
        Design(False)
    End Sub

    Private Sub butNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNew.Click
        NewLayout()
    End Sub

    Private Sub butDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDelete.Click
        DeleteLayout()
    End Sub

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Close()
    End Sub

    Private Sub butRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butRename.Click
        RenameLayout()
    End Sub

    ''' <summary>
    ''' While items are present, the cursor shows No when the dragged object's runtime type differs
    ''' from the first list item's object type. For example, a position dragged over a list of
    ''' devices shows No. Only the cursor changes; the drop effect set in DragEnter stays.
    ''' </summary>
    Private Sub BxObjectListView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles BxObjectListView1.DragOver
        If (BxObjectListView1.Items.Count > 0) Then
            Dim CarrierNode As CarrierNode
            CarrierNode = DirectCast(e.Data.GetData(GetType(CarrierNode)), CarrierNode)
            If Not CarrierNode Is Nothing AndAlso CarrierNode.RenleRo.GetType Is DirectCast(BxObjectListView1.Items(0), FenlaTec.List.CarrierItem).RenleRo.GetType Then
                BxObjectListView1.Cursor = Cursors.Default
            Else
                BxObjectListView1.Cursor = Cursors.No
            End If
        End If
        ' An empty list can never be printed, so both print buttons are switched off during any
        ' drag over it.
        If (BxObjectListView1.Items.Count = 0) Then
            butPrint.Enabled = False
            butPreview.Enabled = False
        End If
    End Sub
    Protected Overridable Sub BxObjectListView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BxObjectListView1.DragLeave

    End Sub

    Private Sub butPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPreview.Click
        Me.PrintObjects(True)

    End Sub

    Protected Overridable Sub BxObjectListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BxObjectListView1.SelectedIndexChanged

    End Sub

    Protected Overridable Sub BxObjectListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BxObjectListView1.Click

    End Sub

    Protected Overridable Sub BxObjectListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BxObjectListView1.MouseUp

    End Sub

    Private Sub butRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butRemove.Click
        Dim item As ListViewItem
        For Each item In Me.BxObjectListView1.SelectedItems
            item.Remove()
        Next

    End Sub

    ''' <summary>
    ''' When the selection becomes Nothing, the old description text is kept.
    ''' </summary>
    Private Sub CboLayout_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs) Handles CboLayout.SelectedIndexChanged
        If Not CboLayout.SelectedItem Is Nothing Then
            Me.txtDescription.Text = DirectCast(CboLayout.SelectedItem, ReportItem).Description
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Remoting lease: 16 minutes of initial life, 5 minutes of renewal on each call, and a
    ''' 120-second wait for sponsors. The values are set only in the Initial state, because a .NET
    ''' lease can be changed only before it becomes active.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Dim lease As System.Runtime.Remoting.Lifetime.ILease = CType(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)
        If lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
            lease.InitialLeaseTime = TimeSpan.FromMinutes(16)
            lease.SponsorshipTimeout = TimeSpan.FromSeconds(120)
            lease.RenewOnCallTime = TimeSpan.FromMinutes(5)
        End If
        Return lease
    End Function

    Private Sub butHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butHelp.Click
        Dim par As New System.Windows.Forms.Control
        ' Opens the help file whose path GenerateReportVariablesFilePath builds from the
        ' application's startup folder. A new, unshown control serves as the parent.
        Help.ShowHelp(par, GenerateReportVariablesFilePath(Application.StartupPath))
    End Sub

    ''' <summary>
    ''' Print history and repeats exclude each other. Checking one unchecks the other, which fires
    ''' that box's handler, and both handlers end in the same state. AVG-only is available only
    ''' while one of the two is checked, and it is also cleared when it gets disabled.
    ''' </summary>
    Private Sub chkPrintHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintHistory.CheckedChanged
        If chkPrintHistory.Checked Then
            chkRepeats.Checked = False
        End If

        If chkPrintHistory.Checked Or chkRepeats.Checked Then
            chkAVGOnly.Enabled = True
        Else
            chkAVGOnly.Enabled = False
            chkAVGOnly.Checked = False
        End If
    End Sub

    Private Sub chkRepeats_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepeats.CheckedChanged
        If chkRepeats.Checked Then
            chkPrintHistory.Checked = False
        End If

        If chkPrintHistory.Checked Or chkRepeats.Checked Then
            chkAVGOnly.Enabled = True
        Else
            chkAVGOnly.Enabled = False
            chkAVGOnly.Checked = False
        End If

    End Sub

#Region "Functions for the export"

    ''' <summary>
    ''' Keeps every variable name but blanks every value. The names are copied, the collection is
    ''' cleared, and the names are added back with "". If re-adding throws, it is tried once more
    ''' after 20 ms. A second failure goes to the caller, possibly with some names already added
    ''' again.
    ''' </summary>
    Friend Sub ClearVariables()
        Dim copyVars As New combit.ListLabel20.VariableCollection(Me.LL)
        Dim var As combit.ListLabel20.Variable
        For Each var In Me.LL.Variables
            copyVars.Add(var.Name, "")
        Next
        Me.LL.Variables.Clear()
        Try
            For Each var In copyVars
                Me.LL.Variables.Add(var.Name, "")
            Next
        Catch ex As Exception
            System.Threading.Thread.Sleep(20)
            For Each var In copyVars
                Me.LL.Variables.Add(var.Name, "")
            Next
        End Try
    End Sub

    ''' <summary>
    ''' The same blanking as ClearVariables, but for LL.Fields. It has the same single retry after
    ''' 20 ms.
    ''' </summary>
    Friend Sub ClearFields()
        Dim copyVars As New combit.ListLabel20.FieldCollection(Me.LL)
        Dim var As combit.ListLabel20.Field
        For Each var In Me.LL.Fields
            copyVars.Add(var.Name, "")
        Next
        Me.LL.Fields.Clear()
        Try
            For Each var In copyVars
                Me.LL.Fields.Add(var.Name, "")
            Next
        Catch ex As Exception
            System.Threading.Thread.Sleep(20)
            For Each var In copyVars
                Me.LL.Fields.Add(var.Name, "")
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Only the first row is read. A missing reader, no rows, a set REMOVED flag, or any exception
    ''' during the read all leave useExportSettings False. In the exception case, values read before
    ''' the failure stay in the returned object. The reader is closed in Finally on every path.
    ''' </summary>
    Friend Function GetExportLayoutSettings(ByVal ReportType As ValleRo.ReportTypes) As ExportLayoutSettings
        Dim sett As New ExportLayoutSettings
        Dim dr As IDataReader = Nothing
        Try
            dr = reportServices.GetExportLayoutSettings(_session, ReportType)
            If Not dr Is Nothing AndAlso dr.Read Then
                sett.variable1 = dr("VARIABLE1").ToString
                sett.variable2 = dr("VARIABLE2").ToString
                sett.constant1 = dr("CONSTANT1").ToString
                sett.constant2 = dr("CONSTANT2").ToString
                sett.exportPath = dr("EXPORTPATH").ToString
                sett.exportType = dr("EXPORTTYPE").ToString
                sett.dateFormat = dr("DATEFORMAT").ToString
                sett.quietExport = CBool(dr("QUIETEXPORT"))
                sett.showDialog = CBool(dr("SHOWDIALOG"))
                sett.useExportSettings = Not CBool(dr("REMOVED"))
            Else
                sett.useExportSettings = False
            End If
            Return sett
        Catch
            sett.useExportSettings = False
            Return sett
        Finally
            If Not dr Is Nothing Then
                If Not dr.IsClosed Then dr.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the first invalid file-name character found, as a one-character string, or "" when
    ''' there is none. The check follows the order of Path.GetInvalidFileNameChars, not the order of
    ''' the characters in the name.
    ''' </summary>
    Friend Function ValidateFileName(ByVal fileName As String) As String

        Dim errorChar As String = ""
        Dim invalidFileNameChars() As Char = Path.GetInvalidFileNameChars()

        ' For each invalid character, check if the name contains it.
        For Each errorChar In invalidFileNameChars

            ' If the file name contains the invalid character...
            If (fileName.Contains(errorChar)) Then

                Return errorChar

            End If

        Next errorChar

        ' Return an empty string if no invalid characters were found.
        errorChar = ""
        Return errorChar

    End Function

    ''' <summary>
    ''' The same check as ValidateFileName, but with Path.GetInvalidPathChars. Path separators pass
    ''' here, even though ValidateFileName would reject them.
    ''' </summary>
    Friend Function ValidatePath(ByVal path As String) As String

        ' Create an empty string to hold the values of any invalid 
        ' characters found in the path name.
        Dim errorChar As String = ""
        ' Retrieve the array of invalid path characters.
        Dim invalidFileNameChars() As Char = System.IO.Path.GetInvalidPathChars()

        ' For each invalid character, check if the name contains it.
        For Each errorChar In invalidFileNameChars

            ' If the path contains the invalid character...
            If (path.Contains(errorChar)) Then

                Return errorChar

            End If

        Next errorChar

        ' Return an empty string if no invalid characters were found.
        errorChar = ""
        Return errorChar

    End Function

    ''' <summary>
    ''' Builds a numeric format with one fixed zero per decimal place. A resolution of 3 gives
    ''' "0.000", while 0 or any negative value gives "0." with no decimals.
    ''' </summary>
    Friend Function SetFormatStringByResolution(ByVal resolution As Integer) As String
        Dim formatString As String = "0."
        Dim i As Integer
        For i = 1 To resolution
            formatString += "0"
        Next i
        Return formatString
    End Function

    ''' <summary>
    ''' Strips only the first matching prefix, so the longer "Calibration." forms must be tested
    ''' before the plain "Calibration." check. For example,
    ''' "Calibration.Calibration_Points_in_Rows.X" becomes "X", not "Calibration_Points_in_Rows.X".
    ''' The rest is matched against the text links, trimmed and ignoring case. The result is the
    ''' linked language-file path, or Nothing when there is no link.
    ''' </summary>
    Private Function GetTextFromVariable(ByVal repVar As String) As String
        'repVar = ReportVar from BxData.RecordObj to lookup
        ' Retrieve Language File Reference entry from database table
        Dim oTextLink As ReportTextLinkObj
        ' Remove "Current." or "Calibration." from the begin of the current repVar
        ' to match the names in the Language File working memory
        If repVar.StartsWith("Current.") Then
            repVar = repVar.Remove(0, Len("Current."))
        ElseIf repVar.StartsWith("Calibration_Points.") Then
            repVar = repVar.Remove(0, Len("Calibration_Points."))
        ElseIf repVar.StartsWith("Calibration.Calibration_Points_in_Rows.") Then
            repVar = repVar.Remove(0, Len("Calibration.Calibration_Points_in_Rows."))
        ElseIf repVar.StartsWith("Calibration.Calibration_Points_in_Colums.") Then
            repVar = repVar.Remove(0, Len("Calibration.Calibration_Points_in_Colums."))
        ElseIf repVar.StartsWith("Calibration.") Then
            repVar = repVar.Remove(0, Len("Calibration."))
        End If
        For Each oTextLink In _reportTextlinkArr
            If String.Equals(repVar.Trim, oTextLink.ReportVariablePath.Trim, StringComparison.OrdinalIgnoreCase) Then
                Return oTextLink.LanguageFilePath
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' On the first call after a reset, each record's Table.Field is turned into an entry named
    ''' Table.Field_TITLE, holding the translated title. For example, Procedure and NAME give
    ''' "Procedure.NAME_TITLE". Records without a text link are skipped. Later calls ignore
    ''' recordArray and add the cached entries to LL.Fields again as text fields.
    ''' </summary>
    Friend Sub DefineTitleFields(ByVal recordArray() As ValleRo.BxData.RecordObj)
        Dim LanguageVariableTitle As String = ""
        Dim ObjTitleVar As String = ""
        If _TitleFieldCollection Is Nothing Then
            _TitleFieldCollection = New FieldCollection(LL)
            For Each record As ValleRo.BxData.RecordObj In recordArray
                ObjTitleVar = record.Table & "." & record.Field
                LanguageVariableTitle = Me.GetTextFromVariable(ObjTitleVar)
                If Not LanguageVariableTitle Is Nothing Then
                    _TitleFieldCollection.Add(ObjTitleVar & "_TITLE", LangMan.GetTextFromPath(LanguageVariableTitle.Trim()))
                End If
            Next
        End If

        If Not _TitleFieldCollection Is Nothing Then
            If _TitleFieldCollection.Count > 0 Then
                Dim varColl As Field
                For Each varColl In _TitleFieldCollection
                    Me.LL.Fields.Add(varColl.Name, varColl.Value.ToString, LlFieldType.Text)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' The variable counterpart of DefineTitleFields. It uses the same key scheme and caching, and
    ''' the entries go into LL.Variables.
    ''' </summary>
    Friend Sub DefineTitleVariables(ByVal recordArray() As ValleRo.BxData.RecordObj)
        Dim LanguageVariableTitle As String = ""
        Dim ObjTitleVar As String = ""
        If _TitleVariableCollection Is Nothing Then
            _TitleVariableCollection = New VariableCollection(LL)
            For Each record As ValleRo.BxData.RecordObj In recordArray
                ObjTitleVar = record.Table & "." & record.Field
                LanguageVariableTitle = Me.GetTextFromVariable(ObjTitleVar)
                If Not LanguageVariableTitle Is Nothing Then
                    _TitleVariableCollection.Add(ObjTitleVar & "_TITLE", LangMan.GetTextFromPath(LanguageVariableTitle.Trim()))
                End If
            Next
        End If

        If Not _TitleVariableCollection Is Nothing Then
            If _TitleVariableCollection.Count > 0 Then
                Dim varColl As Variable
                For Each varColl In _TitleVariableCollection
                    Me.LL.Variables.Add(varColl.Name, varColl.Value)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Flattens the language document into "Language File." variables and rebuilds only while the
    ''' cache is Nothing; every DefineVariables event then adds the cached entries to LL again.
    ''' Under each root, element j is a group. Its children (k) and grandchildren (l) give keys such
    ''' as "Language File.GROUP.Name" and "Language File.GROUP.Name.Child". Keys are created only
    ''' for nodes that have a "text" attribute. A failed add, such as a duplicate key, is ignored.
    ''' </summary>
    Friend Sub LL_DefineLanguageVariables(ByVal sender As Object, ByVal e As DefineElementsEventArgs) Handles LL.DefineVariables
        If _LanguageVariableCollection Is Nothing Then
            _LanguageVariableCollection = New VariableCollection(LL)

            Dim xmlDoc As System.Xml.XmlDocument = TalbedexLang.LangMan.xmlDoc

            For i As Integer = 0 To xmlDoc.ChildNodes.Count - 1
                For j As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes.Count - 1
                    Dim LanguageFileGroup As String = xmlDoc.ChildNodes(i).ChildNodes(j).Name
                    For k As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes.Count - 1
                        Dim LanguageFileName As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name

                        ' The parent here is the group node, so for the DIALOGS, MENU and TOOLTIPS
                        ' groups the loop stops at the first child. This skips those whole groups.
                        If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "DIALOGS" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "MENU" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "TOOLTIPS" Then
                            Exit For
                        End If

                        If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text") IsNot Nothing Then
                            Try
                                _LanguageVariableCollection.Add("Language File." & LanguageFileGroup.ToString & "." & xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text").Value)
                            Catch
                            End Try
                        End If

                        For l As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes.Count - 1
                            Dim LanguageFunctionName As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name

                            If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text") IsNot Nothing Then
                                Try
                                    _LanguageVariableCollection.Add("Language File." & LanguageFileGroup.ToString & "." & LanguageFileName.ToString & "." & xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text").Value)
                                Catch
                                End Try
                            End If

                            For m As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes.Count - 1
                                If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text") IsNot Nothing Then
                                    Try
                                        _LanguageVariableCollection.Add("Language File." & LanguageFileGroup.ToString & "." & LanguageFileName.ToString & "." & LanguageFunctionName.ToString & xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text").Value)
                                    Catch
                                    End Try
                                End If
                            Next
                        Next
                    Next
                Next
            Next

        End If

        If Not _LanguageVariableCollection Is Nothing Then
            If _LanguageVariableCollection.Count > 0 Then
                Dim varColl As Variable
                For Each varColl In _LanguageVariableCollection
                    Me.LL.Variables.Add(varColl.Name, varColl.Value)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The field counterpart of LL_DefineLanguageVariables. It walks the same tree, skips the same
    ''' groups, and uses the same keys, but fills _LanguageFieldCollection and adds to LL.Fields on
    ''' each DefineFields event.
    ''' </summary>
    Friend Sub LL_DefineLanguageFields(ByVal sender As Object, ByVal e As DefineElementsEventArgs) Handles LL.DefineFields
        If _LanguageFieldCollection Is Nothing Then
            _LanguageFieldCollection = New FieldCollection(LL)

            Dim xmlDoc As System.Xml.XmlDocument = TalbedexLang.LangMan.xmlDoc

            For i As Integer = 0 To xmlDoc.ChildNodes.Count - 1
                For j As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes.Count - 1
                    Dim LanguageFileGroup As String = xmlDoc.ChildNodes(i).ChildNodes(j).Name
                    For k As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes.Count - 1
                        Dim LanguageFileName As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name

                        If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "DIALOGS" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "MENU" Or xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ParentNode.Name = "TOOLTIPS" Then
                            Exit For
                        End If

                        If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text") IsNot Nothing Then
                            Try
                                _LanguageFieldCollection.Add("Language File." & LanguageFileGroup.ToString & "." & xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Attributes("text").Value)
                            Catch
                            End Try
                        End If

                        For l As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes.Count - 1
                            Dim LanguageFunctionName As String = xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name

                            If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text") IsNot Nothing Then
                                Try
                                    _LanguageFieldCollection.Add("Language File." & LanguageFileGroup.ToString & "." & LanguageFileName.ToString & "." & xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).Attributes("text").Value)
                                Catch
                                End Try
                            End If

                            For m As Integer = 0 To xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes.Count - 1
                                If xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text") IsNot Nothing Then
                                    Try
                                        _LanguageFieldCollection.Add("Language File." & LanguageFileGroup.ToString & "." & LanguageFileName.ToString & "." & LanguageFunctionName.ToString & xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Name, xmlDoc.ChildNodes(i).ChildNodes(j).ChildNodes(k).ChildNodes(l).ChildNodes(m).Attributes("text").Value)
                                    Catch
                                    End Try
                                End If
                            Next
                        Next
                    Next
                Next
            Next

        End If

        If Not _LanguageFieldCollection Is Nothing Then
            If _LanguageFieldCollection.Count > 0 Then
                Dim varColl As Field
                For Each varColl In _LanguageFieldCollection
                    Me.LL.Fields.Add(varColl.Name, varColl.Value)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits the list one character at a time, converting each item by toType. Trailing text is
    ''' added only when it is not empty. For example, "1;2;;3" with ";" gives "1", "2", "", "3",
    ''' while "1;2;" gives "1", "2". Input that is empty or only whitespace returns Nothing instead
    ''' of an empty list.
    ''' </summary>
    Friend Function ParseObjectsFromString(ByVal sFromList As String, ByVal sSeparator As String, ByVal toType As Integer) As ArrayList

        ' if the string contains the separator, parse the string to an array
        ' 0 := string | 1 := Integer | 2 := Double
        Dim objectsArraylist As New ArrayList
        If sFromList.Contains(sSeparator) Then
            Dim nextChar As String = ""
            Dim sTmpString As String = ""
            Dim j As Integer = 0
            ' Only this branch trims the input. The single-item branch below converts sFromList
            ' untrimmed.
            For Each nextChar In sFromList.Trim()
                If nextChar <> sSeparator Then
                    sTmpString = sTmpString & nextChar
                Else
                    If toType = 1 Then
                        objectsArraylist.Add(CInt(sTmpString))
                    ElseIf toType = 2 Then
                        objectsArraylist.Add(CDbl(sTmpString))
                    Else
                        objectsArraylist.Add(sTmpString)
                    End If
                    j += 1
                    sTmpString = ""
                End If
            Next
            If sTmpString.Length > 0 Then
                If toType = 1 Then
                    objectsArraylist.Add(CInt(sTmpString))
                ElseIf toType = 2 Then
                    objectsArraylist.Add(CDbl(sTmpString))
                Else
                    objectsArraylist.Add(sTmpString)
                End If

            End If
        ElseIf sFromList.Trim().Length > 0 Then
            If toType = 1 Then
                objectsArraylist.Add(CInt(sFromList))
            ElseIf toType = 2 Then
                objectsArraylist.Add(CDbl(sFromList))
            Else
                objectsArraylist.Add((sFromList))
            End If
        Else
            objectsArraylist = Nothing
        End If

        Return objectsArraylist

    End Function

    ''' <summary>
    ''' Joins one text per unit code with "; ". Code 0 uses sDefault directly, and any other code
    ''' looks up "CBO-MEASUNIT" plus the code, with sDefault as the fallback text. For example,
    ''' codes {3, 0} with "-" give the code-3 text, then "; -".
    ''' </summary>
    Friend Function sGetUnitList(ByVal UnitCodes As ArrayList, ByVal sDefault As String) As String

        Dim sUnitList As String = ""
        Dim iMeasurementUnit As Integer
        For Each iMeasurementUnit In UnitCodes
            If sUnitList.Length > 0 Then
                ' if list is already filled, add '; ' as separator
                sUnitList &= "; "
            End If
            If iMeasurementUnit <> 0 Then
                'Get measurement unit from translation file
                'The text file name for the measurement unit list is "CBO-MEASUNIT" & dCode
                sUnitList &= LangMan.GetuniversalText("CBO-MEASUNIT" & iMeasurementUnit.ToString, sDefault)
            Else
                sUnitList &= sDefault
            End If
        Next
        Return sUnitList

    End Function

    ''' <summary>
    ''' Splits the list as strings, limits each value's resolution to uncertaintyResolution, and
    ''' joins the formatted readings with the original separator. The separator goes before every
    ''' item except the first. A cap of 2 formats with "0.00". A value whose resolution is already
    ''' at or below the cap keeps its own.
    ''' </summary>
    Friend Function ReCreateListUsingResolution(ByVal sList As String, ByVal sSeparator As String, ByVal uncertaintyResolution As Integer, ByVal bRoundAwayFromZero As Boolean) As String

        ' if the string contains the separator, parse the string to an array
        ' 0 := string | 1 := Integer | 2 := Double
        Dim sRet As String = ""
        Dim sValue As ValtaRa.Value

        Dim objectsArraylist As ArrayList = ParseObjectsFromString(sList, sSeparator, 0)
        Dim sobj As String
        Dim sSep As String = ""
        For Each sobj In objectsArraylist
            sValue = New ValtaRa.Value(sobj, bRoundAwayFromZero)
            If sValue.Resolution > uncertaintyResolution Then
                sValue.Resolution = uncertaintyResolution
            End If
            sValue.Reading.ToString(SetFormatStringByResolution(sValue.Resolution))
            sRet &= sSep & sValue.Reading.ToString(SetFormatStringByResolution(sValue.Resolution))
            sSep = sSeparator
        Next
        Return sRet

    End Function

    ''' <summary>
    ''' Returns True only when the name contains none of the listed code names, compared as
    ''' substrings and with case. For example, "Procedure.NAME" gives True, while
    ''' "Device.CATEGORYCODE" or any name containing "Procedure.DELAYUNITCODE" gives False.
    ''' </summary>
    Friend Function IsStringVariableNeeded(ByVal sName As String) As Boolean

        If Not (sName.Contains("DIOMCODE") Or sName.Contains("CATEGORYCODE") Or sName.Contains("QUANTITYCODE") _
            Or sName.Contains("PTYPECODE") Or sName.Contains("WIRECOUNTCODE") Or sName.Contains("RJMODECODE") _
            Or sName.Contains("WAVEFORMCODE") Or sName.Contains("EXTWIRECOUNTCODE") Or sName.Contains("CONTACTTYPECODE") _
            Or sName.Contains("TEMPSCALECODE") Or sName.Contains("INTERVALUNITCODE") _
            Or sName.Contains("Function.TRANSFCODE") Or sName.Contains("Function.REPEATABILITYFORMULACODE") _
            Or sName.Contains("Procedure.ACCEPTANCECODE") Or sName.Contains("Procedure.LOOPSUPPLYCODE") Or sName.Contains("Procedure.INPUTLOOPSUPPLYCODE") _
            Or sName.Contains("Procedure.REFERENCESIDECODE") Or sName.Contains("Procedure.STARTDATEMODECODE") Or sName.Contains("Procedure.INTERVALMODECODE") _
            Or sName.Contains("Procedure.SWSETERRDIRCODE") Or sName.Contains("Procedure.SWRESETERRDIRCODE") Or sName.Contains("Procedure.DELAYUNITCODE") _
            Or sName.Contains("Procedure.SCALEECCENTRICITYUNCERTAINTYCODE") _
            Or sName.Contains("Procedure.SCALEACCURACYCLASSCODE") Or sName.Contains("Procedure.SCALEMASSCODE") _
            Or sName.Contains("Procedure.SWFINALRAMPDELAYUNITCODE") Or sName.Contains("Procedure.SWPRESCANPOINTDELAYUNITCODE") _
            Or sName.Contains("Procedure.SWTRAVELTIMEUNITCODE") _
            Or sName.Contains("Procedure.UNCERTATNOLOADPOINTCODE") Or sName.Contains("Procedure.ECCENTRICITYUNCERTAINTYCODE") _
            Or sName.Contains("Procedure.ERRORTYPECODE") _
            Or sName.Contains("Calibration.Results.EVENTCLASSCODE") Or sName.Contains("Calibration.Results.JOINTSTATUS") _
            Or sName.Contains("Calibration.Results.REPEATNO") Or sName.Contains("Calibration.Results.REPEATTYPECODE") Or sName.Contains("Calibration.Results.SAVESOURCECODE")) _
            Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Falls back to defValue when the value's text is empty or the value converts to 0.
    ''' DBNull.Value gives "" and so returns the default. For example, ("0", 5) gives 5, and ("2.5",
    ''' 5) gives 2.5 when parsed with the current culture.
    ''' </summary>
    Friend Function ConvertVariableToDoubleIgnoreZero(ByVal value As Object, ByVal defValue As Double) As Double
        ConvertVariableToDoubleIgnoreZero = defValue
        If Not String.IsNullOrEmpty(value.ToString) AndAlso CDbl(value) <> 0 Then ConvertVariableToDoubleIgnoreZero = CDbl(value)
    End Function

    ''' <summary>
    ''' Empty text, including DBNull.Value, returns defValue. Anything else goes through CDbl, so
    ''' text that is not numeric throws instead of falling back.
    ''' </summary>
    Friend Function ConvertVariableToDouble(ByVal value As Object, ByVal defValue As Double) As Double
        ConvertVariableToDouble = defValue
        If Not String.IsNullOrEmpty(value.ToString) Then ConvertVariableToDouble = CDbl(value)
    End Function

    ''' <summary>
    ''' Empty text, including DBNull.Value, gives defValue. Any other value is converted with CInt,
    ''' which rounds half to even: "2.5" gives 2.
    ''' </summary>
    Friend Function ConvertVariableToInt(ByVal value As Object, ByVal defValue As Integer) As Integer
        ConvertVariableToInt = defValue
        If Not String.IsNullOrEmpty(value.ToString) Then ConvertVariableToInt = CInt(value)
    End Function

    ''' <summary>
    ''' Only empty text falls back. Whitespace such as " " is returned unchanged.
    ''' </summary>
    Friend Function ConvertVariableToString(ByVal value As Object, ByVal defValue As String) As String
        ConvertVariableToString = defValue
        If Not String.IsNullOrEmpty(value.ToString) Then ConvertVariableToString = CStr(value)
    End Function

    ''' <summary>
    ''' Empty text gives defValue. "True", "False" and numbers convert through CBool, where any
    ''' non-zero number is True.
    ''' </summary>
    Friend Function ConvertVariableToBool(ByVal value As Object, ByVal defValue As Boolean) As Boolean
        ConvertVariableToBool = defValue
        If Not String.IsNullOrEmpty(value.ToString) Then ConvertVariableToBool = CBool(value)
    End Function

    ''' <summary>
    ''' Empty text gives defValue. Any other value is converted with CDate, which parses text using
    ''' the current culture.
    ''' </summary>
    Friend Function ConvertVariableToDateTime(ByVal value As Object, ByVal defValue As DateTime) As DateTime
        ConvertVariableToDateTime = defValue
        If Not String.IsNullOrEmpty(value.ToString) Then ConvertVariableToDateTime = CDate(value)
    End Function

#End Region
End Class
