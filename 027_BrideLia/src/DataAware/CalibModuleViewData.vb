' Backs the form for one calibrator module record, reading and writing CALMODULE rows through a
' data-access object that is kept in the base class's _dal field. It also serves four lookup lists
' (manufacturers, module models, long-term period units and communication protocols), and every
' list follows the form's session. ExecuteQuery either prepares a blank row or loads the module
' and its manufacturer data by the current object's DbCode. ValidateChanges checks the UI data
' before StoreChanges writes it. When GetIfInResult reports the edited module, StoreChanges keeps
' the old row, marks it as not newest and saves a new row, then moves module ranges, accessibility
' and document links to the new code. Permissions come from session action codes, and Delete tells
' the open calibrator tree views to refresh.
Imports ValleRo.RenleRo
Imports FensaVik
Imports ValleRo
Imports ValtaRa.Constants
Imports AldeNex

Namespace DataAware
Public NotInheritable Class CalibModuleViewData : Inherits DataFormBase : Implements IDeletable
    ''' <summary>
    ''' Chains to the session constructor with Nothing, so the lists get no session until Session is
    ''' assigned later.
    ''' </summary>
    Public Sub New()
        MyClass.New(Nothing)
    End Sub
    ''' <summary>
    ''' The DAL and all four lists must exist before Session is assigned, because the Session setter
    ''' writes into each list and would fail on a list that is still Nothing.
    ''' </summary>
    Public Sub New(ByVal session As DataAwareSession)
        MyBase.new(Nothing)
        dalCalibModule = New FensaVik.dalCalibModule
        _ManufacturerList = New ManufacturerList
        _CalModuleModelList = New CalModuleModelList
        _CalibrationPeriodUnitList = New UnitList
        ' Restricts the period unit list to long-term quantities, which are the units offered for
        ' the calibration interval.
        _CalibrationPeriodUnitList.Quantity = Quantities.LONG_TERM
        _CommProtocolList = New GeneralListBuilder("COMMPROTOCOL", "PROTOCOL", "CODE")
        Me.Session = session
    End Sub
    ''' <summary>
    ''' Releases the DAL and the four lists only when disposing is True, before the base class
    ''' cleans up.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            dalCalibModule.Dispose()
            _ManufacturerList.Dispose()
            _CalModuleModelList.Dispose()
            _CalibrationPeriodUnitList.Dispose()
            _CommProtocolList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    <ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal value As DataAwareSession)
            ' The session is pushed to the lists even when it is Nothing, so no list keeps the
            ' previous session; the add-new flags are set only when a session exists.
            MyBase.Session = value
            _ManufacturerList.Session = MyBase.Session
            _CalModuleModelList.Session = MyBase.Session
            _CalibrationPeriodUnitList.Session = MyBase.Session
            _CommProtocolList.Session = MyBase.Session
            If MyBase.Session Is Nothing Then Return

            ' Both lists use the same model-edit action, so a user either can add manufacturers
            ' and models together or can add neither.
            _ManufacturerList.AddNewAllowed = _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
            _CalModuleModelList.AddNewAllowed = _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
        End Set
    End Property
    ''' <summary>
    ''' Typed view over the base class's _dal; the constructor assigns through it, so this class and
    ''' the base class share one DAL object.
    ''' </summary>
    Friend Shadows Property dalCalibModule As FensaVik.dalCalibModule
        Get
            Return MyBase._dal
        End Get
        Set(ByVal Value As FensaVik.dalCalibModule)
            MyBase._dal = Value
        End Set
    End Property

    ''' <summary>
    ''' The base class works on this dataset, which ExecuteQuery fills and StoreChanges saves.
    ''' </summary>
    Protected Overrides Function GetDataSet() As System.Data.DataSet
        Return dalCalibModule.DsCalibModule1
    End Function
    ''' <summary>
    ''' Rejects any business object that is not a CalModule, since every member here casts
    ''' _bxBaseObj to CalModule.
    ''' </summary>
    Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
        If Not TypeOf renleRo Is CalModule Then
            Throw New NotSupportedException(Me.GetType.ToString & _
                                             " can't handle objects of type" & _
                                             renleRo.GetType.ToString)
        End If
    End Sub
    <ComponentModel.Browsable(False)> _
    Public Shadows Property CalModuleObj() As CalModule
        Get
            ' CType throws if _bxBaseObj holds a different type; Nothing passes through as
            ' Nothing.
            Return CType(_bxBaseObj, CalModule)
        End Get
        Set(ByVal Value As CalModule)
            _bxBaseObj = Value
        End Set
    End Property
    Public Overrides Function EditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_MODIFY)
    End Function
    Public Overrides Function AddAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_ADD)
    End Function
    Public Overrides Function DeleteAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_DELETE)
    End Function

    ''' <summary>
    ''' Viewing accessibility needs both the action right and a full version; when the light-version
    ''' option is on, the result is False whatever the right.
    ''' </summary>
    Public Function IsAccessibilityViewAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_VIEW) AndAlso Not _session.GetSAMModuleOptions.OptionLightVersion
    End Function

    Public Function IsAccessibilityEditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_EDIT)
    End Function

    ''' <summary>
    ''' Without a loaded module no range can be added; otherwise adding is allowed only while
    ''' IsScaleWithModRange is False for its DbCode.
    ''' </summary>
    Public Function IsModuleRangeAddingAllowed() As Boolean
        If CalModuleObj Is Nothing Then
            Return False
        End If
        Return Not Session.DbhCalibrator.IsScaleWithModRange(CalModuleObj.DbCode)
    End Function
    ''' <summary>
    ''' ADD_NEW adds one blank row with default values: empty serial, active, newest, no automatic
    ''' specs and not removed. READ and EDIT load rows by the object's code, and any other state
    ''' throws.
    ''' </summary>
    Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)
        If currentState = States.ADD_NEW Then

            Dim calModuleAddNewRow As dsCalibModule.CALMODULERow
            calModuleAddNewRow = dalCalibModule.DsCalibModule1.CALMODULE.NewCALMODULERow
            calModuleAddNewRow.SERNO = ""
            calModuleAddNewRow.ISACTIVE = 1
            calModuleAddNewRow.ISNEWEST = 1
            calModuleAddNewRow.AUTOMATICSPECS = 0
            calModuleAddNewRow.REMOVED = 0
            dalCalibModule.DsCalibModule1.CALMODULE.AddCALMODULERow(calModuleAddNewRow)

        ElseIf currentState = States.READ Or currentState = States.EDIT Then

            '   calibrator module
            With dalCalibModule.daCalibModule
                ' Fill appends to the named table, so every query here relies on the dataset being
                ' empty or already holding the same module.
                .SelectCommand.Parameters("CODE").Value = CalModuleObj.DbCode
                .Fill(dalCalibModule.DsCalibModule1, "CALMODULE")
            End With

            With dalCalibModule.daCalibModuleManufacturer
                .SelectCommand.Parameters("CODE").Value = CalModuleObj.DbCode
                .Fill(dalCalibModule.DsCalibModule1, "CALMODULEMANUF")
            End With
        Else
            Throw New NotSupportedException
        End If

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order (model, serial, duplicate, interval), and the first failure
    ''' throws with the field it concerns.
    ''' </summary>
    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
        Dim iModelCode As Integer

        If IsDBNull(dataFromUI("CALMODULE")("MODMODELCODE")) Then
            Throw New BxInvalidDataException("CALMODULE", "MODMODELCODE", _session.UIText.GetMessageText("calmodule_model_empty", "Calibrator Module Model must be defined."))
        End If
        Dim module_sn As String = dataFromUI("CALMODULE")("SERNO").ToString
        If module_sn = "" Then
            Throw New BxInvalidDataException("CALMODULE", "SERNO", _session.UIText.GetMessageText("serial_number_empty", "Serial number must be defined."))
        End If

        ' A missing object means a new module, so 0 is passed; otherwise the current module's Code
        ' goes to IsExistingCalibratorModule together with the chosen model and serial.
        If _bxBaseObj Is Nothing Then
            iModelCode = 0
        Else
            iModelCode = CType(_bxBaseObj, CalModule).Code
        End If

        If Session.DbhCalibrator.IsExistingCalibratorModule(iModelCode, CType(dataFromUI("CALMODULE")("MODMODELCODE"), Integer), dataFromUI("CALMODULE")("SERNO").ToString) Then
            Throw New BxInvalidDataException("CALMODULE", "SERNO", _session.UIText.GetMessageText("Wrong_CalibratorModule_SERNO", "A calibrator module with the given serial number does already exist. Enter a new serial number."))
        End If

        ' -------------------------------------------------
        ' Check interval to be positive short not empty.
        ' -------------------------------------------------
        Dim sInterval As String = dataFromUI("CALMODULE")("INTERVAL").ToString()
        ' Val reads the leading number of the text: "-5" fails here, "40000" fails the next check,
        ' and an empty or DBNull interval gives "" and 0, which passes both.
        If Val(sInterval) < 0 Then
            Throw New BxInvalidDataException("CALMODULE", "INTERVAL", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))
        End If
        ' 32767 is the largest Short value, so the interval must fit a 16-bit column.
        If Val(sInterval) > 32767 Then
            Throw New BxInvalidDataException("CALMODULE", "INTERVAL", _session.UIText.GetMessageText("err_invalid_value", "Invalid value for this field."))
        End If
        ' A typed interval without a unit is rejected, for example "12" with a null
        ' INTERVALUNITCODE; an empty interval needs no unit.
        If sInterval.Length > 0 AndAlso IsDBNull(dataFromUI("CALMODULE")("INTERVALUNITCODE")) Then
            Throw New BxInvalidDataException("CALMODULE", "INTERVALUNITCODE", _session.UIText.GetMessageText("err_interval_definition", "Interval definition should contain both value and unit."))
        End If

    End Sub

    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
        ' -------------------------------------------------------
        '       CALIBRATOR MODULE
        ' -------------------------------------------------------
        Dim bInResult As Boolean
        ' Starts as True so the external-switch rule below can only fire in EDIT, where the stored
        ' model's state is read before UI data overwrites row 0.
        Dim bWasExternal As Boolean = True
        If currentState = States.EDIT Then
            bWasExternal = _session.DbhCalibrator.IsExternal(dalCalibModule.DsCalibModule1.CALMODULE(0).MODMODELCODE)
            ' When the module is found in results, the loaded row is marked not newest and a new
            ' blank row is added, so the UI data becomes a new record and the old one stays
            ' unchanged.
            If DbhCalibrator.GetIfInResult(CalModuleObj, Session) Then
                bInResult = True
                dalCalibModule.DsCalibModule1.CALMODULE(0).ISNEWEST = 0

                Dim moduleRowTemp As FensaVik.dsCalibModule.CALMODULERow
                moduleRowTemp = dalCalibModule.DsCalibModule1.CALMODULE.NewCALMODULERow
                dalCalibModule.DsCalibModule1.CALMODULE.AddCALMODULERow(moduleRowTemp)
            End If
        End If

        Dim iMaxIdx As Integer
        ' Last row of the table: the blank row in ADD_NEW, row 0 in a plain edit, or the appended
        ' row in a versioned edit (2 rows gives index 1).
        iMaxIdx = dalCalibModule.DsCalibModule1.CALMODULE.Count - 1

        dataFromUI("CALMODULE").UpdateToDataset(dalCalibModule.DsCalibModule1, iMaxIdx)
        If currentState = States.EDIT Then
            ' A change from a non-external model to an external one clears CALIBRATORCODE on the
            ' row being saved.
            If Not bWasExternal And _session.DbhCalibrator.IsExternal(dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx).MODMODELCODE) Then
                dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx).SetCALIBRATORCODENull()
            End If
        End If
        dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx).ISNEWEST = 1

        Try
            ' One Update writes the modified old row and any inserted row together.
            dalCalibModule.daCalibModule.Update(dalCalibModule.DsCalibModule1)

            If currentState = States.ADD_NEW Or _
                (currentState = States.EDIT And bInResult) Then

                Dim iCode As Integer
                ' After an insert, the new CODE is read on the same connection and transaction.
                ' The dataset is then cleared and refilled with only that record, so iMaxIdx
                ' points at it again (0 for one row).
                iCode = ValleRo.Helpers.GetCodeForLastAddedRecord("CALMODULE", "CODE", _session.DbConnection, _session.DbTransaction)

                dalCalibModule.DsCalibModule1.Clear()
                dalCalibModule.daCalibModule.SelectCommand.Parameters("CODE").Value = iCode
                dalCalibModule.daCalibModule.Fill(dalCalibModule.DsCalibModule1, "CALMODULE")

                iMaxIdx = dalCalibModule.DsCalibModule1.CALMODULE.Count - 1
            End If

        Catch ex As Exception
            Throw ex
        End Try

        If currentState = States.ADD_NEW Then
            ' A brand-new module gets CALMODULECODE equal to its own generated CODE, which exists
            ' only after the refill above, so a second Update is needed.
            dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx).CALMODULECODE = dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx).CODE
            dalCalibModule.daCalibModule.Update(dalCalibModule.DsCalibModule1)
        End If

        ' Keeps the previous object, because range, accessibility and document-link updates need
        ' its code after CalModuleObj is replaced.
        Dim oldCalibModuleBase As CalModule = CalModuleObj
        Dim sSerno As String                            ' serial number
        ' A null serial becomes "" before it is passed to the new CalModule.
        If Not TypeOf dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx)("SERNO") Is DBNull Then
            sSerno = dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx).SERNO
        Else
            sSerno = ""
        End If
        ' Replaces the form's object with one built from the saved row, so later steps and callers
        ' use the stored CODE.
        CalModuleObj = New CalModule(sSerno, _
                                dalCalibModule.DsCalibModule1.CALMODULE(iMaxIdx).CODE, _
                                False)

        If currentState = States.ADD_NEW Then
            ' A new module gets its module ranges copied from the standard ranges.
            DbhCalibrator.AddModRangeFromStdRange(CalModuleObj, _session)
        ElseIf currentState = States.EDIT And bInResult Then
            ' update existing module range
            DbhCalibrator.UpdateModuleForModRange(oldCalibModuleBase, CalModuleObj.DbCode, Session)
            'Update CALMODULEACCESSIBILITY, when a new version of a module is created
            DbhCalibrator.UpdateCalmoduleAccessibility(oldCalibModuleBase, CalModuleObj.DbCode, Session)

            ' Document history is linked only when a new version actually received a different
            ' code.
            If oldCalibModuleBase.Code <> CalModuleObj.DbCode Then
                DbhDocumentLink.CreateDocumentListHistory(oldCalibModuleBase.Code, CalModuleObj.DbCode, ValtaRa.Constants.ParentTypes.CALMODULE, Session)
            End If
        End If

        If currentState = States.ADD_NEW Then
            ' A "Created" audit entry is written only for new modules and only when the audit
            ' trail is enabled; edits are not logged here.
            If Session.AppSettings.AuditTrail.Enabled Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(CalModuleObj), _
                                                    GetObjectKeyFieldValue, _
                                                    Session.User.DbCode, _
                                                    "", _
                                                    Session.UIText.GetuniversalText("CREATED", "Created"), _
                                                    "", _
                                                    "", _
                                                    "", _
                                                    "", _
                                                    "", _
                                                    False, _
                                                    0, _
                                                    False)
            End If
        End If

        ' -------------------------------------------------------
        'get external property
        ' -------------------------------------------------------
        CalModuleObj.IsExternal = DbhCalibrator.GetExternalByCalModule(CalModuleObj, Session)

    End Sub
    ''' <summary>
    ''' Queries the database on every call instead of reading the IsExternal value cached on
    ''' CalModuleObj.
    ''' </summary>
    Public Function IsExternal() As Boolean
        Return DbhCalibrator.GetExternalByCalModule(CalModuleObj, _session)
    End Function

    Public Property Calibrator() As Calibrator
        Get
            Return _Calibrator
        End Get
        Set(ByVal Value As Calibrator)
            ' Passes the calibrator to the model list as well, so the list can use it when
            ' offering module models.
            _Calibrator = Value
            _CalModuleModelList.Calibrator = _Calibrator
        End Set
    End Property
    Private _Calibrator As ValleRo.RenleRo.Calibrator
    Private _ManufacturerList As ManufacturerList
    Public ReadOnly Property ManufacturerList() As ManufacturerList
        Get
            Return _ManufacturerList
        End Get
    End Property
    Private _CalModuleModelList As CalModuleModelList
    Public ReadOnly Property CalModuleModelList() As CalModuleModelList
        Get
            Return _CalModuleModelList
        End Get
    End Property
    Private _CalibrationPeriodUnitList As UnitList
    Public ReadOnly Property CalibrationPeriodUnitList() As UnitList
        Get
            Return _CalibrationPeriodUnitList
        End Get
    End Property
    Private _CommProtocolList As GeneralListBuilder
    Public ReadOnly Property CommProtocolList() As GeneralListBuilder
        Get
            Return _CommProtocolList
        End Get
    End Property
    ''' <summary>
    ''' Supplies the key shown in the audit trail entries written by StoreChanges and
    ''' SaveModuleAccessibility.
    ''' </summary>
    Public Overrides Function GetObjectKeyFieldValue() As String
        Return Session.DbhCalibrator.ObjectKeyFieldValue(CalModuleObj, _session)

    End Function
    ''' <summary>
    ''' Method takes care of deleting current calibrator module.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        Dim view As CalibratorsTreeView
        Dim moduleView As CalibratorModulesTreeView

        ' The module is deleted first, then every open calibrator tree view and module tree view
        ' is signalled to refresh.
        _session.DbhCalibrator.DeleteModule(CalModuleObj, _session)

        For Each view In _session.GetObjList(GetType(CalibratorsTreeView))
            view.SignalUpdate()
        Next

        For Each moduleView In _session.GetObjList(GetType(CalibratorModulesTreeView))
            moduleView.SignalUpdate()
        Next

    End Sub

    Public Function GetCalibratorModel(ByVal cal As ValleRo.RenleRo.Calibrator) As CalibratorModel
        Return _session.DbhCalibrator.GetCalibratorModel(cal)
    End Function

    Public Function GetModuleModel(ByVal moduleCode As Integer) As CalModuleModel
        Return _session.DbhCalibrator.GetModuleModel(moduleCode)
    End Function

    ''' <summary>
    ''' Method returns existing accessibility information for current active 
    ''' calibrator module as string value.
    ''' </summary>
    ''' <returns>module accessibility value</returns>
    Public Function ModuleAccessibility() As String
        ' With no loaded module there is nothing to look up, so an empty string is returned
        ' instead of calling the database helper.
        If _bxBaseObj Is Nothing Then
            Return ""
        End If
        Return Session.DbhCalibrator.GetModuleAccessibility(CType(_bxBaseObj, CalModule).DbCode, Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
    End Function
    ''' <summary>
    ''' Method saves modified accessibility data for current 
    ''' module to the database.
    ''' </summary>
    ''' <param name="al">not formatted accessibility information</param>
    Public Sub SaveModuleAccessibility(ByVal al As ArrayList, ByVal bAccessibilityAuditTrail As Boolean, ByVal sFriendFieldName As String, ByVal sBefore As String, ByVal sAfter As String)
        ' Accessibility is always saved; an audit entry with field name, before and after values
        ' follows only when the caller asks for it and the audit trail is enabled.
        Session.DbhCalibrator.SaveModuleAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, CalModuleObj.DbCode, Session.User)
        If bAccessibilityAuditTrail Then
            If Session.AppSettings.AuditTrail.Enabled Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(CalModuleObj), _
                                                    GetObjectKeyFieldValue, _
                                                    Session.User.DbCode, _
                                                    "", _
                                                    Session.UIText.GetuniversalText("MODIFIED", "Modified"), _
                                                    "", _
                                                    "", _
                                                    sFriendFieldName, _
                                                    sBefore, _
                                                    sAfter, _
                                                    False, _
                                                    0, _
                                                    False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Method returns existing accessibility information for specific 
    ''' calibrator as string value.
    ''' </summary>
    ''' <returns>calibrator accessibility value</returns>
    Public Function InheritCalibratorAccessibility(ByVal calCode As Integer) As String
        ' A code of 0 means no calibrator is selected, so no accessibility is inherited and an
        ' empty string is returned.
        If calCode = 0 Then
            Return ""
        End If
        Return Session.DbhCalibrator.GetCalibratorAccessibility(calCode, Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
    End Function

End Class
End Namespace
