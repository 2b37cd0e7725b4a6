#Region " Imports "

Imports System.ComponentModel
Imports ValleRo
Imports ValtaRa
Imports ValtaRa.Constants
Imports ValleRoExt
Imports BxLibCS
Imports FensaVik
Imports AldeNex

#End Region
Namespace DataAware
    Public NotInheritable Class FuncViewData
        Inherits DataFormBase
        Implements IDeletable

#Region " Constructor and Dispose "

        ''' <summary>
        ''' Dispose typed DB-Helper and special List Objects because they are members of this class
        ''' </summary>
        ''' <param name="disposing"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The member helpers and lists are disposed before the base class releases its own
            ' resources.
            If disposing Then
                _dalFunction.Dispose()

                _EventClassList.Dispose()
                _TransferFunctList.Dispose()
                _PolyDegreeList.Dispose()
                _RepeatabilityFormulaList.Dispose()
                _InputEntityData.Dispose()
                _OutputEntityData.Dispose()
                _SupplyEntityData.Dispose()
                _FuncScaleData.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(session As DataAwareSession)
            MyBase.New(Nothing)
            _dalFunction = New dalFunction
            _EventClassList = New GeneralListBuilder("EVENTCLASS", "VALUE", "CODE")
            _TransferFunctList = New GeneralListBuilder("TRANSFERFUNCTION", "VALUE", "CODE")
            _PolyDegreeList = New GeneralListBuilder("POLYDEGREE", "VALUE", "CODE")
            _RepeatabilityFormulaList = New FormulaList()
            _RepeatabilityFormulaList.FormulaType = FormulaTypes.STD_DEVIATION
            _InputEntityData = New FuncIOEntityData(session)
            _OutputEntityData = New FuncIOEntityData(session)
            _SupplyEntityData = New FuncIOEntityData(session)
            _FuncScaleData = New FuncScaleData(session)

            ' Setup SQL statements. Parameters must be added explicitly.
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            selFuncDataCommand = New OleDb.OleDbCommand("SELECT * FROM FUNC WHERE(FUNCCODE = ?) ")
            ' OleDb binds the ? placeholders by position, not by name. Parameters must be added in
            ' the order the placeholders appear in the SQL.
            selFuncDataCommand.Parameters.Add(New OleDb.OleDbParameter("FUNCCODE", OleDb.OleDbType.Integer))
            selEntitityCommand = New OleDb.OleDbCommand("SELECT ENTITY.CODE, ENTITY.ENTITYROLECODE " & _
                                                        "FROM ENTITY INNER JOIN FUNC ON ENTITY.FUNCCODE = FUNC.FUNCCODE " & _
                                                        "WHERE (FUNC.FUNCCODE = ?) AND (ENTITY.ENTITYROLECODE = ?)")
            ' FUNCCODE must be added before ENTITYROLECODE to match the placeholder order in the
            ' WHERE clause.
            selEntitityCommand.Parameters.Add(New OleDb.OleDbParameter("FUNCCODE", OleDb.OleDbType.Integer))
            selEntitityCommand.Parameters.Add(New OleDb.OleDbParameter("ENTITYROLECODE", OleDb.OleDbType.Integer))

            selFuncScaleCommand = New OleDb.OleDbCommand("SELECT FUNCSCALE.CODE " & _
                                                         "FROM FUNCSCALE INNER JOIN FUNC ON FUNCSCALE.FUNCCODE = FUNC.FUNCCODE " & _
                                                         "WHERE (FUNC.FUNCCODE = ?) ")
            selFuncScaleCommand.Parameters.Add(New OleDb.OleDbParameter("FUNCCODE", OleDb.OleDbType.Integer))
            Me.Session = session


        End Sub

#End Region

