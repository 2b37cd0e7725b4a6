' Binds one calibrator module range record, a MODRANGE row, to a form in a load, validate and
' store cycle. ExecuteQuery creates or loads the row, ValidateChanges requires both range ends and
' the unit, and StoreChanges saves the row and rebuilds the range object. The constructor builds
' the lookup lists the form offers, and the Session setter hands the session to each of them. An
' edit that changed any value resets automatic spec updating on an owning module whose specs are
' automatic, with an audit entry on that module. Deleting logs the range, removes it and signals
' the calibrator and module tree views.
Imports FensaVik
Imports FensaVik.dsCalibModuleRange.MODRANGERow
Imports ValleRo

Namespace DataAware

Public NotInheritable Class CalibModuleRangeViewData
	Inherits DataFormBase
	Implements IDeletable

#Region " Constructor & member dataset "
    ''' <summary>
    ''' Parameterless constructor; the session stays Nothing until Session is assigned.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing)
    End Sub
    ''' <summary>
    ''' All lists must be built before the final Session assignment, because the setter pushes the
    ''' session into each of them.
    ''' </summary>
    Public Sub New(ByVal session As DataAwareSession)
        MyBase.New(Nothing)
        Me.dalCalibModuleRange = New dalCalibModuleRange()
        ' Each GeneralListBuilder gets a table name followed by two column names, for example
        ' QUANTITY with VALUE and CODE.
        _QuantityList = New GeneralListBuilder("QUANTITY", "VALUE", "CODE")
        _MethodList = New GeneralListBuilder("DIOMETHOD", "VALUE", "CODE")
        _UnitList = New UnitList()
        ' The general unit list starts at the undefined quantity, while the temperature unit list
        ' below is fixed to temperature.
        _UnitList.Quantity = ValtaRa.Constants.Quantities.UNDEFINED
        _SensorTypeList = New GeneralListBuilder("SENSORTYPE", "VALUE", "CODE")
        ' The filter text joins three family constants with OR, so only sensor types of the analog
        ' temperature, frequency and pressure families are listed.
        _SensorTypeList.Filter = "SENSORFAMILYCODE = " & ValtaRa.Constants.SensorFamilies.AnalogTemperature & _
                                 " OR SENSORFAMILYCODE = " & ValtaRa.Constants.SensorFamilies.Frequency & _
                                 " OR SENSORFAMILYCODE = " & ValtaRa.Constants.SensorFamilies.Pressure
        ' Reads the same SENSORTYPE table, but with SENSORFAMILYCODE as its second column. The
        ' identical filter keeps both lists over the same rows.
        _SensorFamilyList = New GeneralListBuilder("SENSORTYPE", "SENSORFAMILYCODE", "CODE")
        _SensorFamilyList.Filter = "SENSORFAMILYCODE = " & ValtaRa.Constants.SensorFamilies.AnalogTemperature & _
                                   " OR SENSORFAMILYCODE = " & ValtaRa.Constants.SensorFamilies.Frequency & _
                                   " OR SENSORFAMILYCODE = " & ValtaRa.Constants.SensorFamilies.Pressure
        _TempScaleList = New GeneralListBuilder("TEMPERATURESCALE", "VALUE", "CODE")
        _PressureTypeList = New GeneralListBuilder("PRESSTYPE", "VALUE", "CODE")
        _OhmWireCountList = New GeneralListBuilder("WIRECOUNT", "VALUE", "CODE")
        _RefJunctionList = New GeneralListBuilder("RJMODE", "VALUE", "CODE")
        _TempUnitList = New UnitList()
        _TempUnitList.Quantity = ValtaRa.Constants.Quantities.TEMPERATURE
        _SuperPosList = New GeneralListBuilder("SUPERPOSMETHOD", "VALUE", "CODE")
        _SpecFormulaList = New FormulaList
        ' Limits the formula list to the specs calculation formula type.
        _SpecFormulaList.FormulaType = ValtaRa.Constants.FormulaTypes.SPECS_CALCULATION
        Me.Session = session
    End Sub
    ''' <summary>
    ''' On explicit disposal, releases the data access object and each of the twelve lists created
    ''' in the constructor.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.dalCalibModuleRange.Dispose()
            Me._QuantityList.Dispose()
            Me._MethodList.Dispose()
            Me._UnitList.Dispose()
            Me._SensorTypeList.Dispose()
            Me._SensorFamilyList.Dispose()
            Me._TempScaleList.Dispose()
            Me._PressureTypeList.Dispose()
            Me._OhmWireCountList.Dispose()
            Me._RefJunctionList.Dispose()
            Me._TempUnitList.Dispose()
            Me._SuperPosList.Dispose()
            Me._SpecFormulaList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

	<System.ComponentModel.Browsable(False)> _
	Public Overrides Property Session() As DataAwareSession
		Get
			Return MyBase.Session
		End Get
		Set(ByVal Value As DataAwareSession)
			' Every list follows the form's session, including Nothing.
			MyBase.Session = Value
			_QuantityList.Session = MyBase.Session
			_MethodList.Session = MyBase.Session
            _UnitList.Session = MyBase.Session
			_SensorTypeList.Session = MyBase.Session
			_SensorFamilyList.Session = MyBase.Session
			_TempScaleList.Session = MyBase.Session
			_PressureTypeList.Session = MyBase.Session
			_OhmWireCountList.Session = MyBase.Session
			_RefJunctionList.Session = MyBase.Session
			_TempUnitList.Session = MyBase.Session
            _SuperPosList.Session = MyBase.Session
            _SpecFormulaList.Session = MyBase.Session
		End Set
	End Property

    ''' <summary>
    ''' Typed view over the base _dal field; the getter casts, so any other type stored in _dal
    ''' fails here.
    ''' </summary>
    Friend Overloads Property dalCalibModuleRange() As dalCalibModuleRange
        Get
            Return CType(_dal, dalCalibModuleRange)
        End Get
        Set(ByVal value As dalCalibModuleRange)
            _dal = value
        End Set
    End Property

    ''' <summary>
    ''' Hands the base the dataset holding the single MODRANGE row.
    ''' </summary>
    Protected Overrides Function GetDataSet() As System.Data.DataSet
        Return dalCalibModuleRange.DsCalibModuleRange1
    End Function

