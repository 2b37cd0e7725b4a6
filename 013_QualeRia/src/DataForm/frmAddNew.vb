' Hosts a view control in a dialog for adding one new record, and wraps the edit in a session
' transaction. The constructor begins that transaction only when none is already pending. OnLoad
' creates the record and sizes the form around the view. OnShown applies setup specific to each
' view type. OK ends the edit and commits, while Cancel or closing the form rolls back. The
' transactFlag field records whether this form started the transaction, and only then does the
' form commit it or roll it back.
Imports BrideLia.Session
Imports System.Windows.Forms
Imports ValleRo
Imports ValleRo.ElectronicSignature

Namespace DataForm
Public Class frmAddNew

#Region " Private attributes "
    ''' <summary>
    ''' The edited view. It is added to panEditTarget in OnLoad, and Cancel and OK call CancelEdit
    ''' and EndEdit on it.
    ''' </summary>
    Private _targetObject As RenmeNia.DtViewBase
    ''' <summary>
    ''' True only while a transaction this form began is still open. A transaction that was already
    ''' pending is never committed or rolled back here.
    ''' </summary>
    Private transactFlag As Boolean
    ''' <summary>
    ''' When True, OnLoad skips setting HiddenFieldServices and calling CreateNew.
    ''' </summary>
    Private _alreadyCreated As Boolean
    ''' <summary>
    ''' Optional image list. It is passed to CalibModelView or CalModuleModelView targets in OnLoad.
    ''' </summary>
    Private ilsObjects As System.Windows.Forms.ImageList = Nothing
#End Region