#Region " Members "

        Friend Shadows Property _dalFunction() As dalFunction
            Get
                ' DirectCast throws if the base _dal holds any type other than dalFunction.
                Return DirectCast(_dal, dalFunction)
            End Get
            Set(ByVal Value As dalFunction)
                _dal = Value
            End Set
        End Property

        Private selFuncDataCommand As IDbCommand
        Private selEntitityCommand As IDbCommand
        Private selFuncScaleCommand As IDbCommand

        ' Selected object
        Private _Wizarded As Boolean = False
        Private _FuncTemplate As Boolean = False                        ' flag that indicates that this is a function template
        Private _FuncTemplateCode As Integer = -20                       ' Funccode to copy the contents from. Set to 0 if a FuncTemplateCode = 0 for empty function

        Private _ownerObj As RenleRo.Base                         ' object to which this function belongs

        Private _isScale As Boolean                             ' True if this procedure is a scale procedure
        Private _isSwitch As Boolean                            ' True if this procedure is a switch procedure
        Private _isCheckList As Boolean                         ' true if this is a checklist
        Private _isOrigCheckList As Boolean = False                     ' stores original setting of this fucntion type settings
        Private _isOrigSwitch As Boolean = False                        ' stores original setting of this fucntion type settings
        Private _isOrigScale As Boolean = False                         ' stores original setting of this fucntion type settings

        Private _InputEntityData As FuncIOEntityData            ' Helper object with Input  side function unit business data
        Private _OutputEntityData As FuncIOEntityData           ' Helper object with Output side function unit business data
        Private _SupplyEntityData As FuncIOEntityData        ' Special entity for device scalins
        Private _FuncScaleData As FuncScaleData

        Private _EventClassList As GeneralListBuilder           ' Special list object that encapsulates access to event classification
        Private _TransferFunctList As GeneralListBuilder        ' Special list object that encapulates access to calibration functions
        Private _RepeatabilityFormulaList As FormulaList        ' Special list object for function repeatability formulae
        ''' <summary>
        ''' List of polynom degrees for interchanger transfer function
        ''' </summary>
        Private _PolyDegreeList As GeneralListBuilder

#End Region

#Region " Properties "

        ''' <summary>
        ''' Set Session and assign Session to all List objects of this class
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(False)>
        Public Overrides Property Session() As DataAwareSession
            Get
                Return MyBase.Session
            End Get
            Set(ByVal Value As DataAwareSession)
                ' The lists and helper objects are given the same session, so their queries use
                ' this form's connection and transaction.
                MyBase.Session = Value
                _EventClassList.Session = MyBase.Session
                _TransferFunctList.Session = MyBase.Session
                _PolyDegreeList.Session = MyBase.Session
                _RepeatabilityFormulaList.Session = MyBase.Session
                _InputEntityData.Session = MyBase.Session
                _OutputEntityData.Session = MyBase.Session
                _SupplyEntityData.Session = MyBase.Session
                _FuncScaleData.Session = MyBase.Session
            End Set
        End Property

#Region " Object accessors "

        Protected Overrides Function GetDataSet() As System.Data.DataSet
            Return _dalFunction.DsFunction1
        End Function

        Protected Overrides Sub TypeSupported(ByVal baseObj As RenleRo.Base)
            If TypeOf baseObj IsNot RenleRo.FuncBase Then
                Throw New NotSupportedException(Me.GetType.ToString & " can't handle objects of type" & baseObj.GetType.ToString)
            End If
            If FuncTemplate Then
                ' Templates need their own action right. The procedure actions below do not grant
                ' access to templates.
                If Not _session.ActionAllowed(ActionCodes.FUNCTION_TEMPLATE_MAINTAIN) Then
                    Throw New BxAccessDeniedException(_session.UIText)
                End If
            Else
                ' And evaluates all four checks. Access is denied only when the user has none of
                ' the four actions.
                If Not _session.ActionAllowed(ActionCodes.FUNCTION_VIEW) And _
                   Not _session.ActionAllowed(ActionCodes.FUNCTION_EDIT) And _
                   Not _session.ActionAllowed(ActionCodes.FUNCTION_ADD) And _
                   Not _session.ActionAllowed(ActionCodes.FUNCTION_DELETE) Then
                    Throw New BxAccessDeniedException(_session.UIText)
                End If
            End If
        End Sub

#End Region

#Region " Property related functions "

        ''' <summary>
        ''' Properties that exposes The currently selected function object
        ''' </summary>
        <Browsable(False)>
        Public Property FuncObj() As RenleRo.FuncBase
            Get
                Return DirectCast(_bxBaseObj, RenleRo.FuncBase)
            End Get
            Set(ByVal Value As RenleRo.FuncBase)
                ' A repeated clear is ignored. Otherwise the helpers follow the new object's
                ' FuncCode, or 0 when the object is cleared.
                If (_bxBaseObj Is Nothing) And (Value Is Nothing) Then
                    Exit Property
                End If
                _bxBaseObj = Value
                If Not Value Is Nothing Then
                    _InputEntityData.FuncCode = Value.FuncCode
                    _OutputEntityData.FuncCode = Value.FuncCode
                    _SupplyEntityData.FuncCode = Value.FuncCode
                    _FuncScaleData.FuncCode = Value.FuncCode

                Else
                    _InputEntityData.FuncCode = 0
                    _OutputEntityData.FuncCode = 0
                    _SupplyEntityData.FuncCode = 0
                    _FuncScaleData.FuncCode = 0
                End If
            End Set
        End Property

        ''' <summary>
        ''' property to let othe clases which have another GUI (wizard) to set and query the state of this class
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property Wizarded() As Boolean
            Get
                Return _Wizarded
            End Get
            Set(ByVal Value As Boolean)
                _Wizarded = Value
            End Set
        End Property

        ''' <summary>
        ''' Property that indicates if this is a procedure template
        ''' Must be set prior to insert activity
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property FuncTemplate() As Boolean
            Get
                Return _FuncTemplate
            End Get
            Set(ByVal Value As Boolean)
                _FuncTemplate = Value
            End Set
        End Property

        ''' <summary>
        ''' Property that finally sets the code from the tabcontrol if a copy is to be made
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property FuncTemplateCode() As Integer
            Get
                Return _FuncTemplateCode
            End Get
            Set(ByVal Value As Integer)
                _FuncTemplateCode = Value
            End Set
        End Property

#End Region

#End Region

#Region " Manage Editing of Data "

        ''' <summary>
        ''' Method that indicates if the current function acitivity is editable under the current status
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Overrides Function EditAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.FUNCTION_EDIT) AndAlso FuncObj IsNot Nothing AndAlso _
               DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", FuncObj.FuncCode, Me.Session.User.UserID, Me.Session)
        End Function

        ''' <summary>
        ''' Method which indicates if new function objects can be added
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Overrides Function AddAllowed() As Boolean
            Try
                If TypeOf _ownerObj Is RenleRo.Pos Then
                    Me.Session.TestItemCountLimits(TargetTypes.PositionFunction)
                ElseIf TypeOf _ownerObj Is RenleRo.Dev Then
                    Me.Session.TestItemCountLimits(TargetTypes.DeviceFunction)
                End If
                ' Any exception, including one raised by the item count test above, makes adding
                ' not allowed rather than propagating. Or is safe here because the right-hand side
                ' guards FuncObj itself.
                Return _session.ActionAllowed(ActionCodes.FUNCTION_ADD) AndAlso (FuncObj Is Nothing _
                    Or (FuncObj IsNot Nothing AndAlso _
                        DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", FuncObj.FuncCode, Me.Session.User.UserID, Me.Session)))
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Method that indicates if the current procedure activity is deleteable under the current status of the application
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Overrides Function DeleteAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.FUNCTION_DELETE) AndAlso FuncObj IsNot Nothing AndAlso _
              DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", FuncObj.FuncCode, Me.Session.User.UserID, Me.Session)
        End Function

#End Region

#Region " Loading function data and its underlying objects "

        ''' <summary>
        ''' Property that exposes the current functions owner object (if any)
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property OwnerObj() As RenleRo.Base
            Get
                Return _ownerObj
            End Get
            Set(ByVal Value As RenleRo.Base)
                _ownerObj = Value
            End Set
        End Property

        ''' <summary>
        ''' Property that reflects the current state procedure type 
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property IsScale() As Boolean
            Get
                Return _isScale
            End Get
            Set(ByVal Value As Boolean)
                _isScale = Value
            End Set
        End Property

        ''' <summary>
        ''' Property that reflects the current state procedure type 
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property IsSwitch() As Boolean
            Get
                Return _isSwitch
            End Get
            Set(ByVal Value As Boolean)
                _isSwitch = Value
            End Set
        End Property

        ''' <summary>
        ''' Property that reflects the current state procedure type (check list)
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property IsCheckList() As Boolean
            Get
                Return _isCheckList
            End Get
            Set(ByVal Value As Boolean)
                _isCheckList = Value
            End Set
        End Property

        ''' <summary>
        ''' Method to enable the code in other classes to store the original functype definition
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetOriginalFunctypeDefinitions()
            _isOrigCheckList = _isCheckList
            _isOrigSwitch = _isSwitch
            _isOrigScale = _isScale
        End Sub

        ''' <summary>
        ''' Method executes a query and transfers the result into the column context buffers via the Dataadapter used in this class
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub ExecuteQuery(ByVal currentState As States)

            ' A new row starts with fixed defaults for status, calibration count, transfer
            ' function and repeatability formula. StoreChanges later fills in the owner, channel
            ' and event class.
            If currentState = States.ADD_NEW Then
                ' add a new empty row to the dataset and initialize some columns with constant values
                Dim dr As dsFunction.FUNCRow = _dalFunction.DsFunction1.FUNC.NewFUNCRow()
                dr.STATUS = 0
                dr.CALCNT = 0
                dr.TRANSFCODE = 2
                dr.REPEATABILITYFORMULACODE = 11

                _dalFunction.DsFunction1.FUNC.AddFUNCRow(dr)
            ElseIf currentState = States.READ Or currentState = States.EDIT Then
                '' Execute query from the primary table data adapter of the typed DAL object
                With _dalFunction.daFunction
                    '' The select command should already be set to return a collection including the desired record

                    .SelectCommand.Parameters("FUNCCODE").Value = FuncObj.FuncCode
                    .Fill(_dalFunction.DsFunction1, "FUNC")

                End With
                ' The owner is reloaded from the database, replacing any OwnerObj set by the
                ' caller.
                _ownerObj = _session.DbhFunction.GetFuncOwner(FuncObj.FuncCode)

                _InputEntityData.EntitityCode = GetEntityCode(FuncObj.FuncCode, EntityRoles.INPUT)
                _InputEntityData.FuncCode = FuncObj.FuncCode
                _OutputEntityData.EntitityCode = GetEntityCode(FuncObj.FuncCode, EntityRoles.OUTPUT)
                _OutputEntityData.FuncCode = FuncObj.FuncCode

                _SupplyEntityData.EntitityCode = GetEntityCode(FuncObj.FuncCode, EntityRoles.Supply)
                _SupplyEntityData.FuncCode = FuncObj.FuncCode

                ' A procedure without a scale row gets FuncScaleCode 0.
                _FuncScaleData.FuncScaleCode = GetFuncScaleCode(FuncObj.FuncCode)
                _FuncScaleData.FuncCode = FuncObj.FuncCode
            Else
                Throw New NotSupportedException
            End If
        End Sub

        ''' <summary>
        ''' method thatvalidates all changes
        ''' </summary>
        ''' <param name="dataFromUI">Generic data container</param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
            ' The item count limit is tested only when adding. Edits to existing procedures are
            ' not limited.
            If currentState = States.ADD_NEW Then
                If TypeOf _ownerObj Is RenleRo.Pos Then
                    Me.Session.TestItemCountLimits(TargetTypes.PositionFunction)
                ElseIf TypeOf _ownerObj Is RenleRo.Dev Then
                    Me.Session.TestItemCountLimits(TargetTypes.DeviceFunction)
                End If
            End If
            Dim initccnt As String
            initccnt = dataFromUI("FUNC")("INITCCNT").ToString()
            ' Val reads only a leading number. For example, "-3" is rejected, while "abc" or an
            ' empty value gives 0 and passes.
            If Val(initccnt) < 0 Then
                Throw New BxInvalidDataException("FUNC", "INITCCNT", _session.UIText.GetMessageText("err_negative_value", _
                    "A negative value is not allowed."))
            End If
        End Sub

        ''' <summary>
        ''' Function writes data from an external source to the object
        ''' The difference between this version and the inherited version is that the procedure type settings
        ''' are stored in this method.
        ''' </summary>
        ''' <param name="dataFromUI"></param>
        ''' <param name="currentState"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)

            dataFromUI("FUNC").UpdateToDataset(_dalFunction.DsFunction1)
            ''If the Output Category entity is an event, then set the EVENTCLASSCODE in the database to indicate an Event
            '' Set procedure type flags

            If _OutputEntityData.OutputCategoryEntity = ValtaRa.Constants.Categories.SwitchState Then
                _dalFunction.DsFunction1.FUNC(0).EVENTCLASSCODE = 2
            ElseIf IsScale Then
                _dalFunction.DsFunction1.FUNC(0).EVENTCLASSCODE = 3
            ElseIf IsCheckList Then
                _dalFunction.DsFunction1.FUNC(0).EVENTCLASSCODE = 5
            Else
                _dalFunction.DsFunction1.FUNC(0).EVENTCLASSCODE = 1
            End If

            Try
                If currentState = States.ADD_NEW Then
                    ' The force-refresh flag is set for the whole insert and cleared at the very end
                    ' of this method. The Finally below also clears it when an exception occurs in
                    ' between.
                    _session.SetForceRefresh(True)
                    'The code below handles parent code numbers that span more than 1 table. 
                    Dim parentCode As Integer
                    If TypeOf _ownerObj Is RenleRo.Pos Then
                        _dalFunction.DsFunction1.FUNC(0).POSCODE = DirectCast(_ownerObj, RenleRo.Pos).PosCode
                        parentCode = DirectCast(_ownerObj, RenleRo.Pos).PosCode
                        ' The new channel number is one above the highest number already used by this
                        ' owner. For example, existing channels 1, 2 and 5 give 6, so numbers are not
                        ' reused to fill gaps.
                        Dim tgtChannelNmbr As Integer = DbhGeneral.GetMAXValueWhereX(parentCode.ToString(), _
                            "CHANNELNUMBER", "FUNC", "POSCODE", Me.Session)
                        tgtChannelNmbr = tgtChannelNmbr + 1
                        _dalFunction.DsFunction1.FUNC(0).CHANNELNUMBER = tgtChannelNmbr
                    ElseIf TypeOf _ownerObj Is RenleRo.Dev Then
                        _dalFunction.DsFunction1.FUNC(0).DEVCODE = DirectCast(_ownerObj, RenleRo.Dev).DevCode
                        parentCode = DirectCast(_ownerObj, RenleRo.Dev).DevCode
                        Dim tgtChannelNmbr As Integer = DbhGeneral.GetMAXValueWhereX(parentCode.ToString(), _
                            "CHANNELNUMBER", "FUNC", "DEVCODE", Me.Session)
                        tgtChannelNmbr = tgtChannelNmbr + 1
                        _dalFunction.DsFunction1.FUNC(0).CHANNELNUMBER = tgtChannelNmbr
                    Else
                        _dalFunction.DsFunction1.FUNC(0).CHANNELNUMBER = 1
                        _dalFunction.DsFunction1.FUNC(0).TEMPLATE = 1
                    End If
                Else
                End If

                ' The modify time is taken from the local clock just before the update, and the linked
                ' copy receives the same value.
                _dalFunction.DsFunction1.FUNC(0).LASTMODIFYTIME = System.DateTime.Now

                '' Commit to the database using the primary table in the typed dataset
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Try
                    _dalFunction.daFunction.Update(_dalFunction.DsFunction1)
                    If currentState = States.ADD_NEW Then
                        ' For a new record, the in-memory row has no FUNCCODE until the insert is
                        ' done. The code of the last added row is read back inside the same
                        ' transaction, and the dataset is refilled with that one row, so FUNC(0)
                        ' carries the stored key from here on.
                        Dim tgtCode As Integer = ValleRo.Helpers.GetCodeForLastAddedRecord("FUNC", "FUNCCODE", _session.DbConnection, _session.DbTransaction)
                        ' Bind the data to the UI
                        _dalFunction.DsFunction1.Clear()
                        _dalFunction.daFunction.SelectCommand.Parameters("FUNCCODE").Value = tgtCode
                        _dalFunction.daFunction.Fill(_dalFunction.DsFunction1, "FUNC")

                        'Copy the function template if this is a template
                        If FuncTemplate Then
                            If FuncTemplateCode <> 0 Then 'Copy procedure 
                                Session.DbhFunction.CopyProcedure(FuncTemplateCode, tgtCode, True, _session.DbConnection, _session.DbTransaction)
                            Else
                                ' Add empty procedure
                                Session.DbhFunction.InsertEmptyProcedure(True, tgtCode, IsSwitch, IsScale, IsCheckList, Session.UIText.GetuniversalText("Procedure", "Procedure"), _session.DbConnection, _session.DbTransaction)
                            End If
                        End If
                    Else
                        'in edit mode also update function type settings
                        If _isOrigCheckList <> _isCheckList Or _
                        _isOrigSwitch <> _isSwitch Or _
                        _isOrigScale <> _isScale Then
                            _session.DbhFunction.UpdateProcedureDefaults _
                                (_dalFunction.DsFunction1.FUNC(0).FUNCCODE, _
                                _isSwitch, _isScale, _isCheckList, _session.DbConnection, _session.DbTransaction)
                        End If

                    End If
            Catch ex As Exception
                Throw ex
            End Try


            ' ''''''''''''''''''''''''''''''''''''''''''
            ' Save the data in the object classes
            ' ''''''''''''''''''''''''''''''''''''''''''

            If currentState = States.ADD_NEW Then
                If TypeOf _ownerObj Is RenleRo.Pos Then
                    _bxBaseObj = New RenleRo.PosFunc(_dalFunction.DsFunction1.FUNC(0).NAME, _dalFunction.DsFunction1.FUNC(0).FUNCCODE, False)
                ElseIf TypeOf _ownerObj Is RenleRo.Dev Then
                    _bxBaseObj = New RenleRo.DevFunc(_dalFunction.DsFunction1.FUNC(0).NAME, _dalFunction.DsFunction1.FUNC(0).FUNCCODE, False)
                Else
                    _bxBaseObj = New RenleRo.TemplFunc(_dalFunction.DsFunction1.FUNC(0).NAME, _dalFunction.DsFunction1.FUNC(0).FUNCCODE)
                End If
            End If


            'If procedure is checklist add transcode, otherwise remove it
            'this is necessary because the onscreen selection of the tf type has been removed
            If IsCheckList Then
                DbhGeneral.SetFieldInTable(FuncObj.FuncCode, 0, "FUNC", "TRANSFCODE", "FUNCCODE", _session)
                _dalFunction.DsFunction1.FUNC(0)("TRANSFCODE") = 0
            ElseIf _OutputEntityData.OutputCategoryEntity = ValtaRa.Constants.Categories.SwitchState Then
                DbhGeneral.SetFieldInTable(FuncObj.FuncCode, 256, "FUNC", "TRANSFCODE", "FUNCCODE", _session)
                _dalFunction.DsFunction1.FUNC(0)("TRANSFCODE") = 256
            End If

            'Save points defining a user defined transferfunction
            If Not _dalFunction.DsFunction1.FUNC(0).IsTRANSFCODENull Then 'Code added due to nullable column issues
                If _dalFunction.DsFunction1.FUNC(0).TRANSFCODE <> 64 Then
                    'clear table rows, if any
                    Me._session.DbhFunction.SaveUserDefinedTransferFunctionPoints(FuncObj.FuncCode, Nothing)
                End If
            End If

            'update func for Positionfunction link
            Try
                Select Case currentState
                    ' Only an edit propagates to the linked copy. A newly added procedure has no
                    ' link yet, and a template owner matches neither branch, so posdevfunccode
                    ' stays Nothing and the sync is skipped.
                    Case States.EDIT
                        'Make a copy of this procedure to the position or device procedure with the same name 
                        Dim posdevfunccode As Object = Nothing
                        If TypeOf Me._ownerObj Is RenleRo.Pos Then
                            posdevfunccode = _session.DbhFunction.GetLinkedFuncCode(True, Me.FuncObj.FuncCode)
                        ElseIf TypeOf Me._ownerObj Is RenleRo.Dev Then
                            posdevfunccode = _session.DbhFunction.GetLinkedFuncCode(False, Me.FuncObj.FuncCode)
                        End If
                        If Not posdevfunccode Is Nothing Then 'update src / tgt procedure
                            Dim da As New OleDb.OleDbDataAdapter
                            ' AddWithKey loads the primary key of FUNC. The command builder needs
                            ' that key to generate the UPDATE for this single-table select. Only
                            ' the columns listed in the SELECT are carried over to the linked
                            ' copy.
                            da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                            Dim ds As DataSet = New DataSet
                            With da
                                .SelectCommand = New OleDb.OleDbCommand( _
                                    "SELECT FUNCCODE, NAME, ABBREVIATION, LASTMODIFYTIME, EVENTCLASSCODE, " & _
                                    "TRANSFCODE, POLYDEGREECODE, SWSETPOINT, SWSETACTION, SWRESETPOINT, SWDEADBAND, NOTE, " & _
                                    "UFTEXT1, UFTEXT2, UFTEXT3, UFTEXT4, UFTEXT5, " & _
                                    "UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, REPEATABILITYFORMULACODE " & _
                                    "FROM FUNC WHERE (FUNCCODE = " & CInt(posdevfunccode) & ")", _session.DbConnection, _session.DbTransaction)
                                .Fill(ds, "FUNC")
                            End With
                            ' Rows(0) requires the linked FUNCCODE to exist. If the select returns
                            ' no row, this throws, and the exception is rethrown below.
                            ds.Tables("FUNC").Rows(0).Item("NAME") = _dalFunction.DsFunction1.FUNC(0).Item("NAME")
                            ds.Tables("FUNC").Rows(0).Item("ABBREVIATION") = _dalFunction.DsFunction1.FUNC(0).Item("ABBREVIATION")
                            ds.Tables("FUNC").Rows(0).Item("LASTMODIFYTIME") = _dalFunction.DsFunction1.FUNC(0).Item("LASTMODIFYTIME")
                            ' EVENTCLASSCODE is read back from the database rather than the
                            ' in-memory row. The Update above has already stored the value derived
                            ' from the procedure type.
                            ds.Tables("FUNC").Rows(0).Item("EVENTCLASSCODE") = DbhGeneral.GetValueWhereX(Me.FuncObj.FuncCode, "EVENTCLASSCODE", "FUNC", "FUNCCODE", Me.Session)
                            ds.Tables("FUNC").Rows(0).Item("TRANSFCODE") = _dalFunction.DsFunction1.FUNC(0).Item("TRANSFCODE")
                            ds.Tables("FUNC").Rows(0).Item("POLYDEGREECODE") = _dalFunction.DsFunction1.FUNC(0).Item("POLYDEGREECODE")
                            ds.Tables("FUNC").Rows(0).Item("SWSETPOINT") = _dalFunction.DsFunction1.FUNC(0).Item("SWSETPOINT")
                            ds.Tables("FUNC").Rows(0).Item("SWSETACTION") = _dalFunction.DsFunction1.FUNC(0).Item("SWSETACTION")
                            ds.Tables("FUNC").Rows(0).Item("SWRESETPOINT") = _dalFunction.DsFunction1.FUNC(0).Item("SWRESETPOINT")
                            ds.Tables("FUNC").Rows(0).Item("SWDEADBAND") = _dalFunction.DsFunction1.FUNC(0).Item("SWDEADBAND")
                            ds.Tables("FUNC").Rows(0).Item("NOTE") = _dalFunction.DsFunction1.FUNC(0).Item("NOTE")
                            ds.Tables("FUNC").Rows(0).Item("UFTEXT1") = _dalFunction.DsFunction1.FUNC(0).Item("UFTEXT1")
                            ds.Tables("FUNC").Rows(0).Item("UFTEXT2") = _dalFunction.DsFunction1.FUNC(0).Item("UFTEXT2")
                            ds.Tables("FUNC").Rows(0).Item("UFTEXT3") = _dalFunction.DsFunction1.FUNC(0).Item("UFTEXT3")
                            ds.Tables("FUNC").Rows(0).Item("UFTEXT4") = _dalFunction.DsFunction1.FUNC(0).Item("UFTEXT4")
                            ds.Tables("FUNC").Rows(0).Item("UFTEXT5") = _dalFunction.DsFunction1.FUNC(0).Item("UFTEXT5")
                            ds.Tables("FUNC").Rows(0).Item("UFBOOLEAN1") = _dalFunction.DsFunction1.FUNC(0).Item("UFBOOLEAN1")
                            ds.Tables("FUNC").Rows(0).Item("UFBOOLEAN2") = _dalFunction.DsFunction1.FUNC(0).Item("UFBOOLEAN2")
                            ds.Tables("FUNC").Rows(0).Item("UFBOOLEAN3") = _dalFunction.DsFunction1.FUNC(0).Item("UFBOOLEAN3")
                            ds.Tables("FUNC").Rows(0).Item("UFBOOLEAN4") = _dalFunction.DsFunction1.FUNC(0).Item("UFBOOLEAN4")
                            ds.Tables("FUNC").Rows(0).Item("UFBOOLEAN5") = _dalFunction.DsFunction1.FUNC(0).Item("UFBOOLEAN5")
                            ds.Tables("FUNC").Rows(0).Item("REPEATABILITYFORMULACODE") = _dalFunction.DsFunction1.FUNC(0).Item("REPEATABILITYFORMULACODE")
                            Dim builder As New OleDb.OleDbCommandBuilder(da)
                            da.Update(ds, "FUNC")
                            ' The adapter and dataset are local to this sync and are released
                            ' after the single-row update.
                            da.Dispose()
                            ds.Dispose()

                            'Save Userdefined transfercurve points
                            If Not _dalFunction.DsFunction1.FUNC(0).IsTRANSFCODENull Then 'Code added due to nullable column issues
                                If _dalFunction.DsFunction1.FUNC(0).TRANSFCODE <> 64 Then
                                    'clear table rows, if any
                                    Me._session.DbhFunction.SaveUserDefinedTransferFunctionPoints(CInt(posdevfunccode), Nothing)
                                End If
                            End If

                            'copy the reference docs from the original procedure
                            'first remove all documents which were stuck to the copy
                            'then copy reference documents
                            FensaVik.DbhDocumentLink.DeleteAllDocumentsForParent(posdevfunccode, ParentTypes.CALPROCEDURE, Me.Session)
                            FensaVik.DbhDocumentLink.CopyDocumentList(Me.FuncObj.FuncCode, posdevfunccode, ParentTypes.CALPROCEDURE, _
                                _session.DbConnection, _session.DbTransaction)

                            'in edit mode also update function type settings
                            If _isOrigCheckList <> _isCheckList Or _
                            _isOrigSwitch <> _isSwitch Or _
                            _isOrigScale <> _isScale Then
                                _session.DbhFunction.UpdateProcedureDefaults _
                                    (posdevfunccode, _
                                    _isSwitch, _isScale, _isCheckList, _session.DbConnection, _session.DbTransaction)
                            End If

                        End If

                End Select

            Catch conc_ex As DBConcurrencyException 'be silent
            Catch ex As Exception
                Throw ex
            End Try

            ' Add entity links now that func has valid code number
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If currentState = States.ADD_NEW Then
                _session.DbhFunction.LinkEntityToFunction(FuncObj.FuncCode, InputEntityData.EntitityCode)
                _session.DbhFunction.LinkEntityToFunction(FuncObj.FuncCode, OutputEntityData.EntitityCode)
                _session.DbhFunction.LinkEntityToFunction(FuncObj.FuncCode, SupplyEntityData.EntitityCode)


                If IsScale Then
                    _session.DbhFunction.LinkFuncScaleToFunction(FuncObj.FuncCode, FuncScaleData.FuncScaleCode)
                End If

                'add to audittrail log
                If Me.Session.AppSettings.AuditTrail.Enabled = True Then
                    If TypeOf Me.FuncObj Is RenleRo.PosFunc Then
                        _session.DbhAuditTrail.ProcessAuditTrailLog( _
                                            Me.Session.DbhAuditTrail.GetFriendlyObjectName("POSITION") & "/" & Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.FuncObj), _
                                            Me.GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
                    ElseIf TypeOf Me.FuncObj Is RenleRo.DevFunc Then
                        _session.DbhAuditTrail.ProcessAuditTrailLog( _
                            Me.Session.DbhAuditTrail.GetFriendlyObjectName("DEVICE") & "/" & Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.FuncObj), _
                            Me.GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
                    Else
                        _session.DbhAuditTrail.ProcessAuditTrailLog( _
                            Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.FuncObj), _
                            Me.GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
                    End If
                End If
            End If

            ' Tree views are not signalled while a wizard drives this class. The wizard is then
            ' responsible for any refresh.
            If Not Me.Wizarded Then
                _session.SignalUpdateTo(GetType(PosQueryResultTreeView))
                _session.SignalUpdateTo(GetType(DevQueryResultTreeView))
                _session.SignalUpdateTo(GetType(PlantTreeView))
                _session.SignalUpdateTo(GetType(SetContentsTreeView))
                _session.SignalUpdateTo(GetType(WorkOrderTreeView))
            End If

            Finally
                If currentState = States.ADD_NEW Then
                    _session.SetForceRefresh(False)
                End If
            End Try
        End Sub

#Region " Properties for accessing the Function Input and Output sides "

        ''' <summary>
        ''' Property that exposes the InputEntityData object for handling input side function business information
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property InputEntityData() As FuncIOEntityData
            Get
                Return _InputEntityData
            End Get
            Set(ByVal Value As FuncIOEntityData)
                _InputEntityData = Value
            End Set
        End Property

        ''' <summary>
        ''' Property that exposes the OutputEntityData object for handling output side function business information
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property OutputEntityData() As FuncIOEntityData
            Get
                Return _OutputEntityData
            End Get
            Set(ByVal Value As FuncIOEntityData)
                _OutputEntityData = Value
            End Set
        End Property

        ''' <summary>
        ''' Property to access the SupplySideEntityData object
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' access to data from supply side entity such as
        ''' assignment of parameter code, min, max set points etc.
        ''' </remarks>
        Public Property SupplyEntityData() As FuncIOEntityData
            Get
                Return _SupplyEntityData
            End Get
            Set(ByVal Value As FuncIOEntityData)
                _SupplyEntityData = Value
            End Set
        End Property

        ''' <summary>
        ''' Property to access the scale data of the procedure
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' </remarks>
        Public Property FuncScaleData() As FuncScaleData
            Get
                Return _FuncScaleData
            End Get
            Set(ByVal Value As FuncScaleData)
                _FuncScaleData = Value
            End Set
        End Property


#End Region

#Region " Query list properties "

        ''' <summary>
        ''' Property that exposes an initialized list of events classifications 
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property EventClassList() As GeneralListBuilder
            Get
                Return _EventClassList
            End Get
        End Property

        ''' <summary>
        ''' Property that exposes an initialized list of smart transmitter transfer functions
        ''' The list is used to populate the transfer function type comboboxes 
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property TransferFunctList() As GeneralListBuilder
            Get
                Return _TransferFunctList
            End Get
        End Property

        ''' <summary>
        ''' Property that exposes the repeatability formula list for function data
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property RepeatabilityFormulaList() As FormulaList
            Get
                Return _RepeatabilityFormulaList
            End Get
        End Property

        ''' <summary>
        ''' Property that exposes the list of polynom degrees for the interchanger transfer function
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property PolyDegreeList() As GeneralListBuilder
            Get
                Return _PolyDegreeList
            End Get
        End Property

