' Edits one function record through a data-bound view that combines an input entity, an output
' entity, an optional supply entity, a scale view, a grid of user-defined transfer-function points
' and a document-link list, all fed from FuncViewData1. The usual cycle is CreateNew or
' BxUpdateFromSource to load, BeginEdit to open the sub-views, then EndEdit or CancelEdit. EndEdit
' checks IsComplete and verifies electronic signatures before saving. Outside wizard mode it also
' holds two database reservations around the save, and it stores the signatures afterwards.
' BxChangeLayout recomputes which controls show from the input and output quantities, the output
' category, the selected transfer function and the _wizarded flag. The entity change events call
' it or rebuild the transfer-function core.
Namespace DataForm
''' <summary>
''' Each override below calls the matching member of the filtered data-view base either before or
''' after the child views, and the order differs per method.
''' </summary>
Public Class FuncView
    Inherits RenmeNia.DtViewWithFilterBase
    Implements ValleRo.IDeletable, ValleRo.IDescriptible, PriroVio.IWizardCtrl
    ''' <summary>
    ''' Set by ActivateViewInWizard and cleared in the Finally of every EndEdit, so wizard mode
    ''' lasts for one save. While it is set, the layout shows the reduced field set. EndEdit then
    ''' leaves the signature owner at -1, which skips every signature step, and it takes no database
    ''' reservations.
    ''' </summary>
    Private _wizarded As Boolean
    ''' <summary>
    ''' True only between the start and the end of CreateNew. BxUpdateFromSource reads it to choose
    ''' its reduced branch.
    ''' </summary>
    Private _createNew As Boolean = False
    ''' <summary>
    ''' True only while InitializeComponent runs. The category, quantity and transfer-function
    ''' handlers test it and ignore events raised by designer setup. The unit and range handlers do
    ''' not test it.
    ''' </summary>
    Private _initializing As Boolean = False
    ''' <summary>
    ''' Localised base caption, built once in the constructor. BxUpdateFromSource rebuilds the
    ''' caption from this value on every refresh, so the checked-out suffix never accumulates.
    ''' </summary>
    Private _bxCaption As String
    ''' <summary>
    ''' Blanked at the start of each BxUpdateFromSource and filled by BxHandleUnboundData when
    ''' FUNC.STATUS is nonzero. A non-blank value is shown in brackets after the caption.
    ''' </summary>
    Private _checkedBy As String
    Private _LinkedElectronicSignature As Boolean = False
    ''' <summary>
    ''' Win32 WM_SETREDRAW message number. A wParam of 0 stops the window from repainting, and a
    ''' nonzero wParam (here -1) allows repainting again. Each edit method pairs the two sends and
    ''' then calls Refresh.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11

    ''' <summary>
    ''' Raw user32 SendMessage import, used here only for the redraw toggle. Every call site wraps
    ''' it in an empty Try, so a failure never interrupts an edit.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function


    ''' <summary>
    ''' Builds the designer controls with _initializing set, then gives FuncViewData1 the session
    ''' before any of its lists or data sources are read. Each combo box and sub-view is then bound
    ''' to its source on FuncViewData1. The set-action combo gets two fixed items. Each pairs a
    ''' localised open or close text with a relay status value.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        _initializing = True
        InitializeComponent()
        _initializing = False

        ' Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
        FuncViewData1.Session = Talbedex.Session

        ' The list and data sources are assigned only here. Nothing below reassigns them.
        cboTransFunc.BxListSource = FuncViewData1.TransferFunctList
        cboPolyDegree.BxListSource = FuncViewData1.PolyDegreeList
        cboRepeatabilityFormula.BxListSource = FuncViewData1.RepeatabilityFormulaList
        InputEntity.BxDataSource = FuncViewData1.InputEntityData
        OutputEntity.BxDataSource = FuncViewData1.OutputEntityData
        SupplyEntity.BxDataSource = FuncViewData1.SupplyEntityData

        FuncScaleView.BxDataSource = FuncViewData1.FuncScaleData

        ' The display text comes from the language manager with an English fallback, and the relay
        ' status becomes the item's code.
        Dim lA As New ValleRo.RenleRo.ListObj(TalbedexLang.LangMan.GetuniversalText("SwitchOpen", "Opens"), ValleRo.BxConst.LogicOutputRelaisStatus.relais_open)
        Dim lB As New ValleRo.RenleRo.ListObj(TalbedexLang.LangMan.GetuniversalText("SwitchClose", "Closes"), ValleRo.BxConst.LogicOutputRelaisStatus.relais_close)

        cboSetAction.Items.Add(lA)
        cboSetAction.Items.Add(lB)

        ' Cached so that BxUpdateFromSource and the caption logic need not look it up again.
        _bxCaption = TalbedexLang.LangMan.GetFormText("FuncView", "Function", CType(1, TalbedexLang.LangMan.ReturnTextTypes))
        ' Without the scale-calibration module option, the scale view starts hidden.
        ' BxChangeLayout sets its visibility again for mass quantities without reading this
        ' option.
        If Not Talbedex.Session.GetSAMModuleOptions.OptionScaleCalibration Then
            FuncScaleView.Visible = False
            FuncScaleView.ViewVisible = False
        End If
    End Sub

    ''' <summary>
    ''' Read by EndEdit for a new function under a position, to also sign for the device created
    ''' with it.
    ''' </summary>
    Public Property LinkedElectronicSignature() As Boolean
        Get
            Return _LinkedElectronicSignature
        End Get
        Set(ByVal Value As Boolean)
            _LinkedElectronicSignature = Value
        End Set
    End Property
    ''' <summary>
    ''' The position or device that owns the function. EndEdit takes the signature owner from it
    ''' when FuncObj is Nothing or the function is a template. For a new position function with
    ''' LinkedElectronicSignature set, EndEdit also uses it to find the auto-created device.
    ''' </summary>
    Public Property OwnerObj() As ValleRo.RenleRo.Base
        Get
            Return FuncViewData1.OwnerObj
        End Get
        Set(ByVal Value As ValleRo.RenleRo.Base)
            FuncViewData1.OwnerObj = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing while the function is not yet saved. EndEdit branches on this to decide whether the
    ''' base save runs before or after the points and document links are saved.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property FuncObj() As ValleRo.RenleRo.FuncBase
        Get
            Return FuncViewData1.FuncObj
        End Get
        Set(ByVal Value As ValleRo.RenleRo.FuncBase)
            FuncViewData1.FuncObj = Value
        End Set
    End Property
    ''' <summary>
    ''' Templates skip electronic signatures in EndEdit and Delete.
    ''' </summary>
    Public ReadOnly Property FuncTemplate() As Boolean
        Get
            Return FuncViewData1.FuncTemplate
        End Get
    End Property

    ''' <summary>
    ''' Reloads the view from FuncViewData1. The document links get the function as parent, then the
    ''' base and child views refresh. The output view is skipped for a checklist. After that, the
    ''' scale units and the user-defined points and core are loaded by function code, and the layout
    ''' is redone. Both branches end by recording the current functype definitions as the originals,
    ''' including the reduced pass during CreateNew.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        _checkedBy = ""
        ' BxChangeLayout blanks this field id for switch-state and checklist functions. Each
        ' refresh therefore starts with the transfer function bound again.
        cboTransFunc.BxFieldId = "TRANSFCODE"

        ' While CreateNew runs, a refresh only clears the user-defined points. The full refresh
        ' happens once, at the end of CreateNew.
        If Not _createNew Then
            ' With no FuncObj, the document-link parent keeps its previous value, for example 0
            ' after CreateNew.
            If Not FuncViewData1.FuncObj Is Nothing Then
                DocumentLinkView.parentCode = FuncViewData1.FuncObj.FuncCode
                DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.FUNC
            End If
            MyBase.BxUpdateFromSource()
            InputEntity.BxUpdateFromSource()
            If Not FuncViewData1.IsCheckList Then
                OutputEntity.BxUpdateFromSource()
            End If
            ' Any exception from the supply refresh is discarded, so the scale, points and layout
            ' steps still run.
            Try
                SupplyEntity.BxUpdateFromSource()
            Catch
            End Try
            FuncScaleView.BxUpdateFromSource()
            ' Scale units follow the input unit text and the input 100% span text, the same values
            ' the input unit and range handlers pass.
            FuncScaleView.setUnits(InputEntity.cboUnit.Text, InputEntity.txtSpan100.Text)

            If Not FuncViewData1.IsCheckList Then
                ' Loads the userdefined transfer function points
                If Not FuncViewData1.FuncObj Is Nothing Then
                    ' Points and core are read by the stored function code. For each unit string,
                    ' the selected item's text is used, or the typed combo text when nothing is
                    ' selected.
                    UdTransferFunctionView1.UserTransferFunctionPoints = FuncViewData1.GetUserDefinedTransferFunctionPoints(FuncViewData1.FuncObj.FuncCode)
                    UdTransferFunctionView1.FunctionCore = FuncViewData1.GetFunctionCore(FuncViewData1.FuncObj.FuncCode)
                    If InputEntity.cboUnit.SelectedItem IsNot Nothing Then
                        UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.SelectedItem.ToString
                    Else
                        UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.Text
                    End If
                    If OutputEntity.cboUnit.SelectedItem IsNot Nothing Then
                        UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.SelectedItem.ToString
                    Else
                        UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.Text
                    End If
                    ' The grid is redrawn only after all four properties are set.
                    ' SetUDTransferFunctionProperties and TemplateFuncCode follow the same
                    ' sequence.
                    UdTransferFunctionView1.UpdateUIWithPointsList()
                End If
            End If
            ' Layout runs last because its decisions read the quantities, category and transfer
            ' function that were just refreshed.
            BxChangeLayout()
        Else
            UdTransferFunctionView1.UserTransferFunctionPoints = Nothing
        End If

        ' Trim makes a whitespace-only value count as blank. For example, the base Function plus a
        ' checked-out text T gives the caption Function [T].
        If Trim(_checkedBy).Length > 0 Then
            BxCaption = _bxCaption & " [" & _checkedBy & "]"
        Else
            BxCaption = _bxCaption
        End If
        FuncViewData1.SetOriginalFunctypeDefinitions()
    End Sub
    ''' <summary>
    ''' Opens edit mode in the base and the child views while repainting is off, so the controls
    ''' change state with a single repaint at the end. The output view is skipped for a checklist,
    ''' which is why CancelEdit and EndEdit test OutputEntity.BxEditActiveFlag. Errors from the
    ''' output and supply views are discarded. The Finally always re-enables redraw, refreshes and
    ''' restores the cursor.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New System.IntPtr(0), IntPtr.Zero)
            Catch
            End Try
            ' The base opens first. The input, transfer-function and scale calls are not wrapped,
            ' so their exceptions still leave BeginEdit, after the Finally has run.
            MyBase.BeginEdit()
            InputEntity.BeginEdit()
            Try
                If Not FuncViewData1.IsCheckList Then OutputEntity.BeginEdit()
            Catch
            End Try
            Try
                SupplyEntity.BeginEdit()
            Catch
            End Try
            UdTransferFunctionView1.BeginEdit()
            FuncScaleView.BeginEdit()
        Finally
            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New System.IntPtr(-1), IntPtr.Zero)
            Catch
            End Try
            Me.Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Resets the view for a brand-new function. The template code is cleared, the document links
    ''' are detached to parent 0 and reloaded, and each child view is reset. While _createNew is
    ''' set, any BxUpdateFromSource only drops the points. One full refresh runs at the end, and the
    ''' view scrolls to its top.
    ''' </summary>
    Public Overrides Sub CreateNew()

        _createNew = True

        MyBase.CreateNew()
        ' Cleared so that a template loaded earlier through TemplateFuncCode is not carried over
        ' into FuncViewData1 for the new function.
        FuncViewData1.FuncTemplateCode = 0


        'Reset DocumentLinkView to ohne Function attached Document
        DocumentLinkView.parentCode = 0

        DocumentLinkView.BxUpdateFromSource()

        InputEntity.CreateNew()
        OutputEntity.CreateNew()
        SupplyEntity.CreateNew()

        UdTransferFunctionView1.CreateNew()

        FuncScaleView.CreateNew()

        ' Cleared before the final refresh. Otherwise that refresh would also take the reduced
        ' branch and never load or lay out the view.
        _createNew = False
        BxUpdateFromSource()
        Me.AutoScrollPosition = New Point(0, 0)
    End Sub
    ''' <summary>
    ''' Leaves edit mode in the base and the child views with repainting paused, in the same order
    ''' BeginEdit used. Only the output call is guarded, by its edit flag. EndEdit also calls this
    ''' method when a signature check fails.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        Try
            Cursor.Current = Cursors.WaitCursor
            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New System.IntPtr(0), IntPtr.Zero)
            Catch
            End Try
            MyBase.CancelEdit()
            InputEntity.CancelEdit()
            ' The output is only in edit mode if BeginEdit started it, which it does not for a
            ' checklist.
            If OutputEntity.BxEditActiveFlag Then
                OutputEntity.CancelEdit()
            End If
            SupplyEntity.CancelEdit()
            UdTransferFunctionView1.CancelEdit()
            FuncScaleView.CancelEdit()
        Finally
            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New System.IntPtr(-1), IntPtr.Zero)
            Catch
            End Try
            Me.Refresh()
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Saves in stages, in this order. It resolves the signature owner, checks completeness,
    ''' verifies signatures and reserves the two database locks. It then saves each child view, then
    ''' the base record, points and document links in an order that depends on whether the function
    ''' is new. Finally it stores the signatures and releases the locks. Concurrency exceptions pass
    ''' through unchanged, and other failures in the save stages become BxNoErrorMessageException.
    ''' </summary>
    Public Overrides Sub EndEdit()
        ' A value of -1 means there is no signature owner. It stays -1 in wizard mode and whenever
        ' neither FuncObj nor OwnerObj yields a position or device, and every signature step below
        ' is then skipped.
        Dim owner As ValleRo.BxConst.QSignatureTargets = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Dim OtherOwner As ValleRo.BxConst.QSignatureTargets = CType(-1, ValleRo.BxConst.QSignatureTargets)

        Dim iOwnerCode As Integer
        Dim iOtherOwnerCode As Integer

        ' An existing non-template function asks the data layer for its owner type and code.
        ' Otherwise the owner comes from OwnerObj. For example, a new function under a position
        ' with PosCode 42 gives owner POSCODE and iOwnerCode 42.
        If (Not _wizarded AndAlso Not FuncViewData1.FuncObj Is Nothing) And Not FuncTemplate Then
            iOwnerCode = FuncViewData1.OwnerTypeAndCode(FuncViewData1.FuncObj.FuncCode, owner)
        ElseIf Not _wizarded AndAlso Not OwnerObj Is Nothing Then
            If TypeOf (OwnerObj) Is ValleRo.RenleRo.Pos Then
                iOwnerCode = CType(OwnerObj, ValleRo.RenleRo.Pos).PosCode
                owner = ValleRo.BxConst.QSignatureTargets.POSCODE
            ElseIf TypeOf (OwnerObj) Is ValleRo.RenleRo.Dev Then
                iOwnerCode = CType(OwnerObj, ValleRo.RenleRo.Dev).DevCode
                owner = ValleRo.BxConst.QSignatureTargets.DEVCODE
            End If
        End If
        ' The other owner is always the opposite kind. In that example OtherOwner becomes DEVCODE,
        ' so the linked device can be signed as well.
        If owner = ValleRo.BxConst.QSignatureTargets.POSCODE Then
            OtherOwner = ValleRo.BxConst.QSignatureTargets.DEVCODE
        ElseIf owner = ValleRo.BxConst.QSignatureTargets.DEVCODE Then
            OtherOwner = ValleRo.BxConst.QSignatureTargets.POSCODE
        End If

        ' Checked before any lock is taken or data is saved, so an incomplete form leaves nothing
        ' reserved. The thrown exception has empty texts and is flagged as handled.
        If Not IsComplete() Then
            Dim bxEx As New ValleRo.BxInvalidDataException("", "", "")
            bxEx.MessageHandled = True
            Throw bxEx
        End If

        Dim osig As ValleRo.RenleRo.Signature = Nothing
        Dim OtherEsig As ValleRo.RenleRo.Signature = Nothing

        ' Both signatures are requested before anything is written. A refusal arrives as
        ' BxSignatureException, which cancels the edit and propagates. No data has been saved and
        ' no lock has been taken at that point.
        If Not BxElectronicSignatureClientEmbedder Is Nothing _
            AndAlso owner <> -1 _
            AndAlso Not FuncTemplate Then

            Try
                osig = BxElectronicSignatureClientEmbedder.VerifySignature(ValleRo.BxConst.ApproveTypes.AccessType_model, _
                     owner, _
                     Talbedex.Session.SignatureTarget(owner, iOwnerCode, 0))

                ' The other owner code is the device or position linked to the function. For a new
                ' function under a position with LinkedElectronicSignature set, it is the device
                ' auto-created for that position. A result of 0 means there is none, and no second
                ' signature is requested.
                If TypeOf (FuncViewData1.FuncObj) Is ValleRo.RenleRo.PosFunc Then
                    iOtherOwnerCode = Talbedex.Session.GetLinkedDevCodeFromPosFuncCode(FuncViewData1.FuncObj.FuncCode)
                ElseIf TypeOf (FuncViewData1.FuncObj) Is ValleRo.RenleRo.DevFunc Then
                    iOtherOwnerCode = Talbedex.Session.GetLinkedPosCodeFromDevFuncCode(FuncViewData1.FuncObj.FuncCode)
                ElseIf FuncViewData1.FuncObj Is Nothing AndAlso _LinkedElectronicSignature _
                AndAlso TypeOf (OwnerObj) Is ValleRo.RenleRo.Pos Then
                    iOtherOwnerCode = Talbedex.Session.GetAutoCreatDevCodeFromPosCode(DirectCast(OwnerObj, ValleRo.RenleRo.Pos).PosCode)
                End If

                If iOtherOwnerCode <> 0 Then
                    OtherEsig = BxElectronicSignatureClientEmbedder.VerifySignature(ValleRo.BxConst.ApproveTypes.AccessType_model, _
                         OtherOwner, _
                         Talbedex.Session.SignatureTarget(OtherOwner, iOtherOwnerCode, 0))
                End If
            Catch esx As ValleRo.BxSignatureException
                ' Runs before the rethrow, so the view leaves edit mode.
                CancelEdit()
                Throw esx
            End Try

        End If

        ' Locks are taken only outside wizard mode. On success they are released inside the save
        ' Try, and the outer Catch releases them again on failure.
        If Not _wizarded Then
            Talbedex.Session.ReserveDataBase(BrideLia.Session.dblocks.newfunc)
            Talbedex.Session.ReserveDataBase(BrideLia.Session.dblocks.UDFunctTfnPointstable)
        End If

        Try
            Cursor.Current = Cursors.WaitCursor

            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New System.IntPtr(0), IntPtr.Zero)
            Catch
            End Try

            ' The input save has no wrapping Try. Any exception from it reaches the outer Catch
            ' and is rethrown as it is, after the locks are released.
            InputEntity.EndEdit()
            Try
                If OutputEntity.BxEditActiveFlag Then
                    ' A checklist output entity may still be in edit mode without a unit. The
                    ' first unit is picked so that its EndEdit has one.
                    If InputEntity.Quantity = ValtaRa.Constants.Quantities.CHECKLIST Then
                        If OutputEntity.cboUnit.SelectedItem Is Nothing AndAlso OutputEntity.cboUnit.Items.Count > 0 Then
                            OutputEntity.cboUnit.SelectedIndex = 0
                        End If
                    End If
                    OutputEntity.EndEdit()
                End If
            Catch ex As Exception
                ' Concurrency conflicts are rethrown with their own type. Any other failure is
                ' replaced by BxNoErrorMessageException.
                If TypeOf (ex) Is BrideLia.DataAware.BxConcurrencyException Then
                    Throw ex
                Else
                    Dim bxEx As New ValleRo.BxNoErrorMessageException
                    Throw bxEx
                End If
            End Try
            ' The supply, transfer-function and scale views follow in that order, each wrapped in
            ' the same way.
            Try
                SupplyEntity.EndEdit()
            Catch ex As Exception
                If TypeOf (ex) Is BrideLia.DataAware.BxConcurrencyException Then
                    Throw ex
                Else
                    Dim bxEx As New ValleRo.BxNoErrorMessageException
                    Throw bxEx
                End If
            End Try
            Try
                UdTransferFunctionView1.EndEdit()
            Catch ex As Exception
                If TypeOf (ex) Is BrideLia.DataAware.BxConcurrencyException Then
                    Throw ex
                Else
                    Dim bxEx As New ValleRo.BxNoErrorMessageException
                    Throw bxEx
                End If
            End Try

            Try
                FuncScaleView.EndEdit()
            Catch ex As Exception
                If TypeOf (ex) Is BrideLia.DataAware.BxConcurrencyException Then
                    Throw ex
                Else
                    Dim bxEx As New ValleRo.BxNoErrorMessageException
                    Throw bxEx
                End If
            End Try

            Try
                ' A new function has no FuncObj until the base save creates it, so here
                ' MyBase.EndEdit runs first and the following lines read FuncCode only after it.
                ' For an existing function the points and document links are saved first and the
                ' base save comes last.
                If FuncViewData1.FuncObj Is Nothing Then
                    MyBase.EndEdit()
                    If Not cboTransFunc.SelectedItem Is Nothing Then
                        'Save User-defined transfer function point
                        If DirectCast(cboTransFunc.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.TrFunTypes.Array Then
                            ' Points are saved only when the Array transfer function is selected.
                            ' The flag is True in this new-function branch and False in the
                            ' existing-function branch.
                            FuncViewData1.SaveUserDefinedTransferFunctionPoints(UdTransferFunctionView1.UserTransferFunctionPoints, True)
                        End If
                    End If

                    DocumentLinkView.parentCode = FuncViewData1.FuncObj.FuncCode
                    DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.FUNC
                    ' Document links are written only when DocumentDataChanged is set, and are
                    ' then reloaded from the source.
                    If DocumentLinkView.DocumentDataChanged Then
                        DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList, _
                                                                           DocumentLinkView.GetUpdateDocumentLinkList, _
                                                                           DocumentLinkView.GetAddDocumentLinkList, _
                                                                           DocumentLinkView.GetFriendlyName, _
                                                                           FuncViewData1.GetObjectKeyFieldValue, _
                                                                           DocumentLinkView.GetBeforeDocumentList, _
                                                                           DocumentLinkView.GetAfterDocumentList)
                        DocumentLinkView.BxUpdateFromSource()
                    End If
                Else
                    If Not cboTransFunc.SelectedItem Is Nothing Then
                        'Save User-defined transfer function point
                        If DirectCast(cboTransFunc.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.TrFunTypes.Array Then
                            FuncViewData1.SaveUserDefinedTransferFunctionPoints(UdTransferFunctionView1.UserTransferFunctionPoints, False)
                        End If
                    End If

                    DocumentLinkView.parentCode = FuncViewData1.FuncObj.FuncCode
                    DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.FUNC
                    If DocumentLinkView.DocumentDataChanged Then
                        DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList, _
                                                                           DocumentLinkView.GetUpdateDocumentLinkList, _
                                                                           DocumentLinkView.GetAddDocumentLinkList, _
                                                                           DocumentLinkView.GetFriendlyName, _
                                                                           FuncViewData1.GetObjectKeyFieldValue, _
                                                                           DocumentLinkView.GetBeforeDocumentList, _
                                                                           DocumentLinkView.GetAfterDocumentList)
                        DocumentLinkView.BxUpdateFromSource()
                    End If
                    MyBase.EndEdit()
                End If

                ' Uses the same condition as the verification step, so a signature is stored only
                ' if one was verified before the save. Each signature is stored against a new Pos
                ' or Dev object built from the code with an empty name.
                If Not BxElectronicSignatureClientEmbedder Is Nothing _
                    AndAlso owner <> -1 _
                    AndAlso Not FuncTemplate Then
                    Dim OwnerObj As ValleRo.RenleRo.Base = Nothing
                    Dim OtherOwnerObj As ValleRo.RenleRo.Base = Nothing

                    If owner = ValleRo.BxConst.QSignatureTargets.POSCODE Then
                        OwnerObj = New ValleRo.RenleRo.Pos("", iOwnerCode)
                        If iOtherOwnerCode <> 0 Then
                            OtherOwnerObj = New ValleRo.RenleRo.Dev("", iOtherOwnerCode)
                        End If
                    ElseIf owner = ValleRo.BxConst.QSignatureTargets.DEVCODE Then
                        OwnerObj = New ValleRo.RenleRo.Dev("", iOwnerCode)
                        If iOtherOwnerCode <> 0 Then
                            OtherOwnerObj = New ValleRo.RenleRo.Pos("", iOtherOwnerCode)
                        End If
                    End If

                    ' If VerifySignature returned Nothing, nothing is stored for that owner.
                    If Not osig Is Nothing AndAlso Not OwnerObj Is Nothing Then
                        BxElectronicSignatureClientEmbedder.SaveSignatureData(osig, OwnerObj, Nothing)
                    End If
                    If Not OtherEsig Is Nothing AndAlso Not OtherOwnerObj Is Nothing Then
                        BxElectronicSignatureClientEmbedder.SaveSignatureData(OtherEsig, OtherOwnerObj, Nothing)
                    End If

                End If

                ' Release on the success path. If any stage after the reservation fails, the outer
                ' Catch releases the locks again.
                If Not _wizarded Then
                    Talbedex.Session.ReleaseDataBase(BrideLia.Session.dblocks.newfunc)
                    Talbedex.Session.ReleaseDataBase(BrideLia.Session.dblocks.UDFunctTfnPointstable)
                End If
            Catch ex As Exception
                ' This wrapper also converts errors from MyBase.EndEdit, the points save, the
                ' document-link save and the signature store.
                If TypeOf (ex) Is BrideLia.DataAware.BxConcurrencyException Then
                    Throw ex
                Else
                    Dim bxEx As New ValleRo.BxNoErrorMessageException
                    Throw bxEx
                End If
            End Try
        Catch ex As Exception
            ' Reached only by failures after the locks were reserved. The completeness and
            ' signature failures are thrown before this Try. The caught exception object is
            ' rethrown.
            If Not _wizarded Then
                Talbedex.Session.ReleaseDataBase(BrideLia.Session.dblocks.newfunc)
                Talbedex.Session.ReleaseDataBase(BrideLia.Session.dblocks.UDFunctTfnPointstable)
            End If
            Throw ex
        Finally
            ' Cleared on every exit, so a wizard must call ActivateViewInWizard again before
            ' another wizard save.
            _wizarded = False
            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New System.IntPtr(-1), IntPtr.Zero)
            Catch
            End Try
            Me.Refresh()
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Public Overrides Sub BxClear()
        MyBase.BxClear()
        InputEntity.BxClear()
        OutputEntity.BxClear()
        SupplyEntity.BxClear()
        FuncScaleView.BxClear()
    End Sub

    ''' <summary>
    ''' Only FUNC.STATUS is acted on. A nonzero status builds the checked-out text from the
    ''' localised prefix and FuncViewData1.OwnerCheckedBy, while zero or Nothing blanks it. Every
    ''' table and field returns True, including those it does nothing with.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        If sTable = "FUNC" And sField = "STATUS" Then
            If Not value Is Nothing AndAlso CType(value, Integer) <> 0 Then
                _checkedBy = TalbedexLang.LangMan.GetuniversalText("checked_out_by", "Checked Out by ")
                _checkedBy = _checkedBy & " " & FuncViewData1.OwnerCheckedBy()
            Else
                _checkedBy = ""
            End If
        Else
            ' Not Handled
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing for every table and field.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        Return Nothing
    End Function

    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    ''' <summary>
    ''' For FUNC.TRANSFCODE, the old value's text is found by appending the code to a language key
    ''' with an empty fallback. For example, code 3 reads CBO-TRANSFERFUNCTION3. A code of 0 or
    ''' Nothing gives an empty string, and other fields go to the base.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        If sTable = "FUNC" AndAlso sField = "TRANSFCODE" Then
            If Not val Is Nothing AndAlso CType(val, Integer) <> 0 Then
                Return TalbedexLang.LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & val.ToString, "")
            Else
                Return ""
            End If
        Else
            Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
        End If
    End Function

    ''' <summary>
    ''' Filter mode hides the entity, scale, points and document-link views and the polynomial
    ''' combo. It makes the calibration-count label editable and adds a nothing item to the
    ''' set-action combo. The VisibleChanged and transfer-function handlers skip BxChangeLayout in
    ''' filter mode, so they do not undo these settings.
    ''' </summary>
    Public Overrides Sub BxSetContainerInCreateFilterMode()
        MyBase.BxSetContainerInCreateFilterMode()
        DocumentLinkView.Visible = False
        InputEntity.Visible = False
        OutputEntity.Visible = False
        SupplyEntity.Visible = False
        cboPolyDegree.Visible = False
        lblDtTotalCalCount.BorderStyle = BorderStyle.Fixed3D
        lblDtTotalCalCount.ReadOnly = False
        FuncScaleView.Visible = False
        FuncScaleView.ViewVisible = False
        UdTransferFunctionView1.Visible = False
        cboSetAction.Items.Add(New RenmeNia.DtComboBox.NothingItem)
        BxReCreateLayout()
    End Sub

#Region "'allgemeine Layoutanpassungen'"
    ''' <summary>
    ''' Recomputes visibility from scratch on each call. Wizard mode starts from
    ''' ShowOnlyImportantFields; otherwise every direct child is shown and the user-hidden fields
    ''' are removed. The supply, mass/scale, switch-state, checklist and points rules then apply in
    ''' that order, and later rules override earlier ones. For example, a checklist hides the
    ''' transfer function even if the category branch left it visible. Layout is suspended
    ''' throughout, and the dead band is recomputed at the end.
    ''' </summary>
    Public Sub BxChangeLayout()
        SuspendLayout()

        If _wizarded Then
            ShowOnlyImportantFields()
        Else
            ' All controls are shown first because earlier calls may have hidden some of them.
            ' Without this reset, a control hidden for one quantity would stay hidden after the
            ' quantity changed.
            For Each ctr As Control In Me.Controls
                ctr.Visible = True
            Next
            HideUserDefinedHiddenFields()
        End If
        'Supply entity
        If Not _wizarded AndAlso InputEntity.Quantity = ValleRo.BxConst.Quantities.quSupply Then
            SupplyEntity.Visible = True
        Else
            SupplyEntity.Visible = False
        End If
        'Transfer function, set point and reset point
        If InputEntity.Quantity = ValtaRa.Constants.Quantities.MASS _
          Or OutputEntity.Quantity = ValtaRa.Constants.Quantities.MASS Then
            FuncScaleView.Visible = True
            FuncScaleView.ViewVisible = True
            cboTransFunc.BxFieldId = "TRANSFCODE"
            txtSetPoint.Visible = False
            txtResetPoint.Visible = False
            lblDtDeadBand.Visible = False
            cboSetAction.Visible = False
            cboRepeatabilityFormula.Visible = False
            cboPolyDegree.Visible = False
            OutputEntity.ScaleInterval = FuncScaleView.GetScaleIntervalsForFunc

        Else
            FuncScaleView.Visible = False
            FuncScaleView.ViewVisible = False
            ' A switch-state output hides the transfer function and unbinds it with an empty field
            ' id, leaving the set and reset points visible. Any other category hides the switch
            ' fields instead.
            If OutputEntity.OutputCategoryEntity = ValtaRa.Constants.Categories.SwitchState Then
                cboPolyDegree.Visible = False
                cboTransFunc.Visible = False
                cboTransFunc.BxFieldId = ""
            Else
                cboTransFunc.BxFieldId = "TRANSFCODE"
                txtSetPoint.Visible = False
                txtResetPoint.Visible = False
                lblDtDeadBand.Visible = False
                cboSetAction.Visible = False
                cboPolyDegree.Visible = False
            End If
        End If

        'No Output Entity for a checklist
        If InputEntity.Quantity = ValtaRa.Constants.Quantities.CHECKLIST Then
            If _wizarded Then
                InputEntity.Visible = False
            End If
            OutputEntity.Visible = False
            FuncScaleView.Visible = False
            FuncScaleView.ViewVisible = False
            cboPolyDegree.Visible = False
            cboTransFunc.Visible = False
            ' An empty BxFieldId is used wherever the transfer function is hidden.
            ' BxUpdateFromSource restores TRANSFCODE on the next refresh.
            cboTransFunc.BxFieldId = ""
            txtSetPoint.Visible = False
            txtResetPoint.Visible = False
            lblDtDeadBand.Visible = False
            cboSetAction.Visible = False
            cboRepeatabilityFormula.Visible = False
        Else
            OutputEntity.Visible = True
        End If

        'Changes the Layout for user-defined transfer function
        If OutputEntity.OutputCategoryEntity <> ValtaRa.Constants.Categories.SwitchState AndAlso _
            Not cboTransFunc.SelectedItem Is Nothing AndAlso _
            DirectCast(cboTransFunc.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.TrFunTypes.Array Then
            UdTransferFunctionView1.Visible = True
            'Loads set the valid values of the span 0% and span 100% to the VS Grid.
            If _wizarded AndAlso UdTransferFunctionView1.FunctionCore Is Nothing Then
                Dim inFunctionCore As New ValleRo.BxData.FunctionCore
                If IsNumeric(InputEntity.txtspan0.Text) Then
                    inFunctionCore.Input.Min = New ValtaRa.Value(InputEntity.txtspan0.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                End If
                If IsNumeric(InputEntity.txtSpan100.Text) Then
                    inFunctionCore.Input.Max = New ValtaRa.Value(InputEntity.txtSpan100.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                End If
                If IsNumeric(OutputEntity.txtspan0.Text) Then
                    inFunctionCore.Output.Min = New ValtaRa.Value(OutputEntity.txtspan0.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                End If
                If IsNumeric(OutputEntity.txtSpan100.Text) Then
                    inFunctionCore.Output.Max = New ValtaRa.Value(OutputEntity.txtSpan100.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                End If

                UdTransferFunctionView1.FunctionCore = inFunctionCore
                If InputEntity.cboUnit.SelectedItem IsNot Nothing Then
                    UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.SelectedItem.ToString
                Else
                    UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.Text
                End If
                If OutputEntity.cboUnit.SelectedItem IsNot Nothing Then
                    UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.SelectedItem.ToString
                Else
                    UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.Text
                End If
                UdTransferFunctionView1.UpdateUIWithPointsList()
            End If
        Else
            UdTransferFunctionView1.Visible = False
        End If

        If _wizarded Then
            cboRepeatabilityFormula.Visible = False
        End If
        ' The height is reset on every pass. The document list shows only when the session permits
        ' that action code and the view is not in wizard mode.
        DocumentLinkView.Height = 118
        DocumentLinkView.Visible = Talbedex.Session.ActionAllowed(-551) And Not _wizarded

        BxReCreateLayout()

        ' Runs on every layout pass, from the current set and reset texts.
        calcDeadBand()
        ResumeLayout()
    End Sub
#End Region

#Region "'Layoutverwaltung nach InputEntity.Quantity'"
    ''' <summary>
    ''' A category change after construction rebuilds the layout, because the switch-state category
    ''' decides which fields show.
    ''' </summary>
    Private Sub OutputEntity_CategoryChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputEntity.CategoryChangedEvent
        If Not _initializing Then
            'Changes the Layout for the selected entity
            BxChangeLayout()
        End If
    End Sub
    ''' <summary>
    ''' When the output becomes mass and the input is not, the handler aligns the input. A
    ''' switch-state output category is cleared, an empty input category becomes analog variable,
    ''' and the input quantity is set to mass. It then recomputes the scale and switch flags on
    ''' FuncViewData1 and rebuilds the layout.
    ''' </summary>
    Private Sub OutputEntity_QuantityChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputEntity.QuantityChangedEvent
        If Not _initializing Then
            'Changes the Layout for the selected entity
            Dim lA As New ValleRo.RenleRo.ListObj("", ValtaRa.Constants.Quantities.MASS)
            If OutputEntity.Quantity = ValtaRa.Constants.Quantities.MASS And InputEntity.Quantity <> ValtaRa.Constants.Quantities.MASS Then
                If OutputEntity.cboCategory.SelectedItem IsNot Nothing AndAlso DirectCast(OutputEntity.cboCategory.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.Categories.SwitchState Then
                    OutputEntity.cboCategory.SelectedItem = Nothing
                End If
                If InputEntity.cboCategory.SelectedItem Is Nothing Then
                    InputEntity.cboCategory.SelectedItem = New ValleRo.RenleRo.ListObj("", ValtaRa.Constants.Categories.AnalogVariable)
                End If
                InputEntity.cboQuantity.SelectedItem = lA
            End If
            ' IsScale requires mass on both sides. For example, a mass input with a non-mass
            ' output leaves IsScale False.
            If InputEntity.Quantity = ValtaRa.Constants.Quantities.MASS And OutputEntity.Quantity = ValtaRa.Constants.Quantities.MASS Then
                FuncViewData1.IsScale = True
            Else
                FuncViewData1.IsScale = False
            End If
            If OutputEntity.Quantity = ValtaRa.Constants.Quantities.STATE Then
                FuncViewData1.IsSwitch = True
            Else
                FuncViewData1.IsSwitch = False
            End If
            BxChangeLayout()
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the output handler for the input side. A mass input pushes mass onto the output, and
    ''' the handler additionally manages the checklist state.
    ''' </summary>
    Private Sub InputEntity_QuantityChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputEntity.QuantityChangedEvent
        If Not _initializing Then
            'Changes the Layout for the selected entity
            Dim lA As New ValleRo.RenleRo.ListObj("", ValtaRa.Constants.Quantities.MASS)
            If InputEntity.Quantity = ValtaRa.Constants.Quantities.MASS And OutputEntity.Quantity <> ValtaRa.Constants.Quantities.MASS Then
                If OutputEntity.cboCategory.SelectedItem Is Nothing Then
                    OutputEntity.cboCategory.SelectedItem = New ValleRo.RenleRo.ListObj("", ValtaRa.Constants.Categories.AnalogVariable)
                End If
                OutputEntity.cboQuantity.SelectedItem = lA
            End If

            If InputEntity.Quantity = ValtaRa.Constants.Quantities.MASS And OutputEntity.Quantity = ValtaRa.Constants.Quantities.MASS Then
                FuncViewData1.IsScale = True
            Else
                FuncViewData1.IsScale = False
            End If
            ' Switching to a checklist blanks the output while editing. Switching away restarts
            ' output editing, because BeginEdit skipped the output for a checklist.
            If InputEntity.Quantity = ValtaRa.Constants.Quantities.CHECKLIST Then
                FuncViewData1.IsCheckList = True
                If BxEditActiveFlag AndAlso OutputEntity.BxEditActiveFlag Then
                    OutputEntity.OutputCategoryEntity = CType(0, ValtaRa.Constants.Categories)
                    OutputEntity.Quantity = ValtaRa.Constants.Quantities.UNDEFINED
                End If
            Else
                FuncViewData1.IsCheckList = False
                If BxEditActiveFlag AndAlso Not OutputEntity.BxEditActiveFlag Then
                    OutputEntity.BeginEdit()
                End If
            End If
            ' A checklist output is not checked for empty fields, which matches IsComplete
            ' skipping the output for a checklist.
            OutputEntity.DoNotCheckForEmptyFields = FuncViewData1.IsCheckList
            BxChangeLayout()
        End If
    End Sub
#End Region
#Region "'Änderung der Einheit in den Ein- und Ausgangsentitäten'"
    ''' <summary>
    ''' Unit and 100% span changes on the input update the scale units and the transfer-function
    ''' core. The input 0% change and the output changes update only the core.
    ''' </summary>
    Private Sub InputEntity_UnitChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputEntity.UnitChangedEvent
        FuncScaleView.setUnits(InputEntity.cboUnit.Text, InputEntity.txtSpan100.Text)
        SetUDTransferFunctionProperties()
    End Sub

    Private Sub InputEntity_Range100ChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputEntity.Range100ChangedEvent
        FuncScaleView.setUnits(InputEntity.cboUnit.Text, InputEntity.txtSpan100.Text)
        SetUDTransferFunctionProperties()
    End Sub
    Private Sub InputEntity_Range0ChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputEntity.Range0ChangedEvent
        SetUDTransferFunctionProperties()
    End Sub

    Private Sub OutputEntity_UnitChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputEntity.UnitChangedEvent
        SetUDTransferFunctionProperties()
    End Sub
    Private Sub OutputEntity_Range100ChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputEntity.Range100ChangedEvent
        SetUDTransferFunctionProperties()
    End Sub

    Private Sub OutputEntity_Range0ChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputEntity.Range0ChangedEvent
        SetUDTransferFunctionProperties()
    End Sub

    ''' <summary>
    ''' Updates the properties controls.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetUDTransferFunctionProperties()
        ' Replaces the core on every call, using the four span texts, and any span that is not
        ' numeric leaves that bound unset. For example, input 0 and 100 with output 4 and 20 give
        ' Input 0 to 100 and Output 4 to 20. The grid is then redrawn with the current unit
        ' strings.
        If Not UdTransferFunctionView1 Is Nothing Then
            Dim inFunctionCore As New ValleRo.BxData.FunctionCore
            If IsNumeric(InputEntity.txtspan0.Text) Then
                inFunctionCore.Input.Min = New ValtaRa.Value(InputEntity.txtspan0.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
            If IsNumeric(InputEntity.txtSpan100.Text) Then
                inFunctionCore.Input.Max = New ValtaRa.Value(InputEntity.txtSpan100.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
            If IsNumeric(OutputEntity.txtspan0.Text) Then
                inFunctionCore.Output.Min = New ValtaRa.Value(OutputEntity.txtspan0.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If
            If IsNumeric(OutputEntity.txtSpan100.Text) Then
                inFunctionCore.Output.Max = New ValtaRa.Value(OutputEntity.txtSpan100.Text, ValtaRa.Value.UseAwayFromZeroRounding)
            End If


            UdTransferFunctionView1.FunctionCore = inFunctionCore
            If InputEntity.cboUnit.SelectedItem IsNot Nothing Then
                UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.SelectedItem.ToString
            Else
                UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.Text
            End If
            If OutputEntity.cboUnit.SelectedItem IsNot Nothing Then
                UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.SelectedItem.ToString
            Else
                UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.Text
            End If

            UdTransferFunctionView1.UpdateUIWithPointsList()
        End If
    End Sub


#End Region
#Region "'Layout bei geänderter Teilgewichtung'"
    ''' <summary>
    ''' A division change can change the intervals that BxChangeLayout copies into
    ''' OutputEntity.ScaleInterval. The output view's own layout is therefore redone after that
    ''' copy.
    ''' </summary>
    Private Sub FuncScale_ScaleIntervalChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles FuncScaleView.ScaleDivisonChangedEvent
        BxChangeLayout()
        OutputEntity.BxChangeLayout()
    End Sub