#Region " Constructors "
    Public Sub New(ByVal targetObject As RenmeNia.DtViewBase, ByVal ilsObjects As System.Windows.Forms.ImageList)
        ' Chains to the transaction-starting constructor and then stores the image list, so
        ' ilsObjects is set after the transaction has begun.
        Me.new(targetObject, False)
        Me.ilsObjects = ilsObjects
    End Sub

    Public Sub New(ByVal targetObject As RenmeNia.DtViewBase)
        Me.new(targetObject, False)
    End Sub

    ''' <summary>
    ''' With alreadyCreated True, the target already holds the new record and OnLoad skips
    ''' CreateNew.
    ''' </summary>
    Public Sub New(ByVal targetObject As RenmeNia.DtViewBase, ByVal alreadyCreated As Boolean)
        Me.new()
        _targetObject = targetObject
        _alreadyCreated = alreadyCreated
        'Begin transaction
        Try
            ' If an outer transaction is open, this dialog joins it and leaves committing to
            ' whichever code began it.
            If Not Talbedex.Session.IsTransactionPending Then
                Talbedex.Session.BeginTransaction()
                transactFlag = True
            Else
                transactFlag = False
            End If
        Catch ex As ApplicationException
            ' Rolls back only if the flag was already set, then closes the form and rethrows so
            ' the caller sees the failure.
            If transactFlag Then
                Talbedex.Session.RollbackTransaction()
                transactFlag = False
            End If
            Me.Close()
            Throw ex
        End Try
    End Sub

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub
#End Region

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click


        Talbedex.Session.TestLogin()


        ' Rolls back only a transaction this form began, and clears the flag so OnClosing does not
        ' roll back a second time.
        If transactFlag Then
            Talbedex.Session.RollbackTransaction()
            transactFlag = False
        End If
        _targetObject.CancelEdit()
        Me.Close()

    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOk.Click

        Talbedex.Session.TestLogin()


        Try
            ' With the result left at None, a failure path that sets no result keeps the dialog
            ' open. For example, a BxInvalidDataException is caught silently, so the user can
            ' correct the input and press OK again.
            Me.DialogResult = Windows.Forms.DialogResult.None
            _targetObject.EndEdit()
            ' The commit happens only after EndEdit succeeds. If EndEdit throws, the transaction
            ' stays open, and OnClosing later rolls it back.
            If transactFlag Then
                Talbedex.Session.CommitTransaction()
                transactFlag = False
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()


        Catch ex As BxErrorMessageException
            Windows.Forms.MessageBox.Show(ex.Message, ex.Caption)

        Catch ex As BxInvalidDataException

        Catch ex As System.Data.OleDb.OleDbException
            Dim strCaption As String
            Dim strMessage As String

            ' This specific error code is reported with the localized record-locked message. Any
            ' other OleDb error shows its raw message.
            If ex.ErrorCode = -2147217871 Then
                strCaption = TalbedexLang.LangMan.GetuniversalText("save_failed_caption", "Saving error")
                strMessage = TalbedexLang.LangMan.GetDialogText("RecordLocked", "Record is locked by another user.")
                Windows.Forms.MessageBox.Show(strMessage, strCaption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

            Else
                Windows.Forms.MessageBox.Show(ex.Message, "Error occured", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If

        Catch ex As BxSignatureException
            ' If the signature module is not initialized, the whole application exits instead of
            ' just this dialog.
            If ex.SignStatus = BxeSignStatus.SignModuleNotInitialized Then
                Windows.Forms.Application.Exit()
                Exit Sub
            End If
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Catches every way of closing, including the title bar and the error paths. After a
        ' successful OK, transactFlag is already False, so nothing is rolled back.
        If transactFlag Then
            If Talbedex.Session.IsTransactionPending() Then
                Talbedex.Session.RollbackTransaction()
                transactFlag = False
            End If
        End If
        MyBase.OnClosing(e)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Try
            With _targetObject
                If Me.ilsObjects IsNot Nothing Then
                    If TypeOf (_targetObject) Is CalibModelView Then
                        CType(_targetObject, CalibModelView).ImageList = Me.ilsObjects
                    ElseIf TypeOf (_targetObject) Is CalModuleModelView Then
                        CType(_targetObject, CalModuleModelView).ImageList = Me.ilsObjects
                    End If
                End If

                .BxElectronicSignatureClientEmbedder = Talbedex.ElectronicSignatureHandler
                ' Scrolling stays off while the form is sized to the view, and is turned on again
                ' after docking.
                .AutoScroll = False

                ' Hidden-field services must be in place before CreateNew creates the record.
                If Not _alreadyCreated Then
                    .HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices()
                    .CreateNew()
                End If

                Me.panEditTarget.Controls.Add(_targetObject)
                ' The form takes the view's size. Then 16 is added to the width, and the button
                ' panel's height is added to the height.
                Me.ClientSize = .Size

                ' The + 16 is to take in account the edit form border
                Me.Width += 16
                Me.Height += Me.panButtons.Size.Height

                ' Caps the height at two thirds of the primary screen. On a 1080-pixel-high
                ' screen, the limit is 720, and the view then scrolls.
                If Me.Height > Screen.PrimaryScreen.Bounds.Height / 1.5 Then
                    Me.Height = CInt(Screen.PrimaryScreen.Bounds.Height / 1.5)
                End If

                .Dock = DockStyle.Fill
                .AutoScroll = True
            End With
            Me.Text = TalbedexLang.LangMan.GetDialogText("add_new_1_arg", "Add new %1", _targetObject.Text)

        Catch ex As OleDb.OleDbException
            ' On this error code, the form rolls back its own transaction, reports a locked
            ' record, and closes. Other OleDb errors are rethrown.
            If ex.ErrorCode = -2147217871 Then
                If transactFlag Then
                    Talbedex.Session.RollbackTransaction()
                    transactFlag = False
                End If
                Dim strCaption As String = TalbedexLang.LangMan.GetuniversalText("save_failed_caption", "Saving error")
                Dim strMessage As String = TalbedexLang.LangMan.GetDialogText("RecordLocked", "Record is locked by another user.")
                Windows.Forms.MessageBox.Show(strMessage, strCaption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Me.Close()
            Else
                Throw ex
            End If

        Catch ex As ApplicationException
            If transactFlag Then
                Talbedex.Session.RollbackTransaction()
                transactFlag = False
            End If
            Me.Close()
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Runs once the form is first shown, which is after OnLoad has added and docked the view. It
    ''' then calls setup on the view that matches the target's concrete type. Other view types get
    ''' no extra setup.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)

        If TypeOf (_targetObject) Is FuncView Then
            CType(_targetObject, FuncView).InputEntity.BxChangeLayout()
            CType(_targetObject, FuncView).OutputEntity.BxChangeLayout()

        ElseIf TypeOf (_targetObject) Is PosView Then
            CType(_targetObject, PosView).SetAccessibilityPermission()
            CType(_targetObject, PosView).SetPlantEdition()

        ElseIf TypeOf (_targetObject) Is DevView Then
            CType(_targetObject, DevView).SetAccessibilityPermission()

        ElseIf TypeOf (_targetObject) Is PlantView Then
            CType(_targetObject, PlantView).SetAccessibilityPermission()

        ElseIf TypeOf (_targetObject) Is CalibView Then
            CType(_targetObject, CalibView).SetAccessibilityPermission()

        ElseIf TypeOf (_targetObject) Is CalModuleView Then
            CType(_targetObject, CalModuleView).SetAccessibilityPermission()

        End If
    End Sub
End Class
End Namespace