#End Region


#End Region

#Region " Procedure template support methods "

        ''' <summary>
        ''' A separate dalFunction is used so that reading template data leaves this form's dataset
        ''' unchanged.
        ''' </summary>
        Public Function GetFunctionTemplateData(ByVal funccode As Integer) As TableDataCollection
            ' Add a new DAL object for holding the recordset
            Using funcdependant As New dalFunction
                funcdependant.SetDbParameters(Session)
                With funcdependant.daFunction
                    '' The select command should already be set to return a collection including the desired record
                    .SelectCommand.Parameters("FUNCCODE").Value = funccode
                    .Fill(funcdependant.DsFunction1, "FUNC")
                End With
                ' Return TableDataCollection of recordset
                Return New TableDataCollection(funcdependant.DsFunction1)
            End Using
        End Function

#End Region

#Region " Aux functions "

        ''' <summary>
        ''' Method which finds the entity code for the selected function input or output side 
        ''' </summary>
        ''' <param name="funcCode"></param>
        ''' <param name="nSide"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetEntityCode(ByVal funcCode As Integer, ByVal nSide As EntityRoles) As Integer
            Try
                selEntitityCommand.Connection = _session.DbConnection
                selEntitityCommand.Transaction = _session.DbTransaction
                CType(selEntitityCommand.Parameters("FUNCCODE"), IDataParameter).Value = funcCode
                CType(selEntitityCommand.Parameters("ENTITYROLECODE"), IDataParameter).Value = nSide
                ' When no entity with this role is linked, ExecuteScalar returns Nothing and the
                ' conversion yields 0. A database null would not convert.
                Return CType(selEntitityCommand.ExecuteScalar, Integer)
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Function

        ''' <summary>
        '''  Method which finds the funcscale code from the selected function 
        ''' </summary>
        ''' <param name="funcCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetFuncScaleCode(ByVal funcCode As Integer) As Integer
            Try
                selFuncScaleCommand.Connection = _session.DbConnection
                selFuncScaleCommand.Transaction = _session.DbTransaction
                CType(selFuncScaleCommand.Parameters("FUNCCODE"), IDataParameter).Value = funcCode
                ' When no scale row is linked, ExecuteScalar returns Nothing and this returns 0.
                Return CType(selFuncScaleCommand.ExecuteScalar, Integer)
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Function


#End Region

#Region " Interface IDeletable "

        ''' <summary>
        ''' Deletion is delegated to the session, which handles the object by its type.
        ''' </summary>
        Public Sub Delete() Implements IDeletable.Delete
            Me._session.DeleteObject(Me.FuncObj)
        End Sub


