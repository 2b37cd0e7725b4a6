Option Strict On 
Option Explicit On 
Imports ValleRo, BrideLia
Imports TalbedexLang

''' <summary>Represents control that provides toolbar buttons (controls) for editing, activation and
''' destruction of instances of classes that implement <c>IEditable</c> interface.</summary>
Public Class EditButtonBar

    ''' <summary>Represents the states for object editing process (initial, active)</summary>
    Public Enum States As Integer
        ''' <summary>Initial state. No data are in edit mode (no changes are possible).</summary>
        INITIAL
        ''' <summary>Editing state. Data can be edited, saved etc. </summary>
        EDIT
    End Enum

    ''' <summary>Represents the available edit buttons</summary>
    Public Enum EditButtons As Integer
        ''' <summary>Represents 'Edit' button</summary>
        EDIT
        ''' <summary>Represents 'Save' button</summary>
        [SAVE]
        ''' <summary>Represents 'Cancel' button</summary>
        [CANCEL]
    End Enum

    ''' <summary>State of this object.</summary>
    Private _state As States

    ''' <summary>Object which is being managed.</summary>
    Private _bxEditableObject As IEditable


    ''' <summary>Initializes a new instance of <c>EditButtonBar</c>. Tool bar is divided into two
    ''' button sections (also divided by visual separator). Creates read access buttons: 'New',
    ''' 'Delete', 'Print'; Editing access buttons: 'Edit', 'Cancel', 'Save'; and close and 
    ''' help buttons: 'Close', 'Help'.</summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' disable editing buttons at start - editing buttons are enabled in the 'BxStartEdit' method 
        Me.tbutSave.Enabled = False
        ' Only Save and Cancel start disabled. New, Delete and Edit stay enabled until
        ' BxEditableObject or a Bx*Enabled property triggers UpdateAcordingToState.
        Me.tbutCancel.Enabled = False

        ' initialize localized strings
        Me.tbutNew.Text = LangMan.GetButtonText("tbutNew", "New", LangMan.ReturnTextTypes.DefaultText)
        tbutNew.ToolTipText = LangMan.GetToolTipText("tbutNew", "Create new", LangMan.ReturnTextTypes.DefaultText)
        tbutDelete.Text = LangMan.GetButtonText("tbutDelete", "Delete", LangMan.ReturnTextTypes.DefaultText)
        tbutDelete.ToolTipText = LangMan.GetToolTipText("tbutDelete", "Delete record", LangMan.ReturnTextTypes.DefaultText)
        tbutPrint.Text = LangMan.GetButtonText("tbutPrint", "Print", LangMan.ReturnTextTypes.DefaultText)
        tbutPrint.ToolTipText = LangMan.GetToolTipText("tbutPrint", "Print screenshot", LangMan.ReturnTextTypes.DefaultText)
        tbutEdit.Text = LangMan.GetButtonText("tbutEdit", "Edit", LangMan.ReturnTextTypes.DefaultText)
        tbutEdit.ToolTipText = LangMan.GetToolTipText("tbutEdit", "Edit record", LangMan.ReturnTextTypes.DefaultText)
        tbutCancel.Text = LangMan.GetButtonText("tbutCancel", "Cancel", LangMan.ReturnTextTypes.DefaultText)
        tbutCancel.ToolTipText = LangMan.GetToolTipText("tbutCancel", "Cancel action", LangMan.ReturnTextTypes.DefaultText)
        tbutSave.Text = LangMan.GetButtonText("tbutSave", "Save", LangMan.ReturnTextTypes.DefaultText)
        tbutSave.ToolTipText = LangMan.GetToolTipText("tbutSave", "Save record", LangMan.ReturnTextTypes.DefaultText)
        tbutClose.Text = LangMan.GetButtonText("tbutClose", "Close", LangMan.ReturnTextTypes.DefaultText)
        tbutClose.ToolTipText = LangMan.GetToolTipText("tbutClose", "Close window", LangMan.ReturnTextTypes.DefaultText)
        tbutHelp.Text = LangMan.GetButtonText("tbutHelp", "Help", LangMan.ReturnTextTypes.DefaultText)


    End Sub

    ''' <summary>Represents the object which is being managed.</summary>
    Public Property BxEditableObject() As IEditable
        Get
            Return _bxEditableObject
        End Get
        Set(ByVal Value As IEditable)
            _bxEditableObject = Value
            ' This only refreshes the buttons. _state is unchanged, so assigning a new object
            ' during EDIT keeps EDIT.
            UpdateAcordingToState()
        End Set
    End Property

    ''' <summary>Represents states for object editing process (initial, active), see <c>States</c>
    ''' enum...</summary>
    ''' <seealso cref="States"></seealso>
    Public ReadOnly Property BxState() As States
        Get
            Return _state
        End Get
    End Property

    ''' <summary>Starts editing of managed object. </summary>
    ''' <remarks>A new transaction is initiated and all following operations that modify
    ''' data (insert, update and delete as well as operations to be encapsulated in a single transaction)
    ''' must happen within the transaction. If starting the edit fails, a pending transaction
    ''' is rolled back and the exception is rethrown.</remarks>
    Public Sub BxStartEdit()
        Try
            If Not _bxEditableObject Is Nothing Then
                ' Starts a new database transaction with specified isolation level.
                Talbedex.Session.BeginTransaction(BrideLia.Session.Islationlevel.ReadCommitted)
                ' start editing
                _bxEditableObject.BeginEdit()
                ' change the state to 'EDIT'
                _state = States.EDIT
                ' update presentation according to the actual state
                UpdateAcordingToState()
                ' The event is raised only after the state and buttons are updated, so
                ' handlers already see EDIT.
                RaiseEvent BxEditActivated(Me, EventArgs.Empty)
            End If
        Catch ex As Exception
            ' If BeginEdit throws, this rolls back the transaction begun above. If something
            ' fails after _state became EDIT, the state stays EDIT here; the Edit button path
            ' resets it through OnCancelEdit.
            If Talbedex.Session.IsTransactionPending Then
                Talbedex.Session.RollbackTransaction()
            End If
            Throw ex
        Finally
            ' This runs on every path, including when there is no managed object, so cached
            ' result rows are always dropped.
            Dim bxdbcommand As New CytaTor.TalbedexDbCommand("")
            bxdbcommand.removeAllCachedResultsRow()
        End Try
    End Sub

