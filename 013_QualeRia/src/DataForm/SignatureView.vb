' A data view that lists the signatures or approvals stored for one target record and lets the
' user add a new one. The approve type picks the visible columns, the caption and the button text.
' InitApproveMode rebuilds the columns and the rows whenever that type changes or the view is
' shown or hidden. BxPopulate reads the list view's source objects and writes one row per
' signature. SignatureParent and dbCode are passed on to SignatureList1, which the sign button
' reads when saving. Edit mode turns the sign button off, and it is restored from a stored flag
' afterwards.
Imports TalbedexLang.LangMan
Imports ValleRo.BxConst
Imports ValleRo.RenleRo
Imports FenlaTec.List
Imports JalriZo.DtViewBase
Imports BrideLia.DataAware
Imports TalbedexLang.LangMan.ReturnTextTypes

Namespace DataForm
Public Class SignatureView : Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' Raised only after a save succeeds. It carries the parent target and the database code and
    ''' approval flag of the saved signature.
    ''' </summary>
    Public Event BxElectronicSignatureAddedEvent(ByVal target As QSignatureTargets, ByVal databaseCode As Integer, ByVal approved As Boolean)

#Region " [Code Provider: Windows Form Designer] "

    ''' <summary>
    ''' The session and the list view's back-reference are set before anything can populate. All
    ''' eight headers get their captions here in either mode, because InitApproveMode only attaches
    ''' them to the list view later.
    ''' </summary>
    Public Sub New()
        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()

        ' Initialize properties
        SignatureList1.Session = Talbedex.Session

        ' set signaturelistview object
        SignatureEllaLinListView.SignatureView = Me

        ' also initialize some UI elements
        Open.Text = TalbedexLang.LangMan.GetuniversalText("grid_menuOpen", "Open...")
        ColumnHeader1.Text = TalbedexLang.LangMan.GetuniversalText("grid_signATversion_caption", "AT")
        ColumnHeader2.Text = TalbedexLang.LangMan.GetuniversalText("grid_signversion_caption", "Version")
        ColumnHeader3.Text = TalbedexLang.LangMan.GetuniversalText("grid_signstatus_caption", "Status")
        ColumnHeader4.Text = TalbedexLang.LangMan.GetuniversalText("grid_signapproved_caption", "Approved")
        ColumnHeader5.Text = TalbedexLang.LangMan.GetuniversalText("grid_signtime_caption", "Time")
        ColumnHeader6.Text = TalbedexLang.LangMan.GetuniversalText("grid_signID_caption", "ID")
        ColumnHeader7.Text = TalbedexLang.LangMan.GetuniversalText("grid_signname_caption", "Name")
        ColumnHeader8.Text = TalbedexLang.LangMan.GetuniversalText("grid_signtitle_caption", "Title")
    End Sub

#End Region

    Private _SignatureParent As QSignatureTargets
    ''' <summary>
    ''' The setter passes the value on to SignatureList1, so butSign_Click saves against the same
    ''' target. Setting it does not repopulate the list.
    ''' </summary>
    Public Property SignatureParent() As QSignatureTargets
        Get
            Return _SignatureParent
        End Get
        Set(ByVal Value As QSignatureTargets)
            _SignatureParent = Value
            SignatureList1.SignatureParent = _SignatureParent
        End Set
    End Property

    Private _dbCode As Integer
    ''' <summary>
    ''' Kept apart from butSign.Enabled because BeginEdit forces the button off and EndEdit or
    ''' CancelEdit restore it from this flag.
    ''' </summary>
    Private _signButtonEnabled As Boolean
    ''' <summary>
    ''' Passed on to SignatureList1 like SignatureParent, and read back from there when a signature
    ''' is saved.
    ''' </summary>
    Public Property dbCode() As Integer
        Get
            Return _dbCode
        End Get
        Set(ByVal Value As Integer)
            _dbCode = Value
            SignatureList1.dbCode = _dbCode
        End Set
    End Property

    ''' <summary>
    ''' Each show or hide rebuilds the columns and rows, so the list matches the current source when
    ''' it appears.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        InitApproveMode()
    End Sub

    ''' <summary>
    ''' Defaults to RegularApprove, so a view whose type is never set shows the four-column layout.
    ''' </summary>
    Private _approveType As ApproveTypes = ApproveTypes.RegularApprove
    Public Property ApproveType() As ApproveTypes
        Get
            Return _approveType
        End Get
        Set(ByVal value As ApproveTypes)
            _approveType = value
            InitApproveMode()
        End Set
    End Property

    ''' <summary>
    ''' Clear removes columns as well as items, so the headers must be added again each time.
    ''' Regular approvals get Time, ID, Name and Title (4 columns), while electronic signatures get
    ''' all eight. Any other value leaves the list with no columns.
    ''' </summary>
    Private Sub InitApproveMode()
        'always reset
        SignatureEllaLinListView.Clear()
        Select Case _approveType
            Case ApproveTypes.RegularApprove
                SignatureEllaLinListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
                Me.BxCaption = TalbedexLang.LangMan.GetFormText("SignatureView1", "TitleApprovals", "Approvals", TalbedexLang.LangMan.ReturnTextTypes.ufmButtonCaption_or_ufmSystemCaption)
                butSign.Text = TalbedexLang.LangMan.GetFormText("SignatureView1", "ButtonApprove", "Approve...", TalbedexLang.LangMan.ReturnTextTypes.ufmButtonCaption_or_ufmSystemCaption)
            Case ApproveTypes.ElectronicSignature
                SignatureEllaLinListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
                Me.BxCaption = TalbedexLang.LangMan.GetFormText("SignatureView1", "TitleSignatures", "Signatures", TalbedexLang.LangMan.ReturnTextTypes.ufmButtonCaption_or_ufmSystemCaption)
                butSign.Text = TalbedexLang.LangMan.GetFormText("SignatureView1", "ButtonSign", "Sign...", TalbedexLang.LangMan.ReturnTextTypes.ufmButtonCaption_or_ufmSystemCaption)
        End Select
        ' Population is skipped in the designer, where no list source is available.
        If Not DesignMode Then BxPopulate(SignatureEllaLinListView.BxListSource.GetObjects)
    End Sub

    Public Property SignButtonEnabled() As Boolean
        Get
            Return _signButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            _signButtonEnabled = value
            butSign.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The base update runs first, then the rows are rebuilt from the list source.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        MyBase.BxUpdateFromSource()
        SignatureEllaLinListView_BxUpdateFromSource()
    End Sub

    Public Sub SignatureEllaLinListView_BxUpdateFromSource()
        BxPopulate(SignatureEllaLinListView.BxListSource.GetObjects)
    End Sub

    ''' <summary>
    ''' Rows are appended in order after Items.Clear, so i always indexes the row just added. For
    ''' Each converts each element to Signature.
    ''' </summary>
    Private Sub BxPopulate(ByVal bxObjects() As ValleRo.RenleRo.Base)
        Dim i As Integer
        Dim signature As Signature

        SignatureEllaLinListView.Items.Clear()
        If Not bxObjects Is Nothing Then
            For Each signature In bxObjects
                'first column with dummy text will only be filled with signatureversion
                If _approveType = ApproveTypes.ElectronicSignature Then
                    SignatureEllaLinListView.Items.Add(New FenlaTec.List.CarrierItem(signature))
                    ' Per-cell colors and fonts only take effect once the item's own style is no
                    ' longer applied to its subitems.
                    SignatureEllaLinListView.Items(i).UseItemStyleForSubItems = False
                    SignatureEllaLinListView.Items(i).SubItems(0).ForeColor = System.Drawing.Color.Blue
                    SignatureEllaLinListView.Items(i).SubItems(0).Font = New System.Drawing.Font(SignatureEllaLinListView.Items(i).SubItems(0).Font, FontStyle.Underline)
                    SignatureEllaLinListView.Items(i).SubItems.Add(signature.SignVersion.ToString)
                    SignatureEllaLinListView.Items(i).SubItems.Add(signature.SignStatus)
                    ' The Approved column shows "X" for approved and a blank for not approved.
                    If signature.Approved Then
                        SignatureEllaLinListView.Items(i).SubItems.Add("X")
                    Else
                        SignatureEllaLinListView.Items(i).SubItems.Add(" ")
                    End If
                    SignatureEllaLinListView.Items(i).SubItems.Add(ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(signature.SignTime, signature.SignUtcTime, Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset))

                Else
                    'signature date/time is now in first column
                    SignatureEllaLinListView.Items.Add(ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(signature.SignTime, signature.SignUtcTime, Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset))
                End If

                SignatureEllaLinListView.Items(i).SubItems.Add(signature.SignedByID)
                SignatureEllaLinListView.Items(i).SubItems.Add(signature.SignedByName)
                SignatureEllaLinListView.Items(i).SubItems.Add(signature.SignedByTitle)

                ' Approved rows are bolded. In electronic mode this covers cells 0 to 5 (carrier
                ' through ID), in regular mode cells 0 and 1 (time and ID). Name and title stay
                ' normal in both modes.
                If signature.Approved Then
                    If _approveType = ApproveTypes.ElectronicSignature Then
                        'showing that this is approved
                        SignatureEllaLinListView.Items(i).SubItems.Item(0).Font = New System.Drawing.Font(SignatureEllaLinListView.Items(i).SubItems.Item(0).Font, FontStyle.Bold Or FontStyle.Underline)
                        'showing that this is approved
                        For j As Integer = 1 To 5
                            SignatureEllaLinListView.Items(i).SubItems.Item(j).Font = New System.Drawing.Font(SignatureEllaLinListView.Items(i).SubItems.Item(j).Font, FontStyle.Bold)
                        Next
                    Else
                        SignatureEllaLinListView.Items(i).SubItems.Item(0).Font = New System.Drawing.Font(SignatureEllaLinListView.Items(i).SubItems.Item(0).Font, FontStyle.Bold)
                        SignatureEllaLinListView.Items(i).SubItems.Item(1).Font = New System.Drawing.Font(SignatureEllaLinListView.Items(i).SubItems.Item(1).Font, FontStyle.Bold)
                    End If
                End If
                i += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Always returns True without looking at the table, field or value.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Turning the button off while editing stops a signature from being added in the middle of an
    ''' edit.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        Me.butSign.Enabled = False
    End Sub

    ''' <summary>
    ''' Restores the stored flag rather than True, so a button that was turned off stays off after
    ''' the edit.
    ''' </summary>
    Public Overrides Sub EndEdit()
        Me.butSign.Enabled = _signButtonEnabled
        MyBase.EndEdit()
    End Sub

    ''' <summary>
    ''' Same restore as EndEdit, done before the base cancel runs.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        Me.butSign.Enabled = _signButtonEnabled
        MyBase.CancelEdit()
    End Sub

    Private Sub butSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSign.Click
        Dim targetSignature As Signature = Nothing

        Try
            ' The fourth argument is always 0. targetSignature is read only after a successful
            ' save, which then rebuilds the list, refreshes the session trees and raises the
            ' event.
            If Talbedex.SaveElectronicSignature(ApproveType, SignatureList1.SignatureParent, SignatureList1.dbCode, 0, targetSignature) Then
                BxPopulate(SignatureEllaLinListView.BxListSource.GetObjects)
                Talbedex.Session.RefreshTrees()
                RaiseEvent BxElectronicSignatureAddedEvent(SignatureList1.SignatureParent, targetSignature.DbCode, targetSignature.Approved)
            End If
        Catch ex As ValleRo.BxSignatureException
            If ex.SignStatus = SignStatusTypes.SwitchOffApplication Then Application.Exit()
        End Try
    End Sub

    Private Sub SignatureEllaLinListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignatureEllaLinListView.DoubleClick
        Try
            Dim selectedObjects As ValleRo.RenleRo.Base()
            selectedObjects = SignatureEllaLinListView.BxGetSelectedItems
            Dim i As Integer = 0
            ' Exit While means only the first selected signature opens its audit trail record. An
            ' empty selection does nothing, and errors are shown to the user.
            While i < selectedObjects.Length
                ' The implicit conversion to Signature throws for any other object type, and the
                ' handler below shows that error in a message box.
                Dim signature As Signature = selectedObjects(i)
                Talbedex.ExecuteViewAuditTrailRecord(signature.AuditTrailRef)
                Exit While
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The last column is stretched to fill the list width. Example: first three of four columns
    ''' 100, 80 and 120 wide, list 500 wide, so the last column becomes 500 - 300 - 5 = 195. Nothing
    ''' changes with fewer than two columns.
    ''' </summary>
    Private Sub SignatureEllaLinListView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignatureEllaLinListView.SizeChanged

        Dim remainingWidth As Integer
        Dim iCnt As Integer
        If SignatureEllaLinListView.Columns.Count > 1 Then
            For iCnt = 0 To SignatureEllaLinListView.Columns.Count - 2
                remainingWidth += SignatureEllaLinListView.Columns(iCnt).Width
            Next
            SignatureEllaLinListView.Columns(SignatureEllaLinListView.Columns.Count - 1).Width = SignatureEllaLinListView.Width - remainingWidth - 5
        End If

    End Sub

    Private Sub SignatureEllaLinListView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SignatureEllaLinListView.MouseDown
        Try
            ' Because And does not short-circuit, the selection is fetched on every mouse down.
            ' The menu opens only for a right click with at least one selected item, and any
            ' exception is silently ignored.
            If e.Button = Windows.Forms.MouseButtons.Right And SignatureEllaLinListView.BxGetSelectedItems.Length > 0 Then
                mnuOpen.Show(Me, New System.Drawing.Point(e.X, e.Y))
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The context-menu counterpart of the double-click: it opens the audit trail record of the
    ''' first selected signature only and shows any error in a message box.
    ''' </summary>
    Private Sub Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Open.Click
        Try
            Dim selectedObjects As ValleRo.RenleRo.Base()
            selectedObjects = SignatureEllaLinListView.BxGetSelectedItems
            Dim i As Integer = 0
            While i < selectedObjects.Length
                Dim signature As Signature = selectedObjects(i)
                Talbedex.ExecuteViewAuditTrailRecord(signature.AuditTrailRef)
                Exit While
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
End Namespace