#End Region

#Region " Supported Types "
    ''' <summary>
    ''' Anything that is not a CalModuleRange raises NotSupportedException naming both types.
    ''' </summary>
    Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
        If Not TypeOf (renleRo) Is ValleRo.RenleRo.CalModuleRange Then
            Throw New NotSupportedException(Me.GetType.ToString & _
                " can't handle objects of type" & renleRo.GetType.ToString)
        End If
    End Sub
#End Region

#Region " Properties "
	''' <summary>
	''' Settable, so a caller can assign the range to open; in READ and EDIT, ExecuteQuery reads its
	''' DbCode.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public Overloads Property RangeObj() As ValleRo.RenleRo.CalModuleRange
		Get
			Return CType(_bxBaseObj, ValleRo.RenleRo.CalModuleRange)
		End Get
		Set(ByVal Value As ValleRo.RenleRo.CalModuleRange)
			_bxBaseObj = Value
		End Set
	End Property

	''' <summary>
	''' Modify, add and delete each check their own permission code.
	''' </summary>
	Public Overrides Function EditAllowed() As Boolean
		Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_MODIFY)
	End Function

	Public Overrides Function AddAllowed() As Boolean
		Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_ADD)
	End Function

	Public Overrides Function DeleteAllowed() As Boolean
		Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_DELETE)
	End Function
#End Region

#Region " Business Functions: Query, Validate, and Store Changes "
	Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)
		If currentState = DataFormBase.States.ADD_NEW Then
			Dim drTemp As FensaVik.dsCalibModuleRange.MODRANGERow = _
				dalCalibModuleRange.DsCalibModuleRange1.MODRANGE.NewMODRANGERow
			drTemp.RANGENAME = ""	' Set to empty for avoiding NULL in DB
            ' The spec formula code starts at the UNDEFINED formula-type constant.
            drTemp.SPECFORMCODE = ValtaRa.Constants.FormulaTypes.UNDEFINED
            dalCalibModuleRange.DsCalibModuleRange1.MODRANGE.AddMODRANGERow(drTemp)

		ElseIf currentState = DataFormBase.States.READ Or currentState = DataFormBase.States.EDIT Then
			With dalCalibModuleRange.daCalibModuleRange
				' READ and EDIT need RangeObj to be set.
				.SelectCommand.Parameters("CODE").Value = RangeObj.DbCode
				.Fill(dalCalibModuleRange.DsCalibModuleRange1, "MODRANGE")
			End With
		Else
			Throw New NotSupportedException()
		End If
	End Sub

	Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, _
			ByVal currentState As DataFormBase.States)
		' NOTE: DESIGN ASSUMPTION FOR ERROR HANDLING!
		' =========================================
		' we assume the UI handlers convert the ui data to the correct
		' column types: numeric to double, dates to DateTime, and for
		' now strings are handled as wstring (thus nstring columns in
		' the DB have to allow unicode, and text columns allow ASCII
		' only)
		' If this causes problems later, we have to add CType calls here
		'
		' Also, we clean the UI data before we check them here, this
		' step removes spaces and upper/lowercase issues and makes the
		' live easier for the UI.
		' -------------------------------------------

		If IsDBNull(dataFromUI("MODRANGE")("RANGE0")) Then
            ' The message depends on the kind of module, looked up by CALMODULECODE. A weight
            ' module gets a text specific to each field, while any other module gets the shared
            ' module range message.
            If IsWeigthRange(CType(dataFromUI("MODRANGE")("CALMODULECODE"), Integer)) Then
                Throw New BxInvalidDataException("MODRANGE", "RANGE0", _
                    _session.UIText.GetMessageText("nominal_value_empty", "Nominal value must be defined. Empty is not allowed."))
            Else
                Throw New BxInvalidDataException("MODRANGE", "RANGE0", _
                    _session.UIText.GetMessageText("module_range_empty", "Module range must be defined. Empty is not allowed."))
            End If
        End If
		' Fields are checked in order RANGE0, RANGE100, then RANGEUNITCODE, and the first missing
		' one throws, so the user sees one error at a time.
		If IsDBNull(dataFromUI("MODRANGE")("RANGE100")) Then
            If IsWeigthRange(CType(dataFromUI("MODRANGE")("CALMODULECODE"), Integer)) Then
                Throw New BxInvalidDataException("MODRANGE", "RANGE100", _
                    _session.UIText.GetMessageText("conventional_value_empty", "Conventional value must be defined. Empty is not allowed."))
            Else
                Throw New BxInvalidDataException("MODRANGE", "RANGE100", _
                    _session.UIText.GetMessageText("module_range_empty", "Module range must be defined. Empty is not allowed."))
            End If
        End If
        ' For non-weight modules a missing unit also reports the shared module range message.
        If IsDBNull(dataFromUI("MODRANGE")("RANGEUNITCODE")) Then
            If IsWeigthRange(CType(dataFromUI("MODRANGE")("CALMODULECODE"), Integer)) Then
                Throw New BxInvalidDataException("MODRANGE", "RANGEUNITCODE", _
                    _session.UIText.GetMessageText("range_unit_empty", "Unit must be defined. Empty is not allowed."))
            Else
                Throw New BxInvalidDataException("MODRANGE", "RANGEUNITCODE", _
                    _session.UIText.GetMessageText("module_range_empty", "Module range must be defined. Empty is not allowed."))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Notes whether the UI changed anything, copies MODRANGE into the dataset and saves it. New
    ''' rows are reloaded by their generated key, RangeObj is rebuilt, and then either a creation is
    ''' audited or automatic specs are handled.
    ''' </summary>
    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, _
            ByVal currentState As DataFormBase.States)
        Try
            ' Stays False for new records; for edits it turns True if any row of any UI table
            ' changed. Exit For leaves only the row loop, but the flag is already set.
            Dim specChanged As Boolean = False
            If currentState <> DataFormBase.States.ADD_NEW Then
                For Each table As TableData In dataFromUI
                    For row As Integer = 0 To table.Count - 1
                        If table.IsChanged(row) Then
                            specChanged = True
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Only the MODRANGE table is written to the dataset, although the change scan above
            ' checks every table.
            dataFromUI("MODRANGE").UpdateToDataset(dalCalibModuleRange.DsCalibModuleRange1)

            ' call the DAL for saving them
            Try
                dalCalibModuleRange.daCalibModuleRange.Update(dalCalibModuleRange.DsCalibModuleRange1)
                If currentState = DataFormBase.States.ADD_NEW Then
                    ' Reads the generated CODE on the same connection and transaction, clears the
                    ' dataset, and refills it with only that row so MODRANGE(0) is the stored
                    ' record.
                    Dim code As Integer = ValleRo.Helpers.GetCodeForLastAddedRecord("MODRANGE", "CODE", _
                        _session.DbConnection, _session.DbTransaction)
                    dalCalibModuleRange.DsCalibModuleRange1.Clear()
                    dalCalibModuleRange.daCalibModuleRange.SelectCommand.Parameters("CODE").Value = code
                    dalCalibModuleRange.daCalibModuleRange.Fill(dalCalibModuleRange.DsCalibModuleRange1, _
                        "MODRANGE")
                End If
            Catch ex As Exception
                Throw ex
            End Try

            ' A new range keeps the empty RANGENAME set in ExecuteQuery unless the UI filled it
            ' in.
            _bxBaseObj = New ValleRo.RenleRo.CalModuleRange( _
                dalCalibModuleRange.DsCalibModuleRange1.MODRANGE(0).RANGENAME, _
                dalCalibModuleRange.DsCalibModuleRange1.MODRANGE(0).CODE)
            ' Audit trail code
            If currentState = DataFormBase.States.ADD_NEW Then
                If Me.Session.AppSettings.AuditTrail.Enabled Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.RangeObj), Me.GetObjectKeyFieldValue, _
                            Me.Session.User.DbCode, "", _
                            Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
                End If
            Else
                ' Only edits that changed something reach here, and only if the owning module uses
                ' automatic specs. The audit entry is written on that module under the automatic
                ' specs label with the texts "True" and "False".
                If specChanged Then
                    If _session.DbhCalibrator.IsAutomaticSpec(dalCalibModuleRange.DsCalibModuleRange1.MODRANGE(0).CALMODULECODE) Then
                        If Me.Session.AppSettings.AuditTrail.Enabled Then
                            ' If no owner is found, only the audit entry is skipped; the reset
                            ' below still runs.
                            Dim [module] As ValleRo.RenleRo.CalModule = _session.DbhCalibrator.GetModuleRangeOwner(dalCalibModuleRange.DsCalibModuleRange1.MODRANGE(0).CODE)
                            If Not [module] Is Nothing Then
                                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName([module]), Me.Session.DbhCalibrator.ObjectKeyFieldValue([module], _
                                                                            _session), _
                                Me.Session.User.DbCode, "", _
                                Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", _
                                "", Me.Session.UIText.GetExistingFormText("CalModule", "lblAutomaticSpecs", "Automatic specs update"), _
                                 True.ToString, False.ToString, False, 0, False)
                            End If
                        End If
                        ' Runs whether or not auditing is enabled.
                        _session.DbhCalibrator.ResetAutomaticSpecUpdating(dalCalibModuleRange.DsCalibModuleRange1.MODRANGE(0).CALMODULECODE)
                    End If
                End If
            End If
        Catch ex As System.Data.OleDb.OleDbException
            Throw ex
        End Try
    End Sub