#Region "Events"
    ''' <summary>This event occurs when the edit process is activated.</summary>
    Public Event BxEditActivated(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>This event occurs when the edit process ends (successfully or not).</summary>
    Public Event BxEditEnded(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>This event occurs when data are deleted.</summary>
    Public Event BxObjectDeleted(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "Graphic services "

    ''' <summary>Paint the background of this object.</summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(pevent)

        ' painting of the border line - at the top if <c>Dock</c> is set to <c>Bottom</c>,
        ' otherwise on Y coordinate = Control height - 3 points, so line is drawn at the bottom of a control.
        Dim penY As Integer
        ' The line is two pixels thick: dark, then light below it. With the bar docked at the
        ' bottom it is drawn at y = 0 and 1. Otherwise, for a height of 24, it is drawn at y =
        ' 21 and 22.
        If Dock = DockStyle.Bottom Then
            penY = 0
        Else
            penY = Me.Size.Height - 3
        End If

        Dim pen As Pen = New Pen(Drawing.Color.FromKnownColor(Drawing.KnownColor.ControlDarkDark))
        ' The line runs across the horizontal extent of the clip rectangle.
        pevent.Graphics.DrawLine(pen, pevent.ClipRectangle.Left, penY, pevent.ClipRectangle.Right, penY)
        pen.Dispose()

        pen = New Pen(Drawing.Color.FromKnownColor(Drawing.KnownColor.ControlLightLight))
        pevent.Graphics.DrawLine(pen, pevent.ClipRectangle.Left, penY + 1, pevent.ClipRectangle.Right, penY + 1)
        pen.Dispose()

    End Sub
#End Region

#Region "State handling"
    ''' <summary>Updates enabled/disabled state of the command buttons according to the 
    '''  actual state and permissions of the current user.</summary>
    ''' <remarks>Add, edit and delete are available provided the managed object
    ''' allows them.</remarks>
    Protected Sub UpdateAcordingToState()
        ' AndAlso guards the null check, so EditAllowed, DeleteAllowed and AddAllowed are
        ' never called on Nothing. The plain And terms are all evaluated, which is harmless
        ' because they have no side effects.
        tbutEdit.Enabled = _state = States.INITIAL And _BxEditEnabled _
            And (Not _bxEditableObject Is Nothing AndAlso _bxEditableObject.EditAllowed())
        tbutSave.Enabled = _state = States.EDIT And _BxSaveEnabled
        tbutCancel.Enabled = _state = States.EDIT And _BxCancelEnabled
        ' Close is enabled only in INITIAL, so the window cannot be closed from the bar while
        ' a transaction is open.
        tbutClose.Enabled = _state = States.INITIAL
        ' TypeOf on Nothing yields False. Delete is governed by BxEditEnabled, because there
        ' is no separate delete flag.
        tbutDelete.Enabled = _state = States.INITIAL And TypeOf _bxEditableObject Is IDeletable _
            And _BxEditEnabled _
            And (Not _bxEditableObject Is Nothing AndAlso _bxEditableObject.DeleteAllowed())
        ' New needs the object to implement ICreatable, as well as BxNewEnabled and
        ' AddAllowed.
        tbutNew.Enabled = _state = States.INITIAL And _BxNewEnabled _
            And TypeOf _bxEditableObject Is ICreatable _
            And (Not _bxEditableObject Is Nothing AndAlso _bxEditableObject.AddAllowed())
    End Sub