#End Region


#Region " Session support methods "

        ''' <summary>
        ''' Method for finding type and code number of the fucntion's owner object
        ''' </summary>
        ''' <param name="funcCode"></param>
        ''' <param name="signatureParent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function OwnerTypeAndCode(ByVal funcCode As Integer, ByRef signatureParent As BxConst.QSignatureTargets) As Integer
            Return Me.Session.DbhFunction.GetOwnerCode(funcCode, signatureParent)
        End Function

        ''' <summary>
        ''' Function which returns the name of the current checker of this function object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function OwnerCheckedBy() As String
            Return Me.Session.DbhFunction.GetCheckedBy(Me.FuncObj.FuncCode)
        End Function

        ''' <summary>
        ''' The key text identifies this procedure in audit trail entries.
        ''' </summary>
        Public Overrides Function GetObjectKeyFieldValue() As String
            Return Me.Session.DbhFunction.ObjectKeyFieldValue(Me.FuncObj, _session)
        End Function

#End Region

#Region " Function core aux functions "

        ''' <summary>
        ''' Method that reads  a set of data in a function core class object containing general function data
        ''' </summary>
        ''' <param name="funcCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetFunctionCore(ByVal funcCode As Integer) As BxData.FunctionCore
            ' Code 0 returns Nothing without querying the database.
            If funcCode = 0 Then
                Return Nothing
            Else
                Return Me.Session.DbhFunction.GetFunctionCore(funcCode)
            End If
        End Function