#End Region

#Region "'Signatureverwaltung'"
    ''' <summary>
    ''' Runs only after the user confirms. When electronic signatures are on and the function is not
    ''' a template, a signature is saved for the owner and, for a position function, for its linked
    ''' device. A failed device signature throws before anything is deleted. A failed owner
    ''' signature simply skips the delete. FuncObj must be set in that case, because its FuncCode is
    ''' read.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If Me.ConfirmDelete() Then
            Dim blsig As Boolean = False
            If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature And Not FuncTemplate Then
                Dim owner As ValleRo.BxConst.QSignatureTargets
                Dim iOwnerCode As Integer = FuncViewData1.OwnerTypeAndCode(FuncViewData1.FuncObj.FuncCode, owner)
                blsig = Talbedex.SaveElectronicSignature(owner, iOwnerCode, 0)
                If TypeOf (FuncViewData1.FuncObj) Is ValleRo.RenleRo.PosFunc Then
                    Dim iOtherOwnerCode As Integer = Talbedex.Session.GetLinkedDevCodeFromPosFuncCode(FuncViewData1.FuncObj.FuncCode)
                    If iOtherOwnerCode <> 0 Then
                        If Not Talbedex.SaveElectronicSignature(ValleRo.BxConst.QSignatureTargets.DEVCODE, iOtherOwnerCode, 0) Then
                            Throw New ValleRo.BxSignatureException(TalbedexLang.LangMan.GetuniversalText("signature_notcompleted", "Electronic Signature not completed!"))
                        End If
                    End If
                End If
            Else
                blsig = True
            End If
            If blsig Then
                FuncViewData1.Delete()
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Adds the input view, and the output view unless the output category is switch-state. A
    ''' template code of -20 shows the output even then.
    ''' </summary>
    Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
        MyBase.ShowOnlyImportantFields()
        InputEntity.Visible = True
        If OutputEntity.OutputCategoryEntity <> ValtaRa.Constants.Categories.SwitchState Or _TemplateFuncCode = -20 Then
            OutputEntity.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Checks each part that applies. The input is always checked, the output unless it is a
    ''' checklist, the supply only when visible, the scale only when IsScale is set, and the points
    ''' only for the Array transfer function. A message box appears only for invalid points. The
    ''' first failing check returns False; otherwise BxIsDataValid decides.
    ''' </summary>
    Public Function IsComplete() As Boolean Implements PriroVio.IWizardCtrl.IsComplete
        If Not InputEntity.IsComplete Then Return False
        If Not FuncViewData1.IsCheckList Then
            If Not OutputEntity.IsComplete Then Return False
        End If
        If SupplyEntity.Visible Then
            If Not SupplyEntity.IsComplete Then Return False
        End If
        If FuncViewData1.IsScale Then
            If Not FuncScaleView.IsComplete Then Return False
        End If
        ' Checks if the points list are valid
        If Not cboTransFunc.SelectedItem Is Nothing Then
            If DirectCast(cboTransFunc.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.TrFunTypes.Array Then
                If Not UdTransferFunctionView1.IsValidPoints Then
                    Dim strCaption As String = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
                    Dim StrMsg As String = TalbedexLang.LangMan.GetDialogText("err_invalid_userdeftransferfunction", "User defined transfer function points should be entered in progressive order according to the span ranges. The first point must be same as Input and Output range 0% values and the last point must be equal or over to the Input and Output range 100% values.")
                    MessageBox.Show(Me, StrMsg, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If
        Return Me.BxIsDataValid
    End Function

    ''' <summary>
    ''' The children enter wizard mode first. _wizarded is then set so that the layout pass takes
    ''' the reduced branch.
    ''' </summary>
    Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
        InputEntity.ActivateViewInWizard()
        OutputEntity.ActivateViewInWizard()
        FuncScaleView.ActivateViewInWizard()
        _wizarded = True
        BxChangeLayout()
    End Sub
    ''' <summary>
    ''' Read by ShowOnlyImportantFields and set only through TemplateFuncCode.
    ''' </summary>
    Private _TemplateFuncCode As Integer = 0
    ''' <summary>
    ''' Setting this property fills the view from the template. It loads the record data, the child
    ''' entity codes, the scale code, the user-defined points and core, and the template's document
    ''' links, then redoes the layout. Assigning the same code again repeats all of these steps.
    ''' </summary>
    Property TemplateFuncCode() As Integer
        Get
            Return _TemplateFuncCode
        End Get
        Set(ByVal Value As Integer)
            _TemplateFuncCode = Value
            FuncViewData1.FuncTemplateCode = _TemplateFuncCode
            Me.BxRefreshWithData(FuncViewData1.GetFunctionTemplateData(_TemplateFuncCode))
            InputEntity.TemplateEntityCode = FuncViewData1.GetEntityCode(_TemplateFuncCode, ValtaRa.Constants.EntityRoles.Input)
            OutputEntity.TemplateEntityCode = FuncViewData1.GetEntityCode(_TemplateFuncCode, ValtaRa.Constants.EntityRoles.Output)
            SupplyEntity.TemplateEntityCode = FuncViewData1.GetEntityCode(_TemplateFuncCode, ValtaRa.Constants.EntityRoles.Supply)
            FuncScaleView.TemplateFuncScaleCode = FuncViewData1.GetFuncScaleCode(_TemplateFuncCode)

            ' Updates the user-defined transfer function function list 
            UdTransferFunctionView1.UserTransferFunctionPoints = FuncViewData1.GetUserDefinedTransferFunctionPoints(_TemplateFuncCode)
            UdTransferFunctionView1.FunctionCore = FuncViewData1.GetFunctionCore(_TemplateFuncCode)
            If InputEntity.cboUnit.SelectedItem IsNot Nothing Then
                UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.SelectedItem.ToString
            Else
                UdTransferFunctionView1.spanUnitInput = InputEntity.cboUnit.Text
            End If
            If OutputEntity.cboUnit.SelectedItem IsNot Nothing Then
                UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.SelectedItem.ToString
            Else
                UdTransferFunctionView1.spanUnitOutput = OutputEntity.cboUnit.Text
            End If
            UdTransferFunctionView1.UpdateUIWithPointsList()

            DocumentLinkView.parentCode = _TemplateFuncCode
            DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.FUNC
            ' Raised only around this refresh, so the template's links load, and lowered straight
            ' afterwards.
            DocumentLinkView.forceUpdateFromSource = True
            DocumentLinkView.BxUpdateFromSource()
            DocumentLinkView.forceUpdateFromSource = False

            BxChangeLayout()

        End Set
    End Property

    Public Function GetDescription() As String Implements ValleRo.IDescriptible.GetDescription
        Return TalbedexLang.LangMan.GetToolTipText("function_description", "Function defines position's measurement type", CType(1, TalbedexLang.LangMan.ReturnTextTypes))
    End Function

    ''' <summary>
    ''' Shows the set point minus the reset point in the dead-band label, at the larger of the two
    ''' Resolution values. Both texts must be non-empty. A lone minus sign counts as input still
    ''' being typed and empties the label. Any other non-numeric text shows an error and focuses
    ''' that box. For example, Resolutions 1 and 2 build the difference with 2. Any exception
    ''' empties the label.
    ''' </summary>
    Public Sub calcDeadBand()
        Try
            If txtSetPoint.Text <> "" And txtResetPoint.Text <> "" Then
                If Not IsNumeric(txtSetPoint.Text) And txtSetPoint.Text <> "-" Then
                    Dim strCaption As String = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
                    Dim StrMsg As String = TalbedexLang.LangMan.GetuniversalText("not_numeric", "Field does not contain numeric data")
                    MessageBox.Show(Me, StrMsg, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtSetPoint.Focus()
                ElseIf Not IsNumeric(txtResetPoint.Text) And txtResetPoint.Text <> "-" Then
                    Dim strCaption As String = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
                    Dim StrMsg As String = TalbedexLang.LangMan.GetuniversalText("not_numeric", "Field does not contain numeric data")
                    MessageBox.Show(Me, StrMsg, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtResetPoint.Focus()
                Else
                    If txtSetPoint.Text <> "-" AndAlso txtResetPoint.Text <> "-" Then
                        Dim dSetPoint As New ValtaRa.Value(txtSetPoint.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                        Dim dResetPoint As New ValtaRa.Value(txtResetPoint.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                        Dim iMaxRes As Integer = Math.Max(dSetPoint.Resolution, dResetPoint.Resolution)
                        lblDtDeadBand.Text = New ValtaRa.Value(dSetPoint.RawReading - dResetPoint.RawReading, iMaxRes, ValtaRa.Value.UseAwayFromZeroRounding).ToString
                    Else
                        lblDtDeadBand.Text = ""
                    End If
                End If
            Else
                lblDtDeadBand.Text = ""
            End If
        Catch
            lblDtDeadBand.Text = ""
        End Try
    End Sub
    ''' <summary>
    ''' Each keystroke in either point recomputes the dead band, so non-numeric text raises the
    ''' error message immediately.
    ''' </summary>
    Private Sub txtSetPoint_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSetPoint.TextChanged
        calcDeadBand()
    End Sub
    Private Sub txtResetPoint_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResetPoint.TextChanged
        calcDeadBand()
    End Sub
    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    ''' <summary>
    ''' Same localised text as the caption base, without the checked-out suffix.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return TalbedexLang.LangMan.GetFormText("FuncView", "Function", CType(1, TalbedexLang.LangMan.ReturnTextTypes))
    End Function

    ''' <summary>
    ''' Redoes the layout on becoming visible, except in filter mode, in wizard mode, or when the
    ''' grandparent control is named UIEditorForm. A missing parent makes the name check throw. That
    ''' exception is discarded and the view is treated as not being in the editor.
    ''' </summary>
    Private Sub Me_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Dim blnCalledFromUIEditor As Boolean = False
        Try
            If Me.Parent.Parent.Name = "UIEditorForm" Then
                blnCalledFromUIEditor = True
            End If
        Catch ex As Exception
        End Try

        If Me.Visible AndAlso Not BxContainerInFilterMode AndAlso Not blnCalledFromUIEditor AndAlso Not _wizarded Then
            BxChangeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Selecting a transfer function can show or hide the points grid, so the layout is redone,
    ''' except during construction or in filter mode.
    ''' </summary>
    Private Sub cboTransFunc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTransFunc.SelectedIndexChanged
        If Not _initializing AndAlso Not BxContainerInFilterMode Then
            BxChangeLayout()
        End If
    End Sub

    ''' <summary>
    ''' In wizard mode, each visible text or combo box with a positive minimum width gets a minimum
    ''' width of 100. It is then stretched to the view's right edge, less 10 pixels. For example, a
    ''' view 400 wide and a box at X 150 give a width of 240.
    ''' </summary>
    Private Sub FuncView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If _wizarded Then
            If Not Me.Parent Is Nothing Then
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is RenmeNia.DtTextBox _
                     Or TypeOf (ctrl) Is RenmeNia.DtComboBox Then
                        If ctrl.Visible Then
                            If ctrl.MinimumSize.Width > 0 Then
                                ctrl.MinimumSize = New Size(100, 0)
                                ctrl.Width = Me.Width - ctrl.Location.X - 10
                            End If
                        End If
                    End If
                Next

            End If
        End If
    End Sub

    Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
        Return True
    End Function

End Class
End Namespace