#End Region

#Region " Dependent Data List Definitions "
    ''' <summary>
    ''' Lookup lists created in the constructor, given the session by the Session setter and
    ''' released in Dispose.
    ''' </summary>
    Private _QuantityList As GeneralListBuilder
    Private _MethodList As GeneralListBuilder
    Private _UnitList As UnitList
    Private _SensorTypeList As GeneralListBuilder
    Private _SensorFamilyList As GeneralListBuilder
    Private _TempScaleList As GeneralListBuilder
    Private _PressureTypeList As GeneralListBuilder
    Private _OhmWireCountList As GeneralListBuilder
    Private _RefJunctionList As GeneralListBuilder
    Private _TempUnitList As UnitList
    Private _SuperPosList As GeneralListBuilder
    Private _SpecFormulaList As FormulaList
    Public ReadOnly Property QuantityList() As GeneralListBuilder
        Get
            Return Me._QuantityList
        End Get
    End Property
    Public ReadOnly Property MethodList() As GeneralListBuilder
        Get
            Return Me._MethodList
        End Get
    End Property
    Public ReadOnly Property UnitList() As UnitList
        Get
            Return Me._UnitList
        End Get
    End Property
    Public ReadOnly Property SensorTypeList() As GeneralListBuilder
        Get
            Return Me._SensorTypeList
        End Get
    End Property
    Public ReadOnly Property SensorFamilyList() As GeneralListBuilder
        Get
            Return Me._SensorFamilyList
        End Get
    End Property
    Public ReadOnly Property TempScaleList() As GeneralListBuilder
        Get
            Return Me._TempScaleList
        End Get
    End Property
    Public ReadOnly Property PressureTypeList() As GeneralListBuilder
        Get
            Return Me._PressureTypeList
        End Get
    End Property
    Public ReadOnly Property OhmWireCountList() As GeneralListBuilder
        Get
            Return Me._OhmWireCountList
        End Get
    End Property
    Public ReadOnly Property RefJunctionList() As GeneralListBuilder
        Get
            Return Me._RefJunctionList
        End Get
    End Property
    Public ReadOnly Property TempUnitList() As UnitList
        Get
            Return Me._TempUnitList
        End Get
    End Property
    Public ReadOnly Property SuperPosList() As GeneralListBuilder
        Get
            Return Me._SuperPosList
        End Get
    End Property
    Public ReadOnly Property SpecFormulaList() As FormulaList
        Get
            Return Me._SpecFormulaList
        End Get
    End Property