#End Region

#Region " User defined transfer function points functions "

        ''' <summary>
        ''' Function that retrieves the points, if any, defining the user defined transferfunction
        ''' Returns nothing uf no data found.
        ''' </summary>
        ''' <param name="funcCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetUserDefinedTransferFunctionPoints(ByVal funcCode As Integer) As ArrayList
            ' Code 0 returns Nothing without querying the database.
            If funcCode = 0 Then
                Return Nothing
            Else
                Return Me.Session.DbhFunction.GetUserDefinedTrFuncPoints(funcCode)
            End If
        End Function

        ''' <summary>
        ''' Function that saves the table of user defined transfercurve values, and
        ''' replaces the data in the UFBOOLEAN5 and TRANSFCODE columns of the fucntion table.
        ''' </summary>
        ''' <param name="calPoints"></param>
        ''' <param name="addNewFlag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function SaveUserDefinedTransferFunctionPoints(ByVal calPoints As ArrayList, ByVal addNewFlag As Boolean) As Boolean
            ' global database change function modifiex plant block datat tables, therefore retrieve old list and save it here
            Dim olddata As New ArrayList
            If addNewFlag = False Then 'only in edit mode 
                olddata = Me.Session.DbhFunction.GetUserDefinedTrFuncPoints(Me.FuncObj.FuncCode)
            End If

            Dim success As Boolean = Me.Session.DbhFunction.SaveUserDefinedTransferFunctionPoints(Me.FuncObj.FuncCode, calPoints)

            'Get Type of owner
            Dim owner As RenleRo.Base = Me.Session.DbhFunction.GetFuncOwner(Me.FuncObj.FuncCode)
            ' Any owner that is not a position, including a device or a template, is passed as a
            ' device when looking up the linked procedure.
            Dim isposition As Boolean = True
            If TypeOf owner Is RenleRo.Pos Then 'tgt is procedure for position
                isposition = True
            Else
                isposition = False
            End If

            ' Points are copied to the linked procedure of the owner's kind right after saving, so
            ' both procedures hold the same curve.
            Me._session.DbhFunction.SyncronizeTransferTableData(Me.FuncObj.FuncCode, Me._session.DbhFunction.GetLinkedFuncCode(isposition, Me.FuncObj.FuncCode))
            'Audit trail user defined points name
            'events
            If Me.Session.AppSettings.AuditTrail.Enabled = True Then
                If addNewFlag = False Then 'only in edit mode 
                    ' The list shape differs when the counts differ or when exactly one list is
                    ' Nothing. In that case one audit entry lists every point as input/output
                    ' pairs joined by "; ", for example "1/4; 5/20" against "1/4; 5/20; 10/40".
                    ' When both are Nothing, nothing is logged.
                    If (Not calPoints Is Nothing AndAlso Not olddata Is Nothing AndAlso calPoints.Count <> olddata.Count) _
                    Or (Not calPoints Is Nothing AndAlso olddata Is Nothing) _
                    Or (calPoints Is Nothing AndAlso Not olddata Is Nothing) Then
                        'this means that something in the new point list has been added or removed
                        'The function is just added with all original and new points listed
                        Dim old_points As String = "" 'list names
                        Dim new_points As String = ""
                        Dim seperator As String = ""
                        Dim data As ResultPointXmtr
                        If Not olddata Is Nothing Then
                            For Each data In olddata
                                old_points = old_points & seperator & data.InputVar.Value.ToString & "/" & data.OutputVar.Value.ToString
                                seperator = "; "
                            Next
                        End If
                        seperator = ""
                        If Not calPoints Is Nothing Then
                            For Each data In calPoints
                                new_points = new_points & seperator & data.InputVar.Value.ToString & "/" & data.OutputVar.Value.ToString
                                seperator = "; "
                            Next
                        End If
                        _session.DbhAuditTrail.ProcessAuditTrailLog( _
                                    Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.FuncObj), _
                                    Me._session.DbhFunction.ObjectKeyFieldValue(New RenleRo.PosFunc("", Me.FuncObj.FuncCode, False), _session), _
                                    Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.GetUserDefinedPointName(), old_points, new_points, False, 0, False)
                    ElseIf Not calPoints Is Nothing AndAlso Not olddata Is Nothing Then
                        'ok. Now we know that the rows in the Points table are corresponding, but that 
                        'one may have changed. Since the corresponding list have the same lenght, a clean for each should suffice
                        Dim count As Integer = 0
                        Dim data As ResultPointXmtr
                        Dim data2 As ResultPointXmtr
                        For Each data In calPoints
                            data2 = olddata(count)
                            If data.InputVar.Value.Reading <> data2.InputVar.Value.Reading Or data.OutputVar.Value.Reading <> data2.OutputVar.Value.Reading Then
                                'we need to log this value change
                                _session.DbhAuditTrail.ProcessAuditTrailLog( _
                                        Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.FuncObj), _
                                        Me._session.DbhFunction.ObjectKeyFieldValue(New RenleRo.PosFunc("", Me.FuncObj.FuncCode, False), _session), _
                                        Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetUserDefinedPointName() & " (" & count + 1 & ")", _
                                        data2.InputVar.Value.ToString & "/" & data2.OutputVar.Value.ToString, _
                                        data.InputVar.Value.ToString & "/" & data.OutputVar.Value.ToString, False, 0, False)
                            End If
                            ' count tracks the position in olddata, which has the same length as
                            ' calPoints in this branch.
                            count = count + 1
                        Next
                    End If
                End If
            End If
            Return success
        End Function

        ''' <summary>
        ''' The audit entries for points are labelled with the display value that TRANSFERFUNCTION
        ''' stores for code 64, the code under which user-defined points are kept.
        ''' </summary>
        Private Function GetUserDefinedPointName() As String
            Return DbhGeneral.GetValueWhereX(64, "VALUE", "TRANSFERFUNCTION", "CODE", Session)
        End Function


#End Region

    End Class

End Namespace