#End Region

    ''' <summary>Determines whether Edit button menu is enabled or not.</summary>
    Public Property BxEditEnabled() As Boolean
        Get
            Return _BxEditEnabled
        End Get
        Set(ByVal Value As Boolean)
            _BxEditEnabled = Value
            UpdateAcordingToState()
        End Set
    End Property
    ''' <summary>Represents edit button state (enabled, disabled)</summary>
    Private _BxEditEnabled As Boolean = True

    ''' <summary>Determines whether Save button menu is enabled or not.</summary>
    Public Property BxSaveEnabled() As Boolean
        Get
            Return _BxSaveEnabled
        End Get
        Set(ByVal Value As Boolean)
            _BxSaveEnabled = Value
            UpdateAcordingToState()
        End Set
    End Property
    ''' <summary>Represents save button state (enabled, disabled)</summary>
    Private _BxSaveEnabled As Boolean = True

    ''' <summary>Determines whether Cancel button menu is enabled or not.</summary>
    Public Property BxCancelEnabled() As Boolean
        Get
            Return _BxCancelEnabled
        End Get
        Set(ByVal Value As Boolean)
            _BxCancelEnabled = Value
            UpdateAcordingToState()
        End Set
    End Property
    ''' <summary>Represents cancel button state (enabled, disabled)</summary>
    Private _BxCancelEnabled As Boolean = True

    ''' <summary>Determines whether New button menu is enabled or not.</summary>
    Public Property BxNewEnabled() As Boolean
        Get
            Return _BxNewEnabled
        End Get
        Set(ByVal Value As Boolean)
            _BxNewEnabled = Value
            UpdateAcordingToState()
        End Set
    End Property
    ''' <summary>Represents new button state (enabled, disabled)</summary>
    Private _BxNewEnabled As Boolean = True


    ''' <summary>Address to Help.</summary>
    Public Property HelpURL() As String
        Get
            Return _HelpURL
        End Get
        Set(ByVal Value As String)
            _HelpURL = Value
        End Set
    End Property
    ''' <summary>Represents address to the help of toolbar.</summary>
    Private _HelpURL As String