#End Region

#Region " Methods to call functionality directly from session "
    ''' <summary>
    ''' Fetches the unit by code through a new DbIOQuantity on the session's connection and
    ''' transaction; nothing is cached.
    ''' </summary>
    Public Function GetUnit(ByVal UnitCode As Integer) As ValtaRa.MeasUnit
        Dim iIO As WelmeRex.DbIOQuantity = New WelmeRex.DbIOQuantity()
        Return iIO.GetMeasUnitData(UnitCode, _
        _session.DbConnection, _session.DbTransaction)
    End Function
#End Region

    ''' <summary>
    ''' Key text for audit entries, derived from the current range object.
    ''' </summary>
    Public Overrides Function GetObjectKeyFieldValue() As String
        Return Me.Session.DbhCalibrator.ObjectKeyFieldValue(Me.RangeObj, Me._session)
    End Function

    ''' <summary>
    ''' Asks the session's calibrator helper by module code; ValidateChanges uses it to choose error
    ''' messages.
    ''' </summary>
    Public Function IsWeigthRange(ByVal ModuleCode As Integer) As Boolean
        Return Me.Session.DbhCalibrator.IsWeightModule(ModuleCode)
    End Function

#Region " Delete "
    ''' <summary>
    ''' RangeObj must be set before calling. The audit entry uses its ToString as the key and is
    ''' written before the range is removed.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If Me.Session.AppSettings.AuditTrail.Enabled Then
            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.RangeObj), Me.RangeObj.ToString, _
                Me.Session.User.DbCode, "", _
                Me.Session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", "", "", "", False, 0, False)
        End If

        ' Removal goes through FensaVik.DbhCalibrator with the session. Afterwards every
        ' calibrator and module tree view registered with the session is signalled to refresh.
        FensaVik.DbhCalibrator.DeleteModRange(Me.RangeObj, Me._session)
        For Each listobj As CalibratorsTreeView In _session.GetObjList(GetType(CalibratorsTreeView))
            listobj.SignalUpdate()
        Next
        For Each listobj As CalibratorModulesTreeView In _session.GetObjList(GetType(CalibratorModulesTreeView))
            listobj.SignalUpdate()
        Next

    End Sub
#End Region
End Class
End Namespace
