' Loads, validates and saves one ENTITY record of a function through a dalEntityBlock adapter, and
' exposes the drop-down lists an editing form binds to. ExecuteQuery fills or seeds the typed
' dataset by EntitityCode, ValidateChanges checks and completes the UI values, and StoreChanges
' writes them back, refetches new records by code and, on edit, mirrors the values onto the linked
' template entity. The Session setter hands the session to every list, so it must run after the
' lists exist, which the constructor ensures. EntitityCode, FuncCode and EntityRole must be set
' before a query, because the fill, the Input defaults and the template lookup all read them.
Imports ValtaRa
Imports System.Data.OleDb
Imports FensaVik
Imports System.Diagnostics
Imports WelmeRex

Namespace DataAware

    ''' <summary>
    ''' Every list field is created in the constructor, given the session in the Session setter and
    ''' released in Dispose, so adding a list means touching all three places.
    ''' </summary>
    Public NotInheritable Class FuncIOEntityData
        Inherits DataFormBase
        ''' <summary>
        ''' Code of the function that owns the entity; it is written into seeded Input rows and used
        ''' to find the function owner and the linked template function in StoreChanges and
        ''' GetObjectKeyFieldValue.
        ''' </summary>
        Private _FuncCode As Integer
        ''' <summary>
        ''' The role decides whether ExecuteQuery seeds Input defaults and whether ValidateChanges
        ''' checks anything at all.
        ''' </summary>
        Private _EntityRole As Constants.EntityRoles
        ''' <summary>
        ''' Only stored and returned by OutputCategoryEntity; nothing in this class reads it.
        ''' </summary>
        Private _OutputCategoryEntity As Constants.Categories
        ''' <summary>
        ''' Unit choices for the range; the constructor sets its Quantity to UNDEFINED, unlike
        ''' _TrigAmplUnitList.
        ''' </summary>
        Private _UnitList As UnitList
        Private _CategoryList As CategoryList
        Private _QuantityList As QuantityList
        Private _SupplyUnitList As SupplyUnitList
        Private _PressureTypeList As GeneralListBuilder
        Private _SensorTypeList As SensorTypeList
        Private _EXTSensorTypeList As EXTSensorTypeList
        Private _TempScaleList As GeneralListBuilder
        Private _RJMODEList As GeneralListBuilder
        Private _WIREList As GeneralListBuilder
        Private _ContactTypeList As GeneralListBuilder
        ''' <summary>
        ''' A second UnitList, fixed to the ELECTRICAL quantity for trigger amplitude units.
        ''' </summary>
        Private _TrigAmplUnitList As UnitList
        Private _MethodList As MethodList
        Private _WaveFormList As GeneralListBuilder
        Private _ChannelList As ChannelList
        ''' <summary>
        ''' Read in ValidateChanges together with the Input role and empty CATEGORYCODE and
        ''' QUANTITYCODE to skip the checks.
        ''' </summary>
        Private _doNotCheckForEmptyFields As Boolean

#Region "      Drop-Down lists"

        Sub New()
            Me.New(Nothing)
        End Sub

        ''' <summary>
        ''' The base is built with Nothing and the session is applied at the end, because the
        ''' Session setter pushes it into every list and would fail on a list that is still Nothing.
        ''' </summary>
        Sub New(ByVal dataSession As DataAwareSession)
            MyBase.New(Nothing)
            ' Assigned before anything else, so GetDataSet, ExecuteQuery and Dispose always find
            ' an adapter block.
            _dalEntityBlock = New dalEntityBlock
            _CategoryList = New CategoryList
            _QuantityList = New QuantityList
            _SupplyUnitList = New SupplyUnitList
            _UnitList = New UnitList
            _UnitList.Quantity = Constants.Quantities.UNDEFINED
            ' Each GeneralListBuilder gets a table name plus the value and code columns it reads.
            _PressureTypeList = New GeneralListBuilder("PRESSTYPE", "VALUE", "CODE")
            _SensorTypeList = New SensorTypeList
            _EXTSensorTypeList = New EXTSensorTypeList
            _TempScaleList = New GeneralListBuilder("TEMPERATURESCALE", "VALUE", "CODE")
            _RJMODEList = New GeneralListBuilder("RJMODE", "VALUE", "CODE")
            _WIREList = New GeneralListBuilder("WIRECOUNT", "VALUE", "CODE")
            _ContactTypeList = New GeneralListBuilder("CONTACTTYPE", "VALUE", "CODE")
            _TrigAmplUnitList = New UnitList
            _TrigAmplUnitList.Quantity = Constants.Quantities.ELECTRICAL
            _WaveFormList = New GeneralListBuilder("WAVEFORM", "VALUE", "CODE")
            _MethodList = New MethodList
            _ChannelList = New ChannelList
            Me.Session = dataSession
        End Sub

        ''' <summary>
        ''' Disposes the adapter block and every list only on explicit disposal, then lets the base
        ''' class finish.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                _dalEntityBlock.Dispose()
                _UnitList.Dispose()
                _CategoryList.Dispose()
                _QuantityList.Dispose()
                _SupplyUnitList.Dispose()
                _PressureTypeList.Dispose()
                _SensorTypeList.Dispose()
                _EXTSensorTypeList.Dispose()
                _TempScaleList.Dispose()
                _RJMODEList.Dispose()
                _WIREList.Dispose()
                _ContactTypeList.Dispose()
                _TrigAmplUnitList.Dispose()
                _MethodList.Dispose()
                _WaveFormList.Dispose()
                _ChannelList.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Typed view of the base _dal field; the getter casts with CType, so _dal must hold a
        ''' dalEntityBlock.
        ''' </summary>
        Friend Property _dalEntityBlock() As dalEntityBlock
            Get
                Return CType(_dal, dalEntityBlock)
            End Get
            Set(ByVal value As dalEntityBlock)
                _dal = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Overrides Property Session() As DataAwareSession
            Get
                Return MyBase.Session
            End Get
            Set(ByVal Value As DataAwareSession)
                ' The base session is set first and then read back for each list, so all lists
                ' share exactly the session the base keeps.
                MyBase.Session = Value
                _UnitList.Session = MyBase.Session
                _CategoryList.Session = MyBase.Session
                _QuantityList.Session = MyBase.Session
                _SupplyUnitList.Session = MyBase.Session
                _PressureTypeList.Session = MyBase.Session
                _SensorTypeList.Session = MyBase.Session
                _EXTSensorTypeList.Session = MyBase.Session
                _TempScaleList.Session = MyBase.Session
                _RJMODEList.Session = MyBase.Session
                _WIREList.Session = MyBase.Session
                _ContactTypeList.Session = MyBase.Session
                _TrigAmplUnitList.Session = MyBase.Session
                _MethodList.Session = MyBase.Session
                _WaveFormList.Session = MyBase.Session
                _ChannelList.Session = MyBase.Session
            End Set
        End Property