#Region "Methods"

    ''' <summary>Captures the 'ButtonClick' events for toolbar buttons.</summary>
    ''' <param name="button"></param>
    ''' <remarks> Only the most important editing buttons can be
    ''' clicked and fire the event that propagates to this method. There is corresponding parameter for
    ''' specifying the button that is to be 'clicked'. There are three possible options:
    ''' Edit, Save and Cancel </remarks>
    ''' <seealso cref="EditButtons"></seealso>
    ''' <seealso cref="ToolBar1_ButtonClick"></seealso>
    Public Sub ProgrammedButtonClick(ByVal button As EditButtonBar.EditButtons)
        ' Only the three EditButtons values map to a button, so callers must pass one of them.
        Dim args As ToolBarButtonClickEventArgs = Nothing
        Select Case button
            Case EditButtons.EDIT
                args = New ToolBarButtonClickEventArgs(tbutEdit)
            Case EditButtons.SAVE
                args = New ToolBarButtonClickEventArgs(tbutSave)
            Case EditButtons.CANCEL
                args = New ToolBarButtonClickEventArgs(tbutCancel)
        End Select
        ' This goes through the same checks as a real click, including TestLogin and the
        ' null-object check.
        ToolBar1_ButtonClick(Me, args)
    End Sub

    Private helpOwner As New Control

    ''' <summary>Performs expected actions for each button of toolbar.</summary>
    ''' <param name="sender">The toolbar object that fires the 'clicked' event.</param>
    ''' <param name="e">The specific arguments provided for 'clicked' events. Form these
    ''' arguments we can read which button is actually 'clicked' and perform the expected action. </param>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
    Handles ToolBar1.ButtonClick

        ' obtain the button from the event args
        Dim button As ToolBarButton = e.Button

        ' handle the command
        If button Is tbutClose Then
            ' Close the window and everything that applies
            ParentForm.Close()

        Else ' everything else requires that the user is correctly logged in

            ' issue an InActiveSessionException if the user is (forced) logged off
            Talbedex.Session.TestLogin()

            ' With no managed object, every button except Help returns silently. Close is
            ' handled above. TestLogin still runs first, even for Help.
            If _bxEditableObject Is Nothing Then
                If Not button Is tbutHelp Then 'works for IBxsEditableObject only (except of Close)
                    Return
                End If
            End If

            If button Is tbutNew Then
                ' Create new object and activate its editing.

                Try
                    ' Starts a new database transaction with specified isolation level.
                    Talbedex.Session.BeginTransaction(BrideLia.Session.Islationlevel.ReadCommitted)
                    ' initialize the new object
                    CType(_bxEditableObject, ICreatable).CreateNew()
                    ' change the state to 'EDIT'
                    _state = States.EDIT
                    ' update presentation according to the actual state
                    UpdateAcordingToState()
                    ' Unlike BxStartEdit, this passes the toolbar click args rather than
                    ' EventArgs.Empty.
                    RaiseEvent BxEditActivated(Me, e)
                Catch ex As Exception
                    ' Any failure while creating is rolled back and the bar returns to
                    ' INITIAL, and the error is shown in a message box.
                    OnCancelEdit()
                    Dim caption As String = LangMan.GetDialogText("data_edition", "Data edition")
                    Dim message As String = LangMan.GetDialogText("data_editing_failed_msg", "Data edition failed due to error '%1'", ex.Message)
                    MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ElseIf button Is tbutDelete Then
                ' Delete object.
                Try
                    ' Starts a new database transaction.
                    Talbedex.Session.BeginTransaction(BrideLia.Session.Islationlevel.ReadCommitted)
                    CType(_bxEditableObject, IDeletable).Delete()
                    ' commit the transaction
                    Talbedex.Session.CommitTransaction()
                    ' Deletion commits at once, and the bar stays in INITIAL.
                    RaiseEvent BxObjectDeleted(Me, e)
                Catch ex As BxInvalidDataException
                    Talbedex.Session.RollbackTransaction()
                    Dim caption As String = LangMan.GetuniversalText("delete_failed_caption", "Deletion error")
                    ' ToString includes the exception type and stack trace, while the other
                    ' branches show only Message.
                    Dim msg As String = LangMan.GetDialogText("delete_failed_msg", "Data deletion failed due to error '%1:'", ex.ToString)
                    MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Catch ex As Data.OleDb.OleDbException
                    Talbedex.Session.RollbackTransaction()
                    Dim caption As String = LangMan.GetuniversalText("delete_failed_caption", "Deletion error")
                    Dim msg As String = LangMan.GetDialogText("delete_failed_msg", "Data deletion failed due to error '%1:'", ex.Message)
                    MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Catch ex As Exception
                    ' The transaction is rolled back only if still pending, because
                    ' BeginTransaction itself may be what threw.
                    If Talbedex.Session.IsTransactionPending Then
                        Talbedex.Session.RollbackTransaction()
                    End If
                    Dim caption As String = LangMan.GetuniversalText("delete_failed_caption", "Deletion error")
                    Dim msg As String = LangMan.GetDialogText("delete_failed_msg", "Data deletion failed due to error '%1:'", ex.Message)
                    MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ElseIf button Is tbutPrint Then
                'printing
                Throw New NotImplementedException

            ElseIf button Is tbutEdit Then
                ' Start editing of the object
                Try
                    ' BxStartEdit has already rolled back and rethrown on failure.
                    ' OnCancelEdit then finds no pending transaction and only calls
                    ' CancelEdit. The session lock is taken only after a successful start.
                    BxStartEdit()
                    ' lock the session - otherwise a user can illegaly obtain the permissions to change the data
                    Talbedex.Session.IdleTimeCounterLock()
                Catch ex As Exception
                    OnCancelEdit()
                    Dim caption As String = LangMan.GetDialogText("data_edition", "Data edition")
                    Dim message As String = LangMan.GetDialogText("data_editing_failed_msg", "Data edition failed due to error '%1'", ex.Message)
                    MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ElseIf button Is tbutCancel Then
                ' Cancel editing of object
                OnCancelEdit()
                ' This releases the lock taken when editing began through the Edit button.
                Talbedex.Session.IdleTimeCounterRelease()

            ElseIf button Is tbutSave Then
                ' Save the object and end edit mode
                Try
                    ' The order matters: EndEdit writes inside the open transaction, the
                    ' commit follows, and AfterTransactionProcessing runs only after a
                    ' successful commit. If any step throws, _state stays EDIT.
                    Cursor = Cursors.WaitCursor
                    _bxEditableObject.EndEdit()
                    ' The commit runs only while a transaction is still pending, so Save also
                    ' completes when none is open.
                    If Talbedex.Session.IsTransactionPending() Then
                        Talbedex.Session.CommitTransaction()
                    End If
                    _bxEditableObject.AfterTransactionProcessing()
                    ' go to INITIAL state
                    _state = States.INITIAL
                    Cursor = Cursors.Default
                    UpdateAcordingToState()
                    RaiseEvent BxEditEnded(Me, e)
                    ' release the session lock
                    Talbedex.Session.IdleTimeCounterRelease()
                Catch ex As BxInvalidDataException
                    Cursor = Cursors.Default
                    If Not ex.MessageHandled Then
                        Dim caption As String = LangMan.GetuniversalText("save_failed_caption", "Saving error")
                        Dim msg As String = LangMan.GetDialogText("save_failed_msg", "Data saving failed due to error '%1'", ex.ToString)
                        MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ex.MessageHandled = True
                    End If

                Catch ex As BxErrorMessageException
                    Cursor = Cursors.Default
                    ' Only an exception whose Source is "cancelEdit", or a concurrency
                    ' exception, ends the edit with a rollback. Any other
                    ' BxErrorMessageException leaves the record in edit mode.
                    If ex.Source = "cancelEdit" _
                        Or TypeOf ex Is BrideLia.DataAware.BxConcurrencyException Then
                            OnCancelEdit()
                            Talbedex.Session.IdleTimeCounterRelease()
                    End If
                    MessageBox.Show(ex.Message, ex.Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Catch ex As System.Data.OleDb.OleDbException
                    Cursor = Cursors.Default
                    Dim caption As String = LangMan.GetuniversalText("save_failed_caption", "Saving error")

                    ' This error code shows the "RecordLocked" text; any other shows the
                    ' provider's own message. In every OleDb branch, edit mode and the open
                    ' transaction are kept.
                    If ex.ErrorCode = &H80040E31 Then

                        Dim msg As String = LangMan.GetDialogText("RecordLocked", "Record is locked by another user.")

                        MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Dim msg As String = LangMan.GetDialogText("save_failed_msg", "Data saving failed due to error '%1'", ex.Message)

                        MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Catch ex As ValleRo.BxSignatureException
                    ' This path rolls back and returns to INITIAL without calling CancelEdit
                    ' on the managed object.
                    Cursor = Cursors.Default
                    Talbedex.Session.RollbackTransaction()
                    _state = States.INITIAL
                    UpdateAcordingToState()
                    RaiseEvent BxEditEnded(Me, e)
                    Talbedex.Session.IdleTimeCounterRelease()
                    ' program is closing in case of errors in return from sign applet
                    If ex.SignStatus = 16 Then
                        Application.Exit()
                    Else
                        Talbedex.Session.RefreshTrees(False)
                    End If
                Catch ex As BxNoErrorMessageException
                    Cursor = Cursors.Default
                    OnCancelEdit()
                    Talbedex.Session.IdleTimeCounterRelease()
                Finally
                    ' This restores the cursor even when an exception not caught above leaves
                    ' the handler.
                    Cursor = Cursors.Default
                End Try

            ElseIf button Is tbutHelp Then
                ' An unparented Control, kept for the bar's life, serves only as the owner
                ' argument that Help.ShowHelp requires.
                Help.ShowHelp(helpOwner, Helpers.GenerateHelpFilePath(Application.StartupPath), HelpURL)
            End If
        End If
    End Sub

    ''' <summary>Handles cancellation of edit process.</summary>
    Protected Sub OnCancelEdit()
        ' Cancels pending transactions.
        If Talbedex.Session.IsTransactionPending() Then
            ' This rolls back whatever transaction is open, whether it came from New, Edit or
            ' an unfinished Save.
            Talbedex.Session.RollbackTransaction()
        End If
        ' Cancels the edit process itself.
        _bxEditableObject.CancelEdit()

        ' change the state to 'INITIAL'
        _state = States.INITIAL
        UpdateAcordingToState()
        ' Fire event
        RaiseEvent BxEditEnded(Me, EventArgs.Empty)
    End Sub

#End Region

End Class
