' Hosts one data view user control at a time inside panDataView and picks the view class from the
' runtime type of the object behind a selected tree node. The public BxShowObject takes a tree
' node, builds the window title from the node's ancestors, and passes the object to the private
' overload. That overload reuses a view of the same class already in the panel or creates one,
' loads the object into it and hands it to the edit button bar. The bar's edit state blocks both
' showing new objects and closing the form, and its edit events switch a global UI lock and
' restore the saved title. UpdateExistingDataView rebuilds every view in the panel from its own
' data source.
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa
Imports RenmeNia
Imports TalbedexLang

Namespace DataForm
''' <summary>
''' A simple Form to act as a container for DtView user control.
''' </summary>
Public Class frmSimpleContainer
    Inherits System.Windows.Forms.Form

    ' these are the images, that we need to pass to the view,
    ' when it is opened for the view;
    Private _ilsObjects As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Handed to each view that is shown; it is Nothing when the two-argument constructor is used.
    ''' </summary>
    Private _externalDataValidator As ExternalValidatorDelegate
    ''' <summary>
    ''' Localized prompt captured in the parameterless constructor, so it can be put back into
    ''' lblErrorMessage after an exception message has replaced the label text.
    ''' </summary>
    Private _errorText As String

    ''' <param name="externalDataValidator">Pass Nothing if not defined (so you do not have to define it explicitly with the extra overload that is obsolete now).</param>
    Public Sub New(ByVal ClosedEventHandler As EventHandler, ByVal externalDataValidator As ExternalValidatorDelegate, ByVal ilsObjects As System.Windows.Forms.ImageList)
        ' Runs designer setup and label localization first, so the controls exist before handlers
        ' and fields are set.
        MyClass.New()

        ' Runs in addition to the form's own Closed handler, which unpushes BxToolBarButton.
        AddHandler Me.Closed, ClosedEventHandler
        _externalDataValidator = externalDataValidator
        _ilsObjects = ilsObjects
    End Sub

    Public Sub New(ByVal ClosedEventHandler As EventHandler, ByVal ilsObjects As System.Windows.Forms.ImageList)
        'by pass externalDataValidator by explicitly passing Nothing:
        'with that we are "strict" in validating version of the called constructor
        'this overload is obsolete.
        Me.New(ClosedEventHandler, Nothing, ilsObjects)
    End Sub

    Public Sub New()
        '
        ' Required by the Windows Form Designer
        '
        InitializeComponent()
        lblErrorMessage.Text = LangMan.GetFormText("frmSimpleContainer", "lblErrorMessage", "Pick from the list an Item to be viewed", LangMan.ReturnTextTypes.Text)
        _errorText = lblErrorMessage.Text
    End Sub

    Private _BxToolBarButton As ToolBarButton
    Property BxToolBarButton() As ToolBarButton
        Get
            BxToolBarButton = _BxToolBarButton
        End Get
        Set(ByVal value As ToolBarButton)
            _BxToolBarButton = value
        End Set
    End Property

    ''' <summary>
    ''' Releases the toolbar button linked to this form, if one was assigned.
    ''' </summary>
    Private Sub frmSimpleContainer_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        'set the Toolbutton back up
        If Not _BxToolBarButton Is Nothing Then _BxToolBarButton.Pushed = False
    End Sub


    ''' <summary>
    ''' Passed to each view just before it loads its data; may be Nothing.
    ''' </summary>
    Private _BxHiddenFieldServices As ValleRo.IHiddenFieldServices
    Property BxHiddenFieldServices() As ValleRo.IHiddenFieldServices
        Get
            BxHiddenFieldServices = _BxHiddenFieldServices
        End Get
        Set(ByVal Value As ValleRo.IHiddenFieldServices)
            _BxHiddenFieldServices = Value
        End Set
    End Property

    ''' <summary>
    ''' Climbs from carrierNode toward the root and puts each node's text in front. For root R &gt;
    ''' PlantItem A &gt; PlantItem B &gt; Pos X it gives X, then B\X because no PlantItem has been
    ''' passed yet, then A followed by PlantSeparator and B\X, and stops before R.
    ''' </summary>
    Private Function ItemPath(ByVal carrierNode As System.Windows.Forms.TreeNode) As String
        ItemPath = vbNullString
        Dim oNode As TreeNode = carrierNode
        If oNode.Parent Is Nothing Then
            ItemPath = oNode.Text
        Else
            Dim LastWasParent As Boolean = True
            Do
                If Len(ItemPath) = 0 Then
                    ItemPath = oNode.Text
                Else
                    ' A PlantItem node is joined with PlantSeparator only once a PlantItem lower
                    ' in the chain (the start node included) has been added; every other join uses
                    ' a backslash.
                    If Not LastWasParent AndAlso TypeOf DirectCast(oNode, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.PlantItem Then
                        ItemPath = oNode.Text & Talbedex.Session.AppSettings.GeneralSettings.PlantSeparator & ItemPath
                    Else
                        ItemPath = oNode.Text & "\" & ItemPath
                    End If
                End If
                If TypeOf DirectCast(oNode, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.PlantItem Then LastWasParent = False
                oNode = oNode.Parent
                ' The loop ends before adding the root node, so the root's text appears only when
                ' carrierNode itself is the root.
                If oNode.Parent Is Nothing Then
                    Exit Do
                End If
            Loop
        End If
    End Function

    ''' <summary>
    ''' Title set by the last successful show; restored when editing ends, because editing a new
    ''' record blanks the title.
    ''' </summary>
    Private _sPath As String

    ''' <summary>
    ''' While the bar is in EDIT state nothing happens and False is returned, so the current view
    ''' and title stay. The title is rebuilt only when the private overload reports that a view was
    ''' shown.
    ''' </summary>
    Public Function BxShowObject(ByVal carrierNode As NorleRen.Tree.CarrierNode) As Boolean
        If Not EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            BxShowObject = BxShowObject(carrierNode.RenleRo)
            If BxShowObject = True Then
                Me.Text = ItemPath(carrierNode)
                _sPath = Me.Text
            End If
        End If
    End Function

    ''' <summary>
    ''' With WM_SETREDRAW, a wParam of 0 stops the window from repainting and a nonzero wParam
    ''' allows it again. This hides the in-between states while views are swapped.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = &HB

    <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    Private Function BxShowObject(ByVal renleRo As ValleRo.RenleRo.Base) As Boolean
        'Create a new CytaTor.TalbedexDbCommand object, so that we get a newly instantiated command
        'along with all of its converters, otherwise it does not work with the query editor in the plant tree rooted at 748
        Dim cmd As New CytaTor.TalbedexDbCommand(String.Empty)
        ' Called here and again in Finally, so it runs whether or not showing succeeds.
        cmd.removeAllCachedResultsRow()

        Dim view As RenmeNia.DtViewBase = Nothing

        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Redraw errors are swallowed so that they never stop the view from being shown;
            ' Finally turns drawing back on.
            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch
            End Try

            ' The first matching TypeOf branch decides the view class. Each class is created once,
            ' kept in panDataView and reused by later calls.
            If TypeOf renleRo Is ValleRo.RenleRo.Pos Then
                view = GetExistingDataViewToReuse(GetType(PosView))
                If view Is Nothing Then
                    view = New PosView
                    DirectCast(view, PosView).ImageList = _ilsObjects
                    panDataView.Controls.Add(view)
                End If

            ElseIf TypeOf renleRo Is ValleRo.RenleRo.Dev Then
                view = GetExistingDataViewToReuse(GetType(DevView))
                If view Is Nothing Then
                    view = New DevView
                    DirectCast(view, DevView).ImageList = _ilsObjects
                    panDataView.Controls.Add(view)
                End If

            ElseIf TypeOf renleRo Is ValleRo.RenleRo.FuncBase Then
                ' PosFunc and DevFunc objects whose Tip is HISTORY share HistoryView; any other
                ' FuncBase goes to FuncView.
                If TypeOf renleRo Is ValleRo.RenleRo.PosFunc AndAlso DirectCast(renleRo, ValleRo.RenleRo.PosFunc).Tip = "HISTORY" Then
                    view = GetExistingDataViewToReuse(GetType(HistoryView))
                    If view Is Nothing Then
                        view = New HistoryView
                        panDataView.Controls.Add(view)
                    End If
                ElseIf TypeOf renleRo Is ValleRo.RenleRo.DevFunc AndAlso DirectCast(renleRo, ValleRo.RenleRo.DevFunc).Tip = "HISTORY" Then
                    view = GetExistingDataViewToReuse(GetType(HistoryView))
                    If view Is Nothing Then
                        view = New HistoryView
                        panDataView.Controls.Add(view)
                    End If
                Else
                    view = GetExistingDataViewToReuse(GetType(FuncView))
                    If view Is Nothing Then
                        view = New FuncView
                        panDataView.Controls.Add(view)
                    End If
                End If
            ElseIf TypeOf renleRo Is ValleRo.RenleRo.CalProcedure Then
                view = GetExistingDataViewToReuse(GetType(CalProcedure))
                If view Is Nothing Then
                    view = New CalProcedure(_ilsObjects)
                    panDataView.Controls.Add(view)
                End If
            ElseIf TypeOf renleRo Is ValleRo.RenleRo.Result Then
                view = GetExistingDataViewToReuse(GetType(ResultView))
                If view Is Nothing Then
                    view = New ResultView
                    panDataView.Controls.Add(view)
                Else
                    If (CType(view, ResultView)).BxResultEventClass = ValtaRa.Constants.EventClasses.ResultEventHisList Then
                        ' there was already an existing data view, but to be able to re-use 
                        ' it, the event class needs to match the arriving one, so we need to create
                        ' a new one if we are dealing with a History List: the two views are different in 
                        ' their functional layout:
                        ''so remove the current view:
                        RemoveExistingDataView(GetType(ResultView))
                        view = New ResultView
                    End If
                End If
                ' everything should be setup, let's add it to the panel:
                panDataView.Controls.Add(view)
            ElseIf TypeOf renleRo Is ValleRo.RenleRo.PlantItem Then
                view = GetExistingDataViewToReuse(GetType(PlantView))
                If view Is Nothing Then
                    view = New PlantView
                    DirectCast(view, PlantView).ImageList = _ilsObjects
                    panDataView.Controls.Add(view)
                End If
            ElseIf TypeOf renleRo Is ValleRo.RenleRo.SetObj Then
                view = GetExistingDataViewToReuse(GetType(SetView))
                If view Is Nothing Then
                    ' SetView gets the object in its constructor as well as through
                    ' BxSetObjAndGetData below.
                    view = New SetView(DirectCast(renleRo, ValleRo.RenleRo.SetObj))
                    panDataView.Controls.Add(view)
                End If

            Else
            End If

            ' view stays Nothing for object types without a branch, and then the stored prompt is
            ' shown instead.
            If Not view Is Nothing Then

                ' Services, validator and signature embedder are set before BxSetObjAndGetData, so
                ' the view has them while it loads.
                view.HiddenFieldServices = _BxHiddenFieldServices
                view.BxExternalDataValidator = _externalDataValidator
                view.BxElectronicSignatureClientEmbedder = Talbedex.ElectronicSignatureHandler

                Try
                    view.BxSetObjAndGetData(renleRo)
                    lblErrorMessage.Visible = False
                Catch errMsgEx As ValleRo.BxErrorMessageException
                    lblErrorMessage.Text = errMsgEx.Message
                    lblErrorMessage.Visible = True
                    Me.Text = ""
                    view = Nothing
                    EditButtonBar1.BxEditableObject = view
                End Try

                If Not view Is Nothing Then
                    ' Only views implementing IEditable become the bar's editable object.
                    If TypeOf view Is ValleRo.IEditable Then
                        EditButtonBar1.BxEditableObject = view
                    End If
                    EditButtonBar1.HelpURL = view.BxHelpURL
                    view.Dock = DockStyle.Fill
                    ' Views of other classes created earlier remain docked in the panel
                    ' underneath; bringing this one to the front makes it the visible one.
                    view.BringToFront()
                End If
                panDataView.Visible = Not lblErrorMessage.Visible
            Else
                lblErrorMessage.Text = _errorText
                lblErrorMessage.Visible = True
                Me.Text = ""
                panDataView.Visible = False

                EditButtonBar1.BxEditableObject = view
            End If

            ' True only when a view loaded its data. The Catch below has no Return, so that path
            ' returns the default False.
            Return Not view Is Nothing
        Catch exc As Exception
            ' Handles any other exception; panDataView's visibility is left as it was.
            lblErrorMessage.Text = exc.Message
            lblErrorMessage.Visible = True
            Me.Text = ""
            view = Nothing
            EditButtonBar1.BxEditableObject = view
        Finally
            cmd.removeAllCachedResultsRow()

            Try
                ' New IntPtr(-1) is a nonzero wParam, which turns drawing back on; Refresh then
                ' repaints everything suppressed in the meantime.
                SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch
            End Try

            Refresh()

            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Compares the exact runtime type, so a subclass of viewTypeToFind does not match. Returns the
    ''' first match or Nothing.
    ''' </summary>
    Private Function GetExistingDataViewToReuse(ByVal viewTypeToFind As System.Type) As RenmeNia.DtViewBase
        Dim ctrl As System.Windows.Forms.Control

        For Each ctrl In panDataView.Controls
            If ctrl.GetType Is viewTypeToFind Then
                Return DirectCast(ctrl, RenmeNia.DtViewBase)
            End If
        Next

        Return Nothing
    End Function
    ' loops through the datviews already in the panel, 
    ' to find the view of the given type;
    ' if exists --- removes it from the panel and disposes it
    Private Sub RemoveExistingDataView(ByVal viewTypeToFind As System.Type)
        Dim ctrl As System.Windows.Forms.Control

        For Each ctrl In panDataView.Controls
            If ctrl.GetType Is viewTypeToFind Then
                panDataView.Controls.Remove(ctrl)
                ctrl.Dispose()
            End If
        Next
    End Sub


    ''' <summary>
    ''' Works on a copy of the collection, so removing controls does not disturb the loop. An empty
    ''' panel gives a zero-length array and nothing happens.
    ''' </summary>
    Public Sub UpdateExistingDataView()
        Dim ctrl As System.Windows.Forms.Control
        Dim ctrls(panDataView.Controls.Count - 1) As System.Windows.Forms.Control
        panDataView.Controls.CopyTo(ctrls, 0)

        For Each ctrl In ctrls
            If TypeOf ctrl Is RenmeNia.DtViewBase Then
                ' Removing the old view first means GetExistingDataViewToReuse misses it, so
                ' BxShowObject builds a fresh view of the same class for the same object. The old
                ' view is disposed afterwards.
                panDataView.Controls.Remove(ctrl)

                BxShowObject(DirectCast(ctrl, RenmeNia.DtViewBase).BxDataSource.RenleRo)
                ctrl.Dispose()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Closing is cancelled with a beep while the bar is in EDIT state, so the form can only close
    ''' once editing has ended.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            e.Cancel = True
            Beep()
        End If
        MyBase.OnClosing(e)
    End Sub

    ''' <summary>
    ''' Sets the application-wide edit lock. The double cast relies on the bar's editable object
    ''' being one of the views set in BxShowObject. For a new record the title is blanked because
    ''' the path belongs to the previously shown object.
    ''' </summary>
    Private Sub EditButtonBar1_BxEditActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditActivated
        Talbedex.UserInterfaceEditLock = True
        If DirectCast(DirectCast(sender, EditButtonBar).BxEditableObject, RenmeNia.DtViewBase).BxAddNewFlag = True Then
            Me.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clears the lock and restores the title saved by the last successful show. When server
    ''' callbacks are not allowed, the UI is refreshed directly.
    ''' </summary>
    Private Sub EditButtonBar1_BxEditEnded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditEnded
        Talbedex.UserInterfaceEditLock = False
        Me.Text = _sPath
        If Talbedex.Session.IsServerCallBacksAllowed = False Then
            Talbedex.RefreshUI()
        End If
    End Sub
End Class
End Namespace