#Region "   - DB "
        ''' <summary>
        ''' Returns the dataset that ExecuteQuery fills and StoreChanges writes back.
        ''' </summary>
        Protected Overrides Function GetDataSet() As DataSet
            Return _dalEntityBlock.DsEntityBlock1
        End Function

        ''' <summary>
        ''' Accepts any object type without any check.
        ''' </summary>
        Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
            ' just for now
        End Sub

#End Region


        ' Bussines object identification: either BxEntityObj or BxFuncObj
        <System.ComponentModel.Browsable(False)> _
        Public Property EntitityCode() As Integer
            Get
                ' DirectCast throws if _bxBaseObj is not a ListObj; the setter and StoreChanges
                ' always store a ListObj with an empty name and the code.
                Return DirectCast(_bxBaseObj, ValleRo.RenleRo.ListObj).DbCode
            End Get
            Set(ByVal Value As Integer)
                ' ! change not supported.  'EntityCode
                _bxBaseObj = New ValleRo.RenleRo.ListObj("", Value)
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
                Public Property FuncCode() As Integer
            Get
                Return _FuncCode
            End Get
            Set(ByVal Value As Integer)
                ' ! change not supported. 'FuncCode
                _FuncCode = Value
            End Set
        End Property

        Public Property EntityRole() As Constants.EntityRoles
            Get
                Return _EntityRole
            End Get
            Set(ByVal Value As Constants.EntityRoles)
                ' ! change not supported
                _EntityRole = Value
            End Set
        End Property

        Public Property OutputCategoryEntity() As Constants.Categories
            Get
                Return _OutputCategoryEntity
            End Get
            Set(ByVal Value As Constants.Categories)
                ' ! change not supported
                _OutputCategoryEntity = Value
            End Set
        End Property

        ''' <summary>
        ''' Reads one entity by code into a private dalEntityBlock, so the form's own dataset and
        ''' adapter stay untouched; the collection is built before the block is disposed at End
        ''' Using.
        ''' </summary>
        Public Function GetEntityTemplateData(ByVal EntCode As Integer) As TableDataCollection
            Using local As New dalEntityBlock
                Dim cmdr As OleDb.OleDbDataAdapter
                local.SetDbParameters(Me.Session)
                cmdr = local.daEntityBlock

                ' The select command takes its key through the parameter named CODE, the same one
                ' that ExecuteQuery and StoreChanges set.
                cmdr.SelectCommand.Parameters("CODE").Value = EntCode
                cmdr.Fill(local.DsEntityBlock1, "ENTITY")
                cmdr = Nothing
                Return New TableDataCollection(local.DsEntityBlock1)
            End Using
        End Function

        ''' <summary>
        ''' ADD_NEW adds an empty row, while READ and EDIT fill from the database by EntitityCode;
        ''' every other state throws NotSupportedException.
        ''' </summary>
        Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)
            If currentState = DataFormBase.States.ADD_NEW Then
                Dim entRow As dsEntityBlock.ENTITYRow
                entRow = _dalEntityBlock.DsEntityBlock1.ENTITY.NewENTITYRow
                ' Only the role is set on a new row; Input rows also get the fixed CATEGORYCODE -1
                ' and DIOMCODE -2 pair, the same defaults used when an Input read finds nothing.
                entRow.ENTITYROLECODE = EntityRole
                If EntityRole = Constants.EntityRoles.Input Then
                    entRow.CATEGORYCODE = -1
                    entRow.DIOMCODE = -2
                End If
                _dalEntityBlock.DsEntityBlock1.ENTITY.AddENTITYRow(entRow)
            ElseIf currentState = DataFormBase.States.READ Or currentState = DataFormBase.States.EDIT Then
                With _dalEntityBlock.daEntityBlock
                    .SelectCommand.Parameters("CODE").Value = EntitityCode
                    .Fill(_dalEntityBlock.DsEntityBlock1, "ENTITY")
                    If EntityRole = Constants.EntityRoles.Input Then
                        ' IF first time the tehnology type is selected or
                        ' IF existing DI record is read and it was never modified
                        If _dalEntityBlock.DsEntityBlock1.ENTITY.DataSet.Tables(0).Rows.Count = 0 Then
                            ' Unlike the ADD_NEW row, this seeded row carries FuncCode, so storing
                            ' it ties it to the current function; the emptiness test looks at the
                            ' dataset's first table.
                            Dim entRow As dsEntityBlock.ENTITYRow
                            entRow = _dalEntityBlock.DsEntityBlock1.ENTITY.NewENTITYRow
                            entRow.FUNCCODE = FuncCode
                            entRow.ENTITYROLECODE = EntityRole
                            entRow.CATEGORYCODE = -1
                            entRow.DIOMCODE = -2
                            _dalEntityBlock.DsEntityBlock1.ENTITY.AddENTITYRow(entRow)
                        End If
                    End If
                End With
            Else
                Throw New System.NotSupportedException
            End If
        End Sub

        'Set frequency trigger for sensors with wet contact
        Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)

            'If it is in digital input case, does not check for empty fields
            If EntityRole = Constants.EntityRoles.Input Then
                ' Returning here means Input entities skip every check below, including the unit
                ' defaults.
                Exit Sub
            End If

            If EntityRole = Constants.EntityRoles.Input AndAlso dataFromUI("ENTITY").Count = 0 Then
                Return
            End If

            If DoNotCheckForEmptyFields AndAlso EntityRole = Constants.EntityRoles.Input AndAlso dataFromUI("ENTITY")("CATEGORYCODE").ToString() = "" AndAlso dataFromUI("ENTITY")("QUANTITYCODE").ToString() = "" Then
                Return
            End If

            ' Default validation
            Dim range0 As String = dataFromUI("ENTITY")("RANGE0").ToString()
            ' Values are read as strings, so DBNull becomes an empty string, which IsNumeric
            ' rejects.
            Dim range100 As String = dataFromUI("ENTITY")("RANGE100").ToString()

            Dim contactTypeCode As String = dataFromUI("ENTITY")("CONTACTTYPECODE").ToString()
            Dim freqTrig As String = dataFromUI("ENTITY")("FREQTRIG").ToString()

            ' A quantity other than UNDEFINED needs numeric ranges: RANGE0 "0" and RANGE100 "100"
            ' pass, while an empty RANGE0 throws the localized err_numeric_value_needed text, and
            ' a null QUANTITYCODE also fails here on RANGE0.
            If dataFromUI("ENTITY")("QUANTITYCODE") Is DBNull.Value OrElse CInt(dataFromUI("ENTITY")("QUANTITYCODE")) <> Constants.Quantities.UNDEFINED AndAlso Not IsNumeric(range0) Then
                Throw New ValleRo.BxInvalidDataException("ENTITY", "RANGE0", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If

            If CInt(dataFromUI("ENTITY")("QUANTITYCODE")) <> Constants.Quantities.UNDEFINED AndAlso Not IsNumeric(range100) Then
                Throw New ValleRo.BxInvalidDataException("ENTITY", "RANGE100", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If

            'Set frequency trigger for sensors with wet contact
            If contactTypeCode <> "" AndAlso CInt(contactTypeCode) = Constants.ContactTypes.WetContact Then
                ' For a wet contact an empty FREQTRIG is left as it is; only a filled value is
                ' checked and rewritten.
                If freqTrig <> "" Then
                    ' The range is inclusive: -1 and 15 pass while -2 or 15.5 throw
                    ' err_trigger_level; a valid value is written back rounded to one decimal, so
                    ' 4.27 becomes 4.3.
                    If Not (CDbl(freqTrig) >= -1 And CDbl(freqTrig) <= 15) Then
                        Throw New ValleRo.BxInvalidDataException("ENTITY", "FREQTRIG", _session.UIText.GetMessageText("err_trigger_level", "Trigger level needs to be set between –1 to 15V when 'Wet contact is selected'."))
                    End If

                    'If all correct then round result to one decimal
                    dataFromUI("ENTITY")("FREQTRIG") = Value.Round(CDbl(freqTrig), 1, Value.UseAwayFromZeroRounding)
                End If
            End If

            ' An empty unit is filled in when it can be inferred: a SwitchState category gets
            ' STATUS, otherwise an UNDEFINED quantity gets the UNDEFINED unit, and any other case
            ' throws err_empty_unit_field.
            If IsDBNull(dataFromUI("ENTITY")("RANGEUNITCODE")) Then
                If Not IsDBNull(dataFromUI("ENTITY")("CATEGORYCODE")) AndAlso CInt(dataFromUI("ENTITY")("CATEGORYCODE")) = Constants.Categories.SwitchState Then
                    dataFromUI("ENTITY")("RANGEUNITCODE") = Constants.Units.STATUS
                ElseIf Not IsDBNull(dataFromUI("ENTITY")("QUANTITYCODE")) AndAlso CInt(dataFromUI("ENTITY")("QUANTITYCODE")) = Constants.Quantities.UNDEFINED Then
                    dataFromUI("ENTITY")("RANGEUNITCODE") = Constants.Units.UNDEFINED
                Else
                    Throw New ValleRo.BxInvalidDataException("ENTITY", "RANGEUNITCODE", _session.UIText.GetMessageText("err_empty_unit_field", "Unit field not allowed to be empty."))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Pushes the UI values into the typed dataset and saves them through the adapter; any
        ''' exception is rethrown to the caller.
        ''' </summary>
        Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
            dataFromUI("ENTITY").UpdateToDataset(_dalEntityBlock.DsEntityBlock1)
            Try
                _dalEntityBlock.daEntityBlock.Update(_dalEntityBlock.DsEntityBlock1)
                ' After an insert the dataset is reloaded with only the new record, so ENTITY(0)
                ' below is that record with its database code.
                If currentState = States.ADD_NEW Then
                    ' Get the code of the new record 
                    Dim code As Integer
                    code = Helpers.GetCodeForLastAddedRecord("ENTITY", "CODE", _session.DbConnection, _session.DbTransaction)

                    ' Don't use the DB.Helpers GetFunctionCodeByEntityCode(),
                    ' that would require a lot of queries, each time the next record is retrieved. See LoadRelevantData().
                    ' Instead clear the dataset and read data again for the active entity
                    _dalEntityBlock.DsEntityBlock1.Clear()
                    _dalEntityBlock.daEntityBlock.SelectCommand.Parameters("CODE").Value = code
                    _dalEntityBlock.daEntityBlock.Fill(_dalEntityBlock.DsEntityBlock1, "ENTITY")
                End If
                ' EntitityCode now points at the saved record; this reads row 0, so the dataset
                ' must already hold the saved entity.
                _bxBaseObj = New ValleRo.RenleRo.ListObj("", _dalEntityBlock.DsEntityBlock1.ENTITY(0).CODE)
                ' Update to the same Entitylinks in templates (only if the existing record was updated)
                If currentState = DataFormBase.States.EDIT Then
                    ' On edit the linked template entity is found in steps: first the entity link
                    ' directly (True for a Pos owner, False for a Dev owner), and if there is
                    ' none, the linked function and its entity for this role; any other owner type
                    ' finds nothing, and no template is touched.
                    Dim funcOwner As ValleRo.RenleRo.Base = Me.Session.DbhFunction.GetFuncOwner(Me.FuncCode)
                    Dim templateEntityCode As Object = Nothing
                    If TypeOf funcOwner Is ValleRo.RenleRo.Pos Then
                        templateEntityCode = _session.DbhFunction.GetLinkedFuncEntityCode(True,
                                                                                          Me.EntitityCode)
                    ElseIf TypeOf funcOwner Is ValleRo.RenleRo.Dev Then
                        templateEntityCode = _session.DbhFunction.GetLinkedFuncEntityCode(False,
                                                                                          Me.EntitityCode)
                    End If
                    Dim templateFuncCode As Object = Nothing
                    If templateEntityCode Is Nothing Then
                        If TypeOf funcOwner Is ValleRo.RenleRo.Pos Then
                            templateFuncCode = _session.DbhFunction.GetLinkedFuncCode(
                                                                                True,
                                                                                Me.FuncCode)
                        ElseIf TypeOf funcOwner Is ValleRo.RenleRo.Dev Then
                            templateFuncCode = _session.DbhFunction.GetLinkedFuncCode(
                                                                                False,
                                                                                Me.FuncCode)
                        End If
                        If Not templateFuncCode Is Nothing Then
                            templateEntityCode = _session.DbhFunction.GetEntityForLinkedFunction(Me.EntityRole, CInt(templateFuncCode))
                        End If
                    End If
                    ' A linked function without an entity for this role gets a new row copying the
                    ' current values; the second Update sends only that row, because the first
                    ' Update already accepted the earlier changes.
                    If templateEntityCode Is Nothing AndAlso Not templateFuncCode Is Nothing Then
                        ' Create a new funciton too
                        Dim funcRow As dsEntityBlock.ENTITYRow
                        funcRow = _dalEntityBlock.DsEntityBlock1.ENTITY.NewENTITYRow
                        funcRow.FUNCCODE = CInt(templateFuncCode)
                        Dim iCol As Integer
                        ' Columns before index 2 are not copied from the current row.
                        For iCol = 2 To funcRow.Table.Columns.Count - 1
                            funcRow.Item(iCol) = _dalEntityBlock.DsEntityBlock1.ENTITY(0).Item(iCol)
                        Next
                        _dalEntityBlock.DsEntityBlock1.ENTITY.AddENTITYRow(funcRow)
                        _dalEntityBlock.daEntityBlock.Update(_dalEntityBlock.DsEntityBlock1)
                    ElseIf Not templateEntityCode Is Nothing Then
                        Dim tempDs As DataSet
                        tempDs = New DataSet
                        Dim cmdr As New OleDbDataAdapter
                        ' Runs on the session connection and transaction, so the template update
                        ' joins the same transaction as the main save.
                        cmdr.SelectCommand = New OleDbCommand("SELECT * FROM ENTITY WHERE (CODE = " & CType(templateEntityCode, Integer) & ")", _session.DbConnection, _session.DbTransaction)
                        cmdr.Fill(tempDs, "ENTITY")
                        Dim iCol As Integer
                        ' Columns 26 and 28 keep the template's stored values, and columns past
                        ' the local ENTITY table's count are left alone; Rows(0) assumes the query
                        ' found the template record.
                        For iCol = 2 To tempDs.Tables("ENTITY").Columns.Count - 1
                            Select Case iCol
                                Case 26, 28 'DEVICETEMP, 4_20
                                Case Else
                                    If _dalEntityBlock.DsEntityBlock1.ENTITY.Columns.Count > iCol Then
                                        tempDs.Tables("ENTITY").Rows(0).Item(iCol) = _dalEntityBlock.DsEntityBlock1.ENTITY(0).Item(iCol)
                                    End If
                            End Select
                        Next
                        ' The command builder generates the UPDATE from the adapter's SELECT, and
                        ' Update then uses it for the changed template row.
                        Dim cb As New OleDb.OleDbCommandBuilder(cmdr)
                        cmdr.Update(tempDs, "ENTITY")
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#Region "Lists"

        ''' <summary>
        ''' Each list property hands out the instance created in the constructor; Dispose of this
        ''' object releases it.
        ''' </summary>
        Public ReadOnly Property UnitList() As UnitList
            Get
                Return _UnitList
            End Get
        End Property

        Public ReadOnly Property CategoryList() As CategoryList
            Get
                Return _CategoryList
            End Get
        End Property

        Public ReadOnly Property QuantityList() As QuantityList
            Get
                Return _QuantityList
            End Get
        End Property

        Public ReadOnly Property SupplyUnitList() As SupplyUnitList
            Get
                Return _SupplyUnitList
            End Get
        End Property

        Public ReadOnly Property PressureTypeList() As GeneralListBuilder
            Get
                Return _PressureTypeList
            End Get
        End Property

        Public ReadOnly Property SensorTypeList() As SensorTypeList
            Get
                Return _SensorTypeList
            End Get
        End Property

        Public ReadOnly Property EXTSensorTypeList() As EXTSensorTypeList
            Get
                Return _EXTSensorTypeList
            End Get
        End Property

        Public ReadOnly Property TempScaleList() As GeneralListBuilder
            Get
                Return _TempScaleList
            End Get
        End Property

        Public ReadOnly Property RJMODEList() As GeneralListBuilder
            Get
                Return _RJMODEList
            End Get
        End Property

        Public ReadOnly Property WIREList() As GeneralListBuilder
            Get
                Return _WIREList
            End Get
        End Property

        Public ReadOnly Property ContactType() As GeneralListBuilder
            Get
                Return _ContactTypeList
            End Get
        End Property

        Public ReadOnly Property TrigAmplUnitList() As UnitList
            Get
                Return _TrigAmplUnitList
            End Get
        End Property

        Public ReadOnly Property MethodList() As MethodList
            Get
                Return _MethodList
            End Get
        End Property

        Public ReadOnly Property WaveFormList() As GeneralListBuilder
            Get
                Return _WaveFormList
            End Get
        End Property

        ''' <summary>
        ''' Passes the code to the session's function helper and returns its result.
        ''' </summary>
        Public Function GetSensorFamily(ByVal code As Integer) As Integer
            Return Session.DbhFunction.GetSensorFamily(code)
        End Function

        Public ReadOnly Property ChannelList() As ChannelList
            Get
                Return _ChannelList
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Fetches the unit data for a code on the session connection and transaction.
        ''' </summary>
        Public Function GetUnit(ByVal UnitCode As Integer) As MeasUnit
            Dim dbIoUnit As New DbIOQuantity
            Return dbIoUnit.GetMeasUnitData(UnitCode, _session.DbConnection, _session.DbTransaction)
        End Function

        ''' <summary>
        ''' Looks the unit text up under the TEMPERATURE quantity only; null or empty text returns
        ''' Nothing without a query, so callers must handle Nothing.
        ''' </summary>
        Public Function GetUnitCode(ByVal Unit As String) As Object
            If Not Unit Is Nothing AndAlso Unit.Length > 0 Then
                Dim ioUnit As New DbIOQuantity
                Return ioUnit.GetCodeForQuantityUnit(
                   Constants.Quantities.TEMPERATURE,
                   Unit,
                   _session.DbConnection, _session.DbTransaction)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Chooses the function object by owner type: a Pos owner gives PosFunc, a Dev owner gives
        ''' DevFunc, and a missing or other owner falls back to TemplFunc; the session helper then
        ''' builds the key from it.
        ''' </summary>
        Public Overrides Function GetObjectKeyFieldValue() As String
            Dim objFunc As ValleRo.RenleRo.FuncBase
            Dim funcOwner As ValleRo.RenleRo.Base = Me.Session.DbhFunction.GetFuncOwner(Me.FuncCode)
            If Not funcOwner Is Nothing AndAlso TypeOf funcOwner Is ValleRo.RenleRo.Pos Then
                objFunc = New ValleRo.RenleRo.PosFunc("", Me.FuncCode, False)
            ElseIf Not funcOwner Is Nothing AndAlso TypeOf funcOwner Is ValleRo.RenleRo.Dev Then
                objFunc = New ValleRo.RenleRo.DevFunc("", Me.FuncCode, False)
            Else
                objFunc = New ValleRo.RenleRo.TemplFunc("", Me.FuncCode)
            End If
            Return Me.Session.DbhFunction.ObjectKeyFieldValue(objFunc, Me.Session)
        End Function

        ''' <summary>
        ''' Consulted in ValidateChanges only together with the Input role and an empty category and
        ''' quantity.
        ''' </summary>
        Public Property DoNotCheckForEmptyFields() As Boolean
            Get
                Return _doNotCheckForEmptyFields
            End Get
            Set(ByVal value As Boolean)
                _doNotCheckForEmptyFields = value
            End Set
        End Property

    End Class 'FuncIOEntityData

End Namespace
