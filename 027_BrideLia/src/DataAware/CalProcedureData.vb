' Loads, checks and saves a single CALPROCEDURE row for a calibration procedure edit form, and
' exposes the lookup lists that form binds to. The dataset lives in the procedure data adapter
' held in the base class's _dal. The base form hooks in this class fill or create the row, check
' and rewrite the UI values, and store them. ExecuteQuery and GetFunctionTemplateData set the
' switch, scale and check-list flags, and StoreChanges uses them to force or clear columns. Edits
' to the row, its calibration points, its check list and its recommended calibrators are also
' copied to the linked procedure of the owning function. The point and check-list savers compare
' against snapshots taken earlier, both to detect concurrent changes and to build audit-trail
' entries.
Imports FensaVik
Imports FensaVik.dsProcedure
Imports ValtaRa
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.BxConst
Imports ValleRo.BxData
Imports BxLibCS

Namespace DataAware
    ''' <summary>
    ''' The base form class drives loading and saving through the overridden hooks below; Delete
    ''' serves IDeletable by handing CalProcedureObj to the session.
    ''' </summary>
    Public NotInheritable Class CalProcedureData : Inherits DataFormBase : Implements IDeletable

        ' Read by QualeRia (013): the error type codes its CalProcedure screen treats as relative;
        ' relative_and_constant takes the code after the last MeasErrorTypes one.
        Public Enum enumErrorType
            relative = ValtaRa.Constants.MeasErrorTypes.Relative
            relative_and_constant = -219
        End Enum

#Region "Private Variables"

        ''' <summary>
        ''' Classification of the owning function's procedure. ExecuteQuery, GetFunctionTemplateData
        ''' or the public setters assign these, and StoreChanges reads _isSwitch and _isCheckList to
        ''' decide which columns it forces or nulls.
        ''' </summary>
        Private _isSwitch As Boolean
        Private _isScale As Boolean
        Private _isCheckList As Boolean
        Private _TemplateFuncCode As Integer = 0 ' Template Functions are 0!
        ''' <summary>
        ''' Held as Object so that Nothing (no owning function) is distinct from a numeric code.
        ''' CInt(Nothing) is 0, so the permission checks treat an unset owner like code 0.
        ''' ExecuteQuery replaces this value with the loaded row's FUNCCODE.
        ''' </summary>
        Private _ownerFuncCode As Object

        ''' <summary>
        ''' Lookup lists for the form's drop-downs. The constructor builds each one from a name plus
        ''' "VALUE" and "CODE".
        ''' </summary>
        Private _DueDateModeList As GeneralListBuilder
        Private _StartDateModeList As GeneralListBuilder
        Private _IntervalModeList As GeneralListBuilder
        ''' <summary>
        ''' Unit pickers. The constructor restricts each one to a quantity: SHORT_TERM for the
        ''' delay, travel-time, pre-scan and final-ramp units, and LONG_TERM for the interval unit.
        ''' </summary>
        Private _DelayUnitList As UnitList
        Private _IntervalUnitList As UnitList
        Private _TravelTimeUnitList As UnitList
        Private _PreScanPointDelayUnitList As UnitList
        Private _FinalRampDelayUnitList As UnitList

        ''' <summary>
        ''' Four formula lists that differ only in the FormulaType the constructor assigns.
        ''' </summary>
        Private _AllErrTypeList As FormulaList
        Private _ErrTypeList As FormulaList
        Private _SwErrTypeList As FormulaList
        Private _ScaleErrTypeList As FormulaList

        Private _AcceptanceList As GeneralListBuilder
        Private _ErrorLimitsCalculatedFromList As GeneralListBuilder
        Private _AdvancementList As GeneralListBuilder
        Private _ErrorDirectionList As GeneralListBuilder
        Private _PersonList As GroupUserList

        Private _AccuracyClassList As GeneralListBuilder
        Private _MassList As GeneralListBuilder
        Private _EccentricityUncertaintyList As GeneralListBuilder
        Private _NoLoadErrorUncertList As GeneralListBuilder
        Private _NoLoadUncertaintyFormulaList As GeneralListBuilder
        Private _LoopSupplyList As GeneralListBuilder
        ''' <summary>
        ''' A second, separate instance over the same LOOPSUPPLY source as _LoopSupplyList.
        ''' </summary>
        Private _LoopSupplyListIn As GeneralListBuilder
        Private _ErrorResolution As GeneralListBuilder
        Private _WorkOrderStatusList As WorkOrderStatusList

        ''' <summary>
        ''' When True, ValidateChanges stores the percentage fields as entered instead of dividing
        ''' them by 100, and StoreChanges sends no tree-view update signals.
        ''' </summary>
        Private _Wizarded As Boolean = False
        ''' <summary>
        ''' PointsFixed value remembered by GetOldCalPointList and reused by SaveCalPointData when
        ''' it reloads the stored points for its concurrency comparison.
        ''' </summary>
        Private bfixed As Boolean
        ''' <summary>
        ''' Snapshots and audit strings per repeat type. The unsuffixed set serves Linearity and
        ''' every type without its own set; the Rep, Ecc and Min sets serve Repeatability,
        ''' Eccentricity and MinimumWeight. The before, after and name strings come only from the
        ''' public setters and are read only when audit entries are written.
        ''' </summary>
        Private oldCalPointList As CalnPointsList
        Private CalPointListBeforeValue As String
        Private CalPointListAfterValue As String
        Private CalPointListName As String
        Private oldCalPointListRep As CalnPointsList
        Private CalPointListBeforeValueRep As String
        Private CalPointListAfterValueRep As String
        Private CalPointListNameRep As String
        Private oldCalPointListEcc As CalnPointsList
        Private CalPointListBeforeValueEcc As String
        Private CalPointListAfterValueEcc As String
        Private CalPointListNameEcc As String
        Private oldCalPointListMin As CalnPointsList
        Private CalPointListBeforeValueMin As String
        Private CalPointListAfterValueMin As String
        Private CalPointListNameMin As String
        ''' <summary>
        ''' Check-list snapshot taken by GetOldCheckList. While it is Nothing, SaveCheckListData
        ''' skips both the concurrency check and the audit entries.
        ''' </summary>
        Private oldCheckList As List(Of CheckListGroup) = Nothing
#End Region

#Region "Construction / destruction"

        ''' <summary>
        ''' Creates the form without a session. One must be assigned through Session before any list
        ''' or database call is used.
        ''' </summary>
        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <summary>
        ''' The lists are created first and Session is assigned last. The overridden Session setter
        ''' writes into every list field, so assigning it earlier would hit fields that are still
        ''' Nothing.
        ''' </summary>
        Public Sub New(session As DataAwareSession)
            MyBase.New(Nothing)
            ' Stored in the base class's _dal through the property setter, so GetDataSet and the
            ' base class work on this same adapter and dataset.
            dalprocedure = New FensaVik.dalProcedure

            _DueDateModeList = New GeneralListBuilder("DUEDATEMODE", "VALUE", "CODE")
            _StartDateModeList = New GeneralListBuilder("STARTDATEMODE", "VALUE", "CODE")
            _IntervalModeList = New GeneralListBuilder("INTERVALMODE", "VALUE", "CODE")
            _DelayUnitList = New UnitList
            _DelayUnitList.Quantity = Constants.Quantities.SHORT_TERM
            _IntervalUnitList = New UnitList
            _IntervalUnitList.Quantity = Constants.Quantities.LONG_TERM

            _AllErrTypeList = New FormulaList
            _AllErrTypeList.FormulaType = Constants.FormulaTypes.ALL_ERRORUNIT ' get unit from err formula related to unit
            _ErrTypeList = New FormulaList
            _ErrTypeList.FormulaType = Constants.FormulaTypes.ERRORUNIT ' error only (not bumps or bounce) get unit from err formula related to unit
            _SwErrTypeList = New FormulaList
            _SwErrTypeList.FormulaType = Constants.FormulaTypes.SW_ERRORUNIT
            _ScaleErrTypeList = New FormulaList
            _ScaleErrTypeList.FormulaType = Constants.FormulaTypes.SCALE_ERRORUNIT

            _AcceptanceList = New GeneralListBuilder("ACCEPTANCE", "VALUE", "CODE")
            _ErrorLimitsCalculatedFromList = New GeneralListBuilder("REFERENCESIDE", "VALUE", "CODE")
            _AdvancementList = New GeneralListBuilder("ADVANCEMENT", "VALUE", "CODE")
            _ErrorDirectionList = New GeneralListBuilder("SWERRORDIRECTION", "VALUE", "CODE")
            _AccuracyClassList = New GeneralListBuilder("ACCURACYCLASS", "VALUE", "CODE")
            _MassList = New GeneralListBuilder("SCALEMASS", "VALUE", "CODE")
            _EccentricityUncertaintyList = New GeneralListBuilder("ECCENTRICITYUNCERTAINTY", "VALUE", "CODE")
            _NoLoadErrorUncertList = New GeneralListBuilder("UNCERTAINTYATNOLOADPOINT", "VALUE", "CODE")
            _NoLoadUncertaintyFormulaList = New GeneralListBuilder("NOLOADRESOLUTIONUNCERTAINTY", "VALUE", "CODE")
            _LoopSupplyList = New GeneralListBuilder("LOOPSUPPLY", "VALUE", "CODE")
            _LoopSupplyListIn = New GeneralListBuilder("LOOPSUPPLY", "VALUE", "CODE")
            _ErrorResolution = New GeneralListBuilder("ERRORRESOLUTION", "VALUE", "CODE")
            _WorkOrderStatusList = New WorkOrderStatusList
            _PersonList = New GroupUserList

            ' The person list is switched to include all users rather than a group subset.
            _PersonList.AllUsers = True
            _TravelTimeUnitList = New UnitList
            _TravelTimeUnitList.Quantity = Constants.Quantities.SHORT_TERM
            _PreScanPointDelayUnitList = New UnitList
            _PreScanPointDelayUnitList.Quantity = Constants.Quantities.SHORT_TERM
            _FinalRampDelayUnitList = New UnitList
            _FinalRampDelayUnitList.Quantity = Constants.Quantities.SHORT_TERM
            Me.Session = session
        End Sub

        ''' <summary>
        ''' Every list created in the constructor is disposed here, along with the adapter, but only
        ''' when disposing is True. A list field added later needs a line here and a line in the
        ''' Session setter.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then

                Me.dalprocedure.Dispose()

                _DueDateModeList.Dispose()
                _StartDateModeList.Dispose()
                _IntervalModeList.Dispose()
                _DelayUnitList.Dispose()
                _IntervalUnitList.Dispose()
                _AllErrTypeList.Dispose()
                _ErrTypeList.Dispose()
                _SwErrTypeList.Dispose()
                _ScaleErrTypeList.Dispose()
                _AcceptanceList.Dispose()
                _ErrorLimitsCalculatedFromList.Dispose()
                _AdvancementList.Dispose()
                _ErrorDirectionList.Dispose()
                _PersonList.Dispose()
                _TravelTimeUnitList.Dispose()
                _PreScanPointDelayUnitList.Dispose()
                _AccuracyClassList.Dispose()
                _MassList.Dispose()
                _EccentricityUncertaintyList.Dispose()
                _NoLoadErrorUncertList.Dispose()
                _NoLoadUncertaintyFormulaList.Dispose()
                _FinalRampDelayUnitList.Dispose()
                _LoopSupplyList.Dispose()
                _LoopSupplyListIn.Dispose()
                _ErrorResolution.Dispose()
                _WorkOrderStatusList.Dispose()
            End If

            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Public interface"

        ''' <summary>
        ''' Typed view of the base class's _dal. DirectCast throws InvalidCastException if _dal
        ''' holds another type.
        ''' </summary>
        Friend Property dalprocedure As FensaVik.dalProcedure
            Get
                Return DirectCast(_dal, FensaVik.dalProcedure)
            End Get
            Set(value As FensaVik.dalProcedure)
                _dal = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public Overrides Property Session As DataAwareSession
            Get
                Return MyBase.Session
            End Get
            Set(value As DataAwareSession)
                ' The base value is set first, so Me.Session in the lines below reads back the new
                ' session that each list receives.
                MyBase.Session = value
                _DueDateModeList.Session = Me.Session
                _StartDateModeList.Session = Me.Session
                _IntervalModeList.Session = Me.Session
                _DelayUnitList.Session = Me.Session
                _IntervalUnitList.Session = Me.Session
                _AllErrTypeList.Session = Me.Session
                _ErrTypeList.Session = Me.Session
                _SwErrTypeList.Session = Me.Session
                _ScaleErrTypeList.Session = Me.Session
                _AcceptanceList.Session = Me.Session
                _ErrorLimitsCalculatedFromList.Session = Me.Session
                _AdvancementList.Session = Me.Session
                _ErrorDirectionList.Session = Me.Session
                _PersonList.Session = Me.Session
                _TravelTimeUnitList.Session = Me.Session
                _PreScanPointDelayUnitList.Session = Me.Session
                _AccuracyClassList.Session = Me.Session
                _MassList.Session = Me.Session
                _EccentricityUncertaintyList.Session = Me.Session
                _NoLoadErrorUncertList.Session = Me.Session
                _NoLoadUncertaintyFormulaList.Session = Me.Session
                _FinalRampDelayUnitList.Session = Me.Session
                _LoopSupplyList.Session = Me.Session
                _LoopSupplyListIn.Session = Me.Session
                _ErrorResolution.Session = Me.Session
                _WorkOrderStatusList.Session = Me.Session
            End Set
        End Property

#End Region

#Region "Implementation of DataFormBase's abstract methods"

        ''' <summary>
        ''' Hands the base class the dataset that ExecuteQuery fills and StoreChanges updates.
        ''' </summary>
        Protected Overrides Function GetDataSet() As DataSet
            Return dalprocedure.DsProcedure1
        End Function

        ''' <summary>
        ''' Accepts only CalProcedure objects. It then requires at least one of four action rights:
        ''' template maintenance, procedure edit, procedure add or procedure delete. The plain And
        ''' evaluates all four ActionAllowed calls before the test is decided.
        ''' </summary>
        Protected Overrides Sub TypeSupported(renleRo As Base)
            If Not TypeOf renleRo Is CalProcedure Then
                Throw New NotSupportedException(Me.GetType().ToString _
                  & " can't handle objects of type" & renleRo.GetType().ToString)
            End If

            If Not _session.ActionAllowed(ActionCodes.FUNCTION_TEMPLATE_MAINTAIN) _
              And Not _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_EDIT) _
              And Not _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_ADD) _
            And Not _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_DELETE) Then
                Throw New BxAccessDeniedException(_session.UIText)
            End If
        End Sub

        ''' <summary>
        ''' Typed view of the base class's _bxBaseObj. READ and EDIT need it to be set, because its
        ''' DbCode selects the row. StoreChanges replaces it after every save.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property CalProcedureObj As CalProcedure
            Get
                Return DirectCast(_bxBaseObj, CalProcedure)
            End Get
            Set(value As CalProcedure)
                _bxBaseObj = value
            End Set
        End Property

        Public Property TemplateFuncCode As Int32
            Get
                Return _TemplateFuncCode
            End Get
            Set(value As Int32)
                _TemplateFuncCode = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this before an add decides which type-specific defaults ExecuteQuery writes into
        ''' the new row.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property OwnerFuncCode As Object
            Get
                Return _ownerFuncCode
            End Get
            Set(value As Object)
                _ownerFuncCode = value
            End Set
        End Property

        ''' <summary>
        ''' Requires the edit right, a nonzero owner function code, and that the function is not
        ''' checked out by another user. AndAlso stops at the first failure, so the checkout query
        ''' runs only when the first two tests pass; an unset owner returns False.
        ''' </summary>
        Public Overrides Function EditAllowed() As Boolean

            Return _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_EDIT) _
            AndAlso CInt(_ownerFuncCode) <> 0 _
            AndAlso DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", _ownerFuncCode, Me.Session.User.UserID, Me.Session)
        End Function

        ''' <summary>
        ''' An unset owner allows adding. With _ownerFuncCode = Nothing, the non-short-circuit Or
        ''' still evaluates its right side, but CInt(Nothing) = 0 fails the inequality, AndAlso
        ''' skips the checkout query, and the result is True. With a nonzero owner code, the
        ''' function must not be checked out by another user.
        ''' </summary>
        Public Overrides Function AddAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_ADD) _
            AndAlso (_ownerFuncCode Is Nothing Or (CInt(_ownerFuncCode) <> 0 _
             AndAlso DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", _ownerFuncCode, Me.Session.User.UserID, Me.Session)))
        End Function

        ''' <summary>
        ''' Same rule as EditAllowed, except that it checks the delete right.
        ''' </summary>
        Public Overrides Function DeleteAllowed() As Boolean

            Return _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_DELETE) _
            AndAlso CInt(_ownerFuncCode) <> 0 _
            AndAlso DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", _ownerFuncCode, Me.Session.User.UserID, Me.Session)
        End Function

        ''' <summary>
        ''' Checks the UI values and rewrites some of them in place in dataFromUI. Val reads only a
        ''' leading number and returns 0 for empty or non-numeric text, so an empty field passes
        ''' every range check here. For example, an INTERVAL of "40000" fails the 32767 limit, while
        ''' an empty one passes.
        ''' </summary>
        Protected Overrides Sub ValidateChanges(dataFromUI As TableDataCollection, currentState As States)

            'Check the interval -> interval <32767
            Dim sInterval As String = dataFromUI("CALPROCEDURE")("INTERVAL").ToString()
            If Val(sInterval) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "INTERVAL", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))
            If Val(sInterval) > 32767 Then Throw New BxInvalidDataException("CALPROCEDURE", "INTERVAL", _session.UIText.GetMessageText("err_invalid_value", "Invalid value for this field."))
            ' DBNull.ToString gives an empty string, so a null interval skips the unit check. Any
            ' entered text, including "0", requires INTERVALUNITCODE to be filled.
            If sInterval.Length > 0 AndAlso IsDBNull(dataFromUI("CALPROCEDURE")("INTERVALUNITCODE")) Then
                Throw New BxInvalidDataException("CALPROCEDURE", "INTERVALUNITCODE", _session.UIText.GetMessageText("err_interval_definition", "Interval definition should contain both value and unit."))
            End If

            'Check that the CalPointDelay is positive
            Dim sCalPointDelay As String = dataFromUI("CALPROCEDURE")("CALPOINTDELAY").ToString()
            If Val(sCalPointDelay) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "CALPOINTDELAY", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))

            'Check asfound and asleft done -> less than 100
            Dim sCnt As String = dataFromUI("CALPROCEDURE")("ASFOUNDCNT").ToString
            If Val(sCnt) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "ASFOUNDCNT", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))
            If Val(sCnt) > 100 Then Throw New BxInvalidDataException("CALPROCEDURE", "ASFOUNDCNT", _session.UIText.GetMessageText("err_invalid_value", "Invalid value for this field."))
            sCnt = dataFromUI("CALPROCEDURE")("ASLEFTCNT").ToString
            If Val(sCnt) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "ASLEFTCNT", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))
            If Val(sCnt) > 100 Then Throw New BxInvalidDataException("CALPROCEDURE", "ASLEFTCNT", _session.UIText.GetMessageText("err_invalid_value", "Invalid value for this field."))

            'Check for negativ worktime needed
            Dim sWorkTimeNeeded As String = dataFromUI("CALPROCEDURE")("WORKTIMENEEDED").ToString()
            If Val(sWorkTimeNeeded) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "WORKTIMENEEDED", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))

            'Check for negative repeat count
            Dim sSwRepeatCount As String = dataFromUI("CALPROCEDURE")("SWREPEATCOUNT").ToString()
            If Val(sSwRepeatCount) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "SWREPEATCOUNT", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))

            'Check for negative PreScanPointDelay
            Dim sPreScanPointDelay As String = dataFromUI("CALPROCEDURE")("SWPRESCANPOINTDELAY").ToString()
            If Val(sPreScanPointDelay) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "SWPRESCANPOINTDELAY", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))

            'Check for negative TravelTime
            Dim sTravelTime As String = dataFromUI("CALPROCEDURE")("SWTRAVELTIME").ToString()
            If Val(sTravelTime) < 0 Then Throw New BxInvalidDataException("CALPROCEDURE", "SWTRAVELTIME", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))

            'Check that adjust if error is between 0-100 % 
            Dim sAdjustIfError As String = dataFromUI("CALPROCEDURE")("ADJUSTIFERROR").ToString()
            ' Accepts 0 to 100 and, unless Wizarded, stores the value as a fraction. For example,
            ' "5" is stored as 0.05. An empty string skips the division and passes through
            ' unchanged.
            If Val(sAdjustIfError) < 0 Or Val(sAdjustIfError) > 100 Then Throw New BxInvalidDataException("CALPROCEDURE", "ADJUSTIFERROR", _session.UIText.GetMessageText("err_adjustIfError_value", "Adjust if error should be between 0 and 100%"))
            If sAdjustIfError <> "" AndAlso Not Wizarded Then dataFromUI("CALPROCEDURE")("ADJUSTIFERROR") = CDbl(sAdjustIfError) / 100

            'Check that donnot adjust if error is between 0-100 % 
            Dim sDontAdjustIfError As String = dataFromUI("CALPROCEDURE")("DONTADJUSTIFERROR").ToString()
            If Val(sDontAdjustIfError) < 0 Or Val(sDontAdjustIfError) > 100 Then Throw New BxInvalidDataException("CALPROCEDURE", "DONTADJUSTIFERROR", _session.UIText.GetMessageText("err_dontAjustIfError_value", "Don´t adjust if Error should be between 0 and 100%"))
            If sDontAdjustIfError <> "" AndAlso Not Wizarded Then dataFromUI("CALPROCEDURE")("DONTADJUSTIFERROR") = CDbl(sDontAdjustIfError) / 100

            'Check that Adjust to Error is between 0-100 % 
            Dim sAdjustToError As String = dataFromUI("CALPROCEDURE")("ADJUSTTOERROR").ToString()
            If Val(sAdjustToError) < 0 Or Val(sAdjustToError) > 100 Then Throw New BxInvalidDataException("CALPROCEDURE", "ADJUSTTOERROR", _session.UIText.GetMessageText("err_adjustToError_value", "Adjust to Error should be between 0 and 100%"))
            If sAdjustToError <> "" AndAlso Not Wizarded Then dataFromUI("CALPROCEDURE")("ADJUSTTOERROR") = CDbl(sAdjustToError) / 100

            'Check that the Reject if base error is not empty
            Dim sBaseErrorRejectValue As String = dataFromUI("CALPROCEDURE")("REJECTIFBASEERROR").ToString()
            ' An empty reject limit is stored as 0 rather than left empty.
            If sBaseErrorRejectValue = "" Then dataFromUI("CALPROCEDURE")("REJECTIFBASEERROR") = 0

            'Check that the Reject if relative error is not empty
            Dim sRelativeErrorRejectvalue As String = dataFromUI("CALPROCEDURE")("REJECTIFRELATIVEERROR").ToString()
            If sRelativeErrorRejectvalue = "" Then dataFromUI("CALPROCEDURE")("REJECTIFRELATIVEERROR") = 0

        End Sub

        ''' <summary>
        ''' Builds a defaulted new row for ADD_NEW, or loads the existing row by code for READ and
        ''' EDIT; any other state throws NotSupportedException. It then sets the classification
        ''' flags.
        ''' </summary>
        Protected Overrides Sub ExecuteQuery(currentState As States)

            ' Fill or create the Procedure table
            If currentState = States.ADD_NEW Then
                Dim NewCalProcedure As FensaVik.dsProcedure.CALPROCEDURERow = dalprocedure.DsProcedure1.CALPROCEDURE.NewCALPROCEDURERow()
                NewCalProcedure.WORKORDERSTATUSCODE = Constants.WorkOrderStatuses.Open
                NewCalProcedure.ISACTIVE = 1
                NewCalProcedure.DUEDATEMODECODE = Constants.DueDateModes.Undefined
                NewCalProcedure.INTERVALMODECODE = Constants.CalnIntervalModes.None
                NewCalProcedure.STARTDATEMODECODE = Constants.StartDateModes.LastCaln
                ' The type-specific defaults depend on what kind of function the owner is.
                ' Switches use the input side, absolute error, positive set and reset error
                ' directions and device error resolution. Scales use the output side, a
                ' minimum-weight k value of 3 and an uncertainty limit of 0.001, with no error
                ' resolution set. Check lists get no type-specific values at all. Every other type
                ' uses the output side with device error resolution.
                If _session.DbhFunction.IsFunctionSwitch(_ownerFuncCode) Then
                    NewCalProcedure.ACCEPTANCECODE = Constants.Acceptance.AcceptanceNone
                    NewCalProcedure.SUPERPOSMETHODCODE = Constants.SuperPosnMethods.Sum
                    NewCalProcedure.POINTSCALECODE = Constants.CalPointsStd.kcpUserDefined
                    NewCalProcedure.ASFOUNDCNT = 1
                    NewCalProcedure.ASLEFTCNT = 1
                    NewCalProcedure.ADVANCEMENTCODE = Constants.PntAdvModes.None
                    NewCalProcedure.SWSETERRDIRCODE = ValtaRa.CalnProcedureSwitch.ErrorDirections.POSITIVE
                    NewCalProcedure.SWRESETERRDIRCODE = ValtaRa.CalnProcedureSwitch.ErrorDirections.POSITIVE
                    NewCalProcedure.ERRORTYPECODE = Constants.MeasErrorTypes.Absolute
                    NewCalProcedure.ERRORRESOLUTION = Constants.ErrorResolutionMethod.SameAsDevice
                    NewCalProcedure.REFERENCESIDECODE = ValtaRa.ErrCalculation.ReferenceSides.INPUT
                ElseIf _session.DbhFunction.IsFunctionScale(_ownerFuncCode) Then
                    NewCalProcedure.ACCEPTANCECODE = Constants.Acceptance.AcceptanceNone  ' ändrade datatype i databasen från int till bit.
                    NewCalProcedure.SUPERPOSMETHODCODE = Constants.SuperPosnMethods.Sum
                    NewCalProcedure.POINTSCALECODE = Constants.CalPointsStd.kcpUserDefined
                    NewCalProcedure.ASFOUNDCNT = 1
                    NewCalProcedure.ASLEFTCNT = 1
                    NewCalProcedure.ADVANCEMENTCODE = Constants.PntAdvModes.None
                    NewCalProcedure.ERRORTYPECODE = Constants.MeasErrorTypes.Absolute ' Department dependent
                    NewCalProcedure.SCAMINIMUMWEIGHTKVALUE = 3
                    NewCalProcedure.SCAMINIMUMWEIGHTUNCERTLIMIT = 0.001
                    NewCalProcedure.REFERENCESIDECODE = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT
                ElseIf _session.DbhFunction.IsFunctionCheckList(_ownerFuncCode) Then
                    ' nothing !!!!!
                Else
                    NewCalProcedure.ACCEPTANCECODE = Constants.Acceptance.AcceptanceNone  ' ändrade datatype i databasen från int till bit.
                    NewCalProcedure.SUPERPOSMETHODCODE = Constants.SuperPosnMethods.Sum
                    NewCalProcedure.POINTSCALECODE = Constants.CalPointsStd.kcpUserDefined
                    NewCalProcedure.ASFOUNDCNT = 1
                    NewCalProcedure.ASLEFTCNT = 1
                    NewCalProcedure.ADVANCEMENTCODE = Constants.PntAdvModes.None
                    NewCalProcedure.ERRORTYPECODE = Constants.MeasErrorTypes.Absolute ' Department dependent
                    NewCalProcedure.ERRORRESOLUTION = Constants.ErrorResolutionMethod.SameAsDevice
                    NewCalProcedure.REFERENCESIDECODE = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT
                End If
                ' Set for every type, check lists included, after the type-specific branch.
                NewCalProcedure.REJECTIFRELATIVEERROR = 0
                ' Added as the table's only row, so StoreChanges finds it at index 0 and the
                ' adapter's Update inserts it.
                dalprocedure.DsProcedure1.CALPROCEDURE.AddCALPROCEDURERow(NewCalProcedure)
            ElseIf currentState = States.READ Or currentState = States.EDIT Then
                With dalprocedure.daProcedure
                    ' CalProcedureObj must already be set for READ and EDIT; its DbCode fills the
                    ' CODE parameter of the select command.
                    .SelectCommand.Parameters("CODE").Value = CalProcedureObj.DbCode
                    .Fill(dalprocedure.DsProcedure1, "CALPROCEDURE")
                End With
            Else
                Throw New NotSupportedException()
            End If

            'Check if we are in a function -template creation, function creation and calibration data or template calibration procedure
            If CalProcedureObj Is Nothing And _ownerFuncCode IsNot Nothing Then
                _isSwitch = _session.DbhFunction.IsFunctionSwitch(_ownerFuncCode)
                _isScale = _session.DbhFunction.IsFunctionScale(_ownerFuncCode)
                _isCheckList = _session.DbhFunction.IsFunctionCheckList(_ownerFuncCode)

            ElseIf CalProcedureObj IsNot Nothing AndAlso dalprocedure.DsProcedure1.CALPROCEDURE.Count > 0 Then

                Dim oEntRoleCode As Object = _session.DbhCalProcedure.GetOuputEntityCategory(CalProcedureObj)
                If oEntRoleCode IsNot Nothing Then
                    ' A procedure counts as a switch when its output entity category is
                    ' SwitchState.
                    _isSwitch = CInt(oEntRoleCode) = Constants.Categories.SwitchState
                Else
                    _isSwitch = False
                End If

                Dim oEntQuantTypeCode As Object = _session.DbhCalProcedure.GetInputEntityQuantity(CalProcedureObj)
                If oEntQuantTypeCode IsNot Nothing Then
                    ' The input entity's quantity code decides both flags: MASS marks a scale and
                    ' CHECKLIST marks a check list, so at most one of the two can be True here.
                    _isScale = CInt(oEntQuantTypeCode) = Constants.Quantities.MASS
                Else
                    _isScale = False
                End If

                If oEntQuantTypeCode IsNot Nothing Then
                    _isCheckList = CInt(oEntQuantTypeCode) = Constants.Quantities.CHECKLIST
                Else
                    _isCheckList = False

                End If

                ' The owner code is replaced by the FUNCCODE stored in the row. This is what the
                ' permission checks and the linked-procedure lookups use afterwards.
                _ownerFuncCode = dalprocedure.DsProcedure1.CALPROCEDURE(0).FUNCCODE

            ElseIf _ownerFuncCode Is Nothing Then
                _isSwitch = False
                _isScale = False
                _isCheckList = False
            End If
        End Sub


        Protected Overrides Sub StoreChanges(dataFromUI As TableDataCollection, currentState As States)

            ' The name stored before this save is captured before the UI values overwrite the row.
            ' The linked-procedure lookup further down is then called with that earlier name, even
            ' if this save renames the procedure.
            Dim procName As String = ""
            If currentState = States.EDIT Then
                ' If the table has no row, the empty Catch leaves procName as an empty string.
                Try
                    If Not IsDBNull(dalprocedure.DsProcedure1.CALPROCEDURE(0).NAME) Then procName = dalprocedure.DsProcedure1.CALPROCEDURE(0).NAME
                Catch
                End Try
            End If

            ' Transfer data from UI to datatable
            dataFromUI("CALPROCEDURE").UpdateToDataset(dalprocedure.DsProcedure1)

            ' Make sure that it is set to reftemp (Temperature reference according to instrument)
            If _isSwitch Then
                dalprocedure.DsProcedure1.CALPROCEDURE(0).REFERENCESIDECODE = ValtaRa.ErrCalculation.ReferenceSides.INPUT

                If dalprocedure.DsProcedure1.CALPROCEDURE(0).SWAUTOTESTING = 1 Then

                    dalprocedure.DsProcedure1.CALPROCEDURE(0).ACCEPTANCECODE = Constants.Acceptance.AcceptanceAccToErr
                Else
                    dalprocedure.DsProcedure1.CALPROCEDURE(0).ACCEPTANCECODE = Constants.Acceptance.AcceptanceNone  ' ändrade datatype i databasen från int till bit.
                End If

            ElseIf _isCheckList Then
                ' For check lists, these four measurement columns are cleared to null.
                dalprocedure.DsProcedure1.CALPROCEDURE(0).SetREFERENCESIDECODENull()
                dalprocedure.DsProcedure1.CALPROCEDURE(0).SetERRORTYPECODENull()
                dalprocedure.DsProcedure1.CALPROCEDURE(0).SetERRORRESOLUTIONNull()
                dalprocedure.DsProcedure1.CALPROCEDURE(0).SetSUPERPOSMETHODCODENull()

            End If


            Try
                Try
                    dalprocedure.daProcedure.Update(dalprocedure.DsProcedure1)

                    ' After an insert, the generated code is read on the same connection and
                    ' transaction. The dataset is then cleared and refilled by that code, so row 0
                    ' carries the stored CODE. The matching SetForceRefresh(False) is in the
                    ' Finally block.
                    If currentState = States.ADD_NEW Then
                        _session.SetForceRefresh(True)
                        Dim lastAddedCode As Integer = Helpers.GetCodeForLastAddedRecord("CALPROCEDURE", "CODE", Me._session.DbConnection, Me._session.DbTransaction)
                        dalprocedure.DsProcedure1.Clear()
                        dalprocedure.daProcedure.SelectCommand.Parameters("CODE").Value = lastAddedCode
                        dalprocedure.daProcedure.Fill(dalprocedure.DsProcedure1, "CALPROCEDURE")
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

                'recreate the object
                _bxBaseObj = New CalProcedure(dalprocedure.DsProcedure1.CALPROCEDURE(0).NAME, dalprocedure.DsProcedure1.CALPROCEDURE(0).CODE)

                'write data to function calnprocedure table
                If currentState = States.EDIT Then
                    Try
                        ' On edit, the saved row is copied onto the linked procedure of the owning
                        ' function. The lookup flag is True when the owner is a Pos and False
                        ' otherwise, and the lookup uses the name captured at the start.
                        Dim funcOwner As ValleRo.RenleRo.Base = Me.Session.DbhFunction.GetFuncOwner(OwnerFuncCode)
                        Dim linkedProcCode As Object

                        If TypeOf funcOwner Is ValleRo.RenleRo.Pos Then
                            linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(True, CInt(OwnerFuncCode), procName)
                        Else
                            linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(False, CInt(OwnerFuncCode), procName)
                        End If

                        If linkedProcCode IsNot Nothing Then

                            ' The linked row is read by its code into its own DataSet and adapter,
                            ' separate from this form's dataset.
                            Dim LinkedListDs As New DataSet, LinkedListDa As New OleDb.OleDbDataAdapter
                            Dim i As Integer
                            With LinkedListDa
                                .SelectCommand = New OleDb.OleDbCommand( _
                                 "SELECT * FROM CALPROCEDURE WHERE (CODE = " & CInt(linkedProcCode) & ")", _session.DbConnection, _session.DbTransaction)

                                .Fill(LinkedListDs, "CALPROCEDURE")
                            End With
                            ' The copy works by column position, not by name. Columns 0 and 1 are
                            ' never copied, and a column is copied only when this table has at
                            ' least that many columns. Values land in the right field only if both
                            ' tables list their columns in the same order.
                            For i = 2 To LinkedListDs.Tables("CALPROCEDURE").Columns.Count - 1
                                'To avoid copying from the PK field
                                If i <> 26 Then
                                    If dalprocedure.DsProcedure1.CALPROCEDURE.Columns.Count > i Then
                                        LinkedListDs.Tables("CALPROCEDURE").Rows(0).Item(i) = dalprocedure.DsProcedure1.CALPROCEDURE(0)(i)
                                    End If
                                End If
                            Next
                            Dim LinkedListCb As OleDb.OleDbCommandBuilder
                            ' The command builder derives the UPDATE command for LinkedListDa from
                            ' its SELECT, which is what lets the Update call below write the
                            ' changed row.
                            LinkedListCb = New OleDb.OleDbCommandBuilder(LinkedListDa)
                            LinkedListDa.Update(LinkedListDs, "CALPROCEDURE")
                        End If
                    Catch dbcEx As System.Data.DBConcurrencyException
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If

                ' Handle references for the owning function.
                If currentState = States.ADD_NEW Then
                    ' A new procedure is tied to its owning function by writing the owner code
                    ' into FUNCCODE of the row whose CODE is the freshly stored one.
                    If _ownerFuncCode IsNot Nothing Then
                        DbhGeneral.SetFieldInTable(CalProcedureObj.DbCode, _ownerFuncCode, "CALPROCEDURE", _
                            "FUNCCODE", "CODE", Me.Session)
                    End If

                    If Me.Session.AppSettings.AuditTrail.Enabled Then
                        ' The audit entry is labelled as a procedure template when the owning FUNC
                        ' row's TEMPLATE field reads "1", and as this procedure object otherwise.
                        ' The point and check-list savers below apply the same test.
                        If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                            Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", _
                                       "Created"), "", "", "", "", "")
                        Else
                            Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", _
                                       "Created"), "", "", "", "", "")
                        End If
                    End If

                Else

                End If

                ' Each listed tree view is told to refresh, because a new or renamed procedure can
                ' change what those trees show.
                If Not Me.Wizarded Then
                    ' Notify others that the tree structure might have changed
                    _session.SignalUpdateTo(GetType(PosQueryResultTreeView))
                    _session.SignalUpdateTo(GetType(DevQueryResultTreeView))
                    _session.SignalUpdateTo(GetType(PlantTreeView))
                    _session.SignalUpdateTo(GetType(SetContentsTreeView))
                    _session.SignalUpdateTo(GetType(WorkOrderTreeView))
                End If

            Finally
                ' Runs even when the save throws, so the forced refresh switched on for an add
                ' never stays on.
                If currentState = States.ADD_NEW Then
                    _session.SetForceRefresh(False)
                End If
            End Try
        End Sub
#End Region


        Public ReadOnly Property DueDateModeList As GeneralListBuilder
            Get
                Return _DueDateModeList
            End Get
        End Property

        Public ReadOnly Property StartDateModeList As GeneralListBuilder
            Get
                Return _StartDateModeList
            End Get
        End Property

        Public ReadOnly Property IntervalModeList As GeneralListBuilder
            Get
                Return _IntervalModeList
            End Get
        End Property

        Public ReadOnly Property DelayUnitList As UnitList
            Get
                Return _DelayUnitList
            End Get
        End Property

        Public ReadOnly Property IntervalUnitList As UnitList
            Get
                Return _IntervalUnitList
            End Get
        End Property

        Public ReadOnly Property TravelTimeUnitList() As UnitList
            Get
                Return _TravelTimeUnitList
            End Get
        End Property

        Public ReadOnly Property PreScanPointDelayUnitList() As UnitList
            Get
                Return _PreScanPointDelayUnitList
            End Get
        End Property

        Public ReadOnly Property FinalRampDelayUnitList() As UnitList
            Get
                Return _FinalRampDelayUnitList
            End Get
        End Property

        Public ReadOnly Property AllErrTypeList As FormulaList
            Get
                Return _AllErrTypeList
            End Get
        End Property

        Public ReadOnly Property ErrTypeList As FormulaList
            Get
                Return _ErrTypeList
            End Get
        End Property

        Public ReadOnly Property SwErrTypeList As FormulaList
            Get
                Return _SwErrTypeList
            End Get
        End Property

        Public ReadOnly Property ScaleErrTypeList As FormulaList
            Get
                Return _ScaleErrTypeList
            End Get
        End Property

        Public ReadOnly Property AcceptanceList As GeneralListBuilder
            Get
                Return _AcceptanceList
            End Get
        End Property

        Public ReadOnly Property ErrorLimitsCalculatedFromList As GeneralListBuilder
            Get
                Return _ErrorLimitsCalculatedFromList
            End Get
        End Property

        Public ReadOnly Property AdvancementList As GeneralListBuilder
            Get
                Return _AdvancementList
            End Get
        End Property

        Public ReadOnly Property ErrorDirectionList As GeneralListBuilder
            Get
                Return _ErrorDirectionList
            End Get
        End Property

        Public ReadOnly Property PersonList() As GroupUserList
            Get
                Return _PersonList
            End Get
        End Property

        Public ReadOnly Property AccuracyClassList As GeneralListBuilder
            Get
                Return _AccuracyClassList
            End Get
        End Property

        Public ReadOnly Property MassList As GeneralListBuilder
            Get
                Return _MassList
            End Get
        End Property

        Public ReadOnly Property EccentricityUncertaintyList As GeneralListBuilder
            Get
                Return _EccentricityUncertaintyList
            End Get
        End Property

        Public ReadOnly Property NoLoadErrorUncertList As GeneralListBuilder
            Get
                Return _NoLoadErrorUncertList
            End Get
        End Property

        Public ReadOnly Property NoLoadUncertaintyFormulaList As GeneralListBuilder
            Get
                Return _NoLoadUncertaintyFormulaList
            End Get
        End Property

        Public ReadOnly Property LoopSupplyList As GeneralListBuilder
            Get
                Return _LoopSupplyList
            End Get
        End Property

        Public ReadOnly Property LoopSupplyListIn As GeneralListBuilder
            Get
                Return _LoopSupplyListIn
            End Get
        End Property

        Public ReadOnly Property ErrorResolution As GeneralListBuilder
            Get
                Return _ErrorResolution
            End Get
        End Property

        Public ReadOnly Property WorkOrderStatusList As WorkOrderStatusList
            Get
                Return _WorkOrderStatusList
            End Get
        End Property

        Public Property Wizarded As Boolean
            Get
                Return _Wizarded
            End Get
            Set(value As Boolean)
                _Wizarded = value
            End Set
        End Property

        ''' <summary>
        ''' Has a side effect: it first sets all three classification flags from funcCode. It then
        ''' loads the function's procedure through a temporary adapter that is disposed in the
        ''' Finally block. It returns Nothing when GetCalProcCode finds no procedure, that is, when
        ''' it returns 0.
        ''' </summary>
        Public Function GetFunctionTemplateData(funcCode As Int32) As TableDataCollection
            _isSwitch = _session.DbhFunction.IsFunctionSwitch(funcCode)
            _isScale = _session.DbhFunction.IsFunctionScale(funcCode)
            _isCheckList = _session.DbhFunction.IsFunctionCheckList(funcCode)

            Dim pCode As Int32 = GetCalProcCode(funcCode)
            If pCode <> 0 Then
                Dim CalpTemp As New dalProcedure
                Try
                    CalpTemp.SetDbParameters(Me.Session)
                    With CalpTemp.daProcedure
                        .SelectCommand.Parameters("CODE").Value = pCode
                        .Fill(CalpTemp.DsProcedure1, "CALPROCEDURE")
                    End With
                    Return New TableDataCollection(CalpTemp.DsProcedure1)
                Finally
                    CalpTemp.Dispose()
                End Try
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Returns the code of the first sub-item of the function whose ImageIndex is ITEM, or 0 if
        ''' there is none. DirectCast throws if a sub-item is not a CalProcedure.
        ''' </summary>
        Public Function GetCalProcCode(funcCode As Int32) As Int32
            Dim pCode As Int32 = 0
            Dim calnProc As ValleRo.RenleRo.Base()
            calnProc = Me.Session.DbhFunction.GetSubItemsForFunc(New ValleRo.RenleRo.PosFunc("", funcCode, False))
            Dim it As ValleRo.RenleRo.Base
            For Each it In calnProc
                If DirectCast(it, CalProcedure).ImageIndex = ImageIndexes.ITEM Then
                    pCode = DirectCast(it, CalProcedure).DbCode
                    Exit For
                End If
            Next
            Return pCode
        End Function

        ''' <summary>
        ''' Returns Nothing when no owning function is set, instead of querying with an empty code.
        ''' </summary>
        Public Function GetFunctionCore() As ValleRo.BxData.FunctionCore
            If _ownerFuncCode IsNot Nothing Then
                Return Me.Session.DbhFunction.GetFunctionCore(_ownerFuncCode)
            Else
                Return Nothing
            End If
        End Function

        Public Function GetFunctionCore(funcCode As Int32) As ValleRo.BxData.FunctionCore
            Return Me.Session.DbhFunction.GetFunctionCore(funcCode)
        End Function


        ''' <summary>
        ''' These setters let a caller override the classification. The next ExecuteQuery or
        ''' GetFunctionTemplateData call overwrites it again.
        ''' </summary>
        Public Property IsSwitch() As Boolean
            Get
                Return _isSwitch
            End Get
            Set(value As Boolean)
                _isSwitch = value
            End Set
        End Property

        Public Property IsScale() As Boolean
            Get
                Return _isScale
            End Get
            Set(value As Boolean)
                _isScale = value
            End Set
        End Property

        Public Property IsCheckList() As Boolean
            Get
                Return _isCheckList
            End Get
            Set(value As Boolean)
                _isCheckList = value
            End Set
        End Property
        ''' <summary>
        ''' Thin pass-throughs to the session's procedure helper, keyed by procedure code and entity
        ''' role code.
        ''' </summary>
        Public Function SpanUnit(calProcCode As Int32, entityRoleCode As Int32) As String
            Return Me.Session.DbhCalProcedure.GetSpanUnit(calProcCode, entityRoleCode)
        End Function

        Public Function SpanUnitDbCode(calProcCode As Int32, entityRoleCode As Int32) As Int32
            Return Me.Session.DbhCalProcedure.GetSpanUnitDbCode(calProcCode, entityRoleCode)
        End Function
        Public Function MethodDbCode(calProcCode As Int32, entityRoleCode As Int32) As Int32
            Return Me.Session.DbhCalProcedure.GetMethodDbCode(calProcCode, entityRoleCode)
        End Function

        ''' <summary>
        ''' An owning function takes precedence. Once ExecuteQuery has loaded a row, the owner code
        ''' comes from FUNCCODE, so the function-based lookup is used. Without an owner, the
        ''' procedure object is used, and with neither an empty string is returned.
        ''' </summary>
        Public Function AbsoluteErrorUnit(referenceSideCode As Int32) As String
            If _ownerFuncCode Is Nothing Then
                If CalProcedureObj IsNot Nothing Then
                    Return Me.Session.DbhCalProcedure.GetAbsoluteErrorUnit(referenceSideCode, CalProcedureObj.DbCode)
                Else
                    Return ""
                End If
            Else
                Return Me.Session.DbhFunction.GetAbsoluteErrorUnit(referenceSideCode, _ownerFuncCode)
            End If

        End Function

        ''' <summary>
        ''' Reads the stored points of the current procedure, so CalProcedureObj must be set.
        ''' </summary>
        Public Function GetCalnPointsList(PointsFixed As Boolean, repeatType As Constants.RepeatTypes) As CalnPointsList
            Return _session.InstrumentServices.GetCalPointsListByProcCode(CalProcedureObj.DbCode, PointsFixed, repeatType)
        End Function

        Public Function GetCalnPointsList(calProcCode As Int32, PointsFixed As Boolean, repeatType As Constants.RepeatTypes) As CalnPointsList
            Return _session.InstrumentServices.GetCalPointsListByProcCode(calProcCode, PointsFixed, repeatType)
        End Function

        Public Sub Delete() Implements IDeletable.Delete
            Me.Session.DeleteObject(CalProcedureObj)
        End Sub

        ''' <summary>
        ''' Takes the snapshot that SaveCalPointData later compares with the stored points and uses
        ''' for audit entries. PointsFixed is remembered even when there is no procedure object, but
        ''' a snapshot is taken only when one exists. Linearity and unlisted repeat types share one
        ''' slot.
        ''' </summary>
        Public Sub GetOldCalPointList(PointsFixed As Boolean, repeatType As Constants.RepeatTypes)
            bfixed = PointsFixed
            If CalProcedureObj IsNot Nothing Then

                If repeatType = Constants.RepeatTypes.Linearity Then
                    oldCalPointList = _session.InstrumentServices.GetCalPointsListByProcCode(CalProcedureObj.DbCode, PointsFixed, repeatType)
                ElseIf repeatType = Constants.RepeatTypes.Eccentricity Then
                    oldCalPointListEcc = _session.InstrumentServices.GetCalPointsListByProcCode(CalProcedureObj.DbCode, PointsFixed, repeatType)

                ElseIf repeatType = Constants.RepeatTypes.MinimumWeight Then
                    oldCalPointListMin = _session.InstrumentServices.GetCalPointsListByProcCode(CalProcedureObj.DbCode, PointsFixed, repeatType)

                ElseIf repeatType = Constants.RepeatTypes.Repeatability Then
                    oldCalPointListRep = _session.InstrumentServices.GetCalPointsListByProcCode(CalProcedureObj.DbCode, PointsFixed, repeatType)

                Else
                    oldCalPointList = _session.InstrumentServices.GetCalPointsListByProcCode(CalProcedureObj.DbCode, PointsFixed, repeatType)
                End If
            End If
        End Sub


        ''' <summary>
        ''' Clearing a slot turns off the concurrency check and the audit comparison for that repeat
        ''' type on the next save.
        ''' </summary>
        Public Sub ResetOldCalPointsList(repeatType As Constants.RepeatTypes)
            If repeatType = Constants.RepeatTypes.Linearity Then
                oldCalPointList = Nothing
            ElseIf repeatType = Constants.RepeatTypes.Eccentricity Then
                oldCalPointListEcc = Nothing
            ElseIf repeatType = Constants.RepeatTypes.MinimumWeight Then
                oldCalPointListMin = Nothing
            ElseIf repeatType = Constants.RepeatTypes.Repeatability Then
                oldCalPointListRep = Nothing
            Else
                oldCalPointList = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Each of these getters uses the same repeat-type-to-slot mapping as GetOldCalPointList,
        ''' so Linearity and unlisted types share the unsuffixed fields.
        ''' </summary>
        Public Function GetCalPointListBeforeValue(repeatType As Constants.RepeatTypes) As String
            If repeatType = Constants.RepeatTypes.Linearity Then
                Return CalPointListBeforeValue
            ElseIf repeatType = Constants.RepeatTypes.Eccentricity Then
                Return CalPointListBeforeValueEcc
            ElseIf repeatType = Constants.RepeatTypes.MinimumWeight Then
                Return CalPointListBeforeValueMin
            ElseIf repeatType = Constants.RepeatTypes.Repeatability Then
                Return CalPointListBeforeValueRep
            Else
                Return CalPointListBeforeValue
            End If
        End Function

        Public Function GetCalPointListAfterValue(repeatType As Constants.RepeatTypes) As String
            If repeatType = Constants.RepeatTypes.Linearity Then
                Return CalPointListAfterValue
            ElseIf repeatType = Constants.RepeatTypes.Eccentricity Then
                Return CalPointListAfterValueEcc
            ElseIf repeatType = Constants.RepeatTypes.MinimumWeight Then
                Return CalPointListAfterValueMin
            ElseIf repeatType = Constants.RepeatTypes.Repeatability Then
                Return CalPointListAfterValueRep
            Else
                Return CalPointListAfterValue
            End If
        End Function

        Private Function GetCalPointListName(repeatType As Constants.RepeatTypes) As String
            If repeatType = Constants.RepeatTypes.Linearity Then
                Return CalPointListName
            ElseIf repeatType = Constants.RepeatTypes.Eccentricity Then
                Return CalPointListNameEcc
            ElseIf repeatType = Constants.RepeatTypes.MinimumWeight Then
                Return CalPointListNameMin
            ElseIf repeatType = Constants.RepeatTypes.Repeatability Then
                Return CalPointListNameRep
            Else
                Return CalPointListName
            End If
        End Function

        ''' <summary>
        ''' The caller must set these before and after texts and list names before SaveCalPointData.
        ''' The unsuffixed setters serve Linearity and any repeat type without its own suffix.
        ''' </summary>
        Public Sub SetCalPointListBeforeValue(Value As String)
            CalPointListBeforeValue = Value
        End Sub

        Public Sub SetCalPointListAfterValue(Value As String)
            CalPointListAfterValue = Value
        End Sub

        Public Sub SetCalPointListAfterValueRep(Value As String)
            CalPointListAfterValueRep = Value
        End Sub

        Public Sub SetCalPointListBeforeValueRep(Value As String)
            CalPointListBeforeValueRep = Value
        End Sub

        Public Sub SetCalPointListAfterValueEcc(Value As String)
            CalPointListAfterValueEcc = Value
        End Sub
        Public Sub SetCalPointListBeforeValueEcc(Value As String)
            CalPointListBeforeValueEcc = Value
        End Sub

        Public Sub SetCalPointListBeforeValueMin(Value As String)
            CalPointListBeforeValueMin = Value
        End Sub

        Public Sub SetCalPointListAfterValueMin(Value As String)
            CalPointListAfterValueMin = Value
        End Sub

        Public Sub SetCalPointListName(Value As String)
            CalPointListName = Value
        End Sub

        Public Sub SetCalPointListNameEcc(Value As String)
            CalPointListNameEcc = Value
        End Sub

        Public Sub SetCalPointListNameMin(Value As String)
            CalPointListNameMin = Value
        End Sub

        Public Sub SetCalPointListNameRep(Value As String)
            CalPointListNameRep = Value
        End Sub

        ''' <summary>
        ''' Replaces the stored points of one repeat type. If a snapshot exists and no longer
        ''' matches the stored list, a concurrency exception is thrown before anything is deleted.
        ''' Otherwise the old points are deleted and the new ones saved, and when not adding, the
        ''' same is done on the linked procedure. Audit entries are then written against the
        ''' snapshot.
        ''' </summary>
        Public Sub SaveCalPointData(calPointsList As CalnPointsList, addNewFlag As Boolean, repeatType As Constants.RepeatTypes, Optional ByVal spancalPointsList As CalnPointsList = Nothing, Optional ByVal oldspancalPointsList As CalnPointsList = Nothing)

            Dim oldCalPointListtemp As CalnPointsList = Nothing
            If repeatType = Constants.RepeatTypes.Eccentricity Then
                oldCalPointListtemp = oldCalPointListEcc
            ElseIf repeatType = Constants.RepeatTypes.MinimumWeight Then
                oldCalPointListtemp = oldCalPointListMin
            ElseIf repeatType = Constants.RepeatTypes.Repeatability Then
                oldCalPointListtemp = oldCalPointListRep
            Else
                oldCalPointListtemp = oldCalPointList
            End If

            If oldCalPointListtemp IsNot Nothing Then
                ' The stored list is reloaded with the PointsFixed value remembered in bfixed, not
                ' a value supplied by this call.
                If Not oldCalPointListtemp.Equals(GetCalnPointsList(bfixed, repeatType)) Then
                    Throw New BxConcurrencyException(_session.UIText)
                End If
            End If


            ' The points are deleted first and then rewritten from calPointsList, so the stored
            ' list ends up equal to what was passed in, including when it is empty.
            _session.DbhCalProcedure.DeleteCalPoint(CalProcedureObj, repeatType, Me.Session)
            _session.InstrumentServices.SaveCalPoints(CalProcedureObj.DbCode, calPointsList, repeatType)

            Dim CalPointsCodeList As ArrayList = _session.DbhCalProcedure.GetCalPointsCode(CalProcedureObj, repeatType)
            If Not addNewFlag Then

                Dim ownerFunc As ValleRo.RenleRo.Base = Me.Session.DbhFunction.GetFuncOwner(OwnerFuncCode)
                Dim linkedProcCode As Object

                If TypeOf ownerFunc Is ValleRo.RenleRo.Pos Then
                    linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(True, OwnerFuncCode, CalProcedureObj.ToString())
                Else
                    linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(False, OwnerFuncCode, CalProcedureObj.ToString())
                End If

                If linkedProcCode IsNot Nothing Then
                    ' A procedure object built with an empty name, used only to carry the linked
                    ' code into the delete and save calls.
                    Dim tempCalProcOwner As New ValleRo.RenleRo.CalProcedure("", CInt(linkedProcCode))
                    _session.DbhCalProcedure.DeleteCalPoint(tempCalProcOwner, repeatType, Me.Session)
                    _session.InstrumentServices.SaveCalPoints(tempCalProcOwner.DbCode, calPointsList, repeatType)

                    CalPointsCodeList = _session.DbhCalProcedure.GetCalPointsCode(tempCalProcOwner, repeatType)
                End If
            End If

            If Me.Session.AppSettings.AuditTrail.Enabled Then
                ' This branch needs a snapshot from GetOldCalPointList for this repeat type;
                ' without one nothing is logged.
                If Not addNewFlag AndAlso oldCalPointListtemp IsNot Nothing Then
                    ' When the point count changed, one entry records the caller's whole-list
                    ' before and after texts. When it is unchanged, that same entry is written
                    ' only if the texts differ, and each point is then compared by position.
                    If calPointsList.Count <> oldCalPointListtemp.Count Then
                        If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                            Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType), GetCalPointListBeforeValue(repeatType), GetCalPointListAfterValue(repeatType))
                        Else
                            Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType), GetCalPointListBeforeValue(repeatType), GetCalPointListAfterValue(repeatType))
                        End If
                    Else
                        If GetCalPointListBeforeValue(repeatType) <> GetCalPointListAfterValue(repeatType) Then
                            If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType), GetCalPointListBeforeValue(repeatType), GetCalPointListAfterValue(repeatType))
                            Else
                                Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType), GetCalPointListBeforeValue(repeatType), GetCalPointListAfterValue(repeatType))
                            End If
                        End If
                        Dim i As Int32 = 0
                        For Each calPoint As CalnPoint In calPointsList
                            If calPoint.Value.ToString() <> oldCalPointListtemp.Item(i).Value.ToString() Then
                                ' The logged values come from the span lists when the caller
                                ' supplies them, and otherwise from the compared lists. When the
                                ' standardization changed, the compared lists are always used.
                                ' Because the parameters are reassigned, the choice made at the
                                ' first differing point also applies to later points.
                                If spancalPointsList Is Nothing Then
                                    spancalPointsList = calPointsList
                                End If
                                If oldspancalPointsList Is Nothing Then
                                    oldspancalPointsList = oldCalPointListtemp
                                End If
                                If oldCalPointListtemp.Standardization <> calPointsList.Standardization Then ' Check If the units are changed 
                                    spancalPointsList = calPointsList
                                    oldspancalPointsList = oldCalPointListtemp
                                End If

                                If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                    ' The field name carries the 1-based point number. For
                                    ' example, a second point changed from 50 to 60 logs the list
                                    ' name with " (2)", old value 50 and new value 60.
                                    Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType) & " (" & CStr(i + 1) & ")", oldspancalPointsList.Item(i).Value.ToString(), spancalPointsList.Item(i).Value.ToString())
                                Else
                                    Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType) & " (" & CStr(i + 1) & ")", oldspancalPointsList.Item(i).Value.ToString(), spancalPointsList.Item(i).Value.ToString())

                                End If
                            End If
                            ' Remark and MaxDeviation changes are logged for each point on their
                            ' own, whether or not the point's value changed.
                            If calPoint.Remark <> oldCalPointListtemp.Item(i).Remark Then
                                If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                    Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType) & " (" & CStr(i + 1) & ") " & Me.Session.UIText.GetuniversalText("Instruction", "Instruction"), oldCalPointListtemp.Item(i).Remark, calPoint.Remark)
                                Else
                                    Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType) & " (" & CStr(i + 1) & ") " & Me.Session.UIText.GetuniversalText("Instruction", "Instruction"), oldCalPointListtemp.Item(i).Remark, calPoint.Remark)
                                End If
                            End If
                            If calPoint.MaxDeviation <> oldCalPointListtemp.Item(i).MaxDeviation Then
                                If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                    Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType) & " (" & CStr(i + 1) & ") " & Me.Session.UIText.GetuniversalText("Max_deviation", "Max Deviation"), oldCalPointListtemp.Item(i).MaxDeviation.ToString(), calPoint.MaxDeviation.ToString())
                                Else
                                    Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", GetCalPointListName(repeatType) & " (" & CStr(i + 1) & ") " & Me.Session.UIText.GetuniversalText("Max_deviation", "Max Deviation"), oldCalPointListtemp.Item(i).MaxDeviation.ToString(), calPoint.MaxDeviation.ToString())
                                End If
                            End If
                            i = i + 1
                        Next
                    End If
                End If
            End If
        End Sub

        Public Function GetCheckListGroups() As List(Of CheckListGroup)

            Return _session.InstrumentServices.GetCheckListGroupsByProcCode(CalProcedureObj.DbCode)

        End Function

        Public Function GetCheckListGroups(procCode As Int32) As List(Of CheckListGroup)

            Return _session.InstrumentServices.GetCheckListGroupsByProcCode(procCode)

        End Function
        ''' <summary>
        ''' Takes the snapshot that SaveCheckListData compares against. Without a procedure object,
        ''' the previous snapshot, possibly Nothing, is kept.
        ''' </summary>
        Public Sub GetOldCheckList()
            If CalProcedureObj IsNot Nothing Then
                oldCheckList = _session.InstrumentServices.GetCheckListGroupsByProcCode(CalProcedureObj.DbCode)
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as SaveCalPointData, applied to check lists. It checks the
        ''' snapshot against the stored groups, deletes and resaves for this procedure, and when not
        ''' adding also for the linked procedure. It then writes audit entries.
        ''' </summary>
        Public Sub SaveCheckListData(checkList As List(Of CheckListGroup), addNewFlag As Boolean)

            If oldCheckList IsNot Nothing AndAlso Not CheckListEquals(GetCheckListGroups()) Then
                Throw New BxConcurrencyException(_session.UIText)
            End If

            _session.DbhCalProcedure.DeleteCheckList(CalProcedureObj, Me.Session)
            _session.InstrumentServices.SaveCheckList(CalProcedureObj.DbCode, checkList)

            If Not addNewFlag Then

                Dim ownerFunc As ValleRo.RenleRo.Base = Me.Session.DbhFunction.GetFuncOwner(OwnerFuncCode)
                Dim linkedProcCode As Object

                If TypeOf ownerFunc Is ValleRo.RenleRo.Pos Then
                    linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(True, OwnerFuncCode, CalProcedureObj.ToString())
                Else
                    linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(False, OwnerFuncCode, CalProcedureObj.ToString())
                End If

                If linkedProcCode IsNot Nothing Then
                    Dim tempCalProcOwner As New ValleRo.RenleRo.CalProcedure("", CInt(linkedProcCode))
                    _session.DbhCalProcedure.DeleteCheckList(tempCalProcOwner, Me.Session)
                    _session.InstrumentServices.SaveCheckList(tempCalProcOwner.DbCode, checkList)

                End If
            End If

            ' A changed group count gives one entry. Otherwise each group is matched with its
            ' snapshot counterpart by group.Index, and its name and item count are compared. Item
            ' IDs and descriptions are compared by item.Index only when the item count is
            ' unchanged.
            If Me.Session.AppSettings.AuditTrail.Enabled AndAlso Not addNewFlag AndAlso oldCheckList IsNot Nothing Then
                If checkList.Count <> oldCheckList.Count Then
                    If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                        Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListGroupCount", "Check List Group Count"), CStr(oldCheckList.Count), CStr(checkList.Count))
                    Else
                        Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListGroupCount", "Check List Group Count"), CStr(oldCheckList.Count), CStr(checkList.Count))
                    End If
                Else
                    For Each group As CheckListGroup In checkList
                        If group.Name <> oldCheckList(group.Index).Name Then

                            If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListGroupName", "Check List Group Name"), oldCheckList(group.Index).Name, group.Name)
                            Else
                                Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListGroupName", "Check List Group Name"), oldCheckList(group.Index).Name, group.Name)
                            End If
                        End If
                        If group.CheckListItems.Count <> oldCheckList(group.Index).CheckListItems.Count Then
                            If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListItemCount", "Check List Item Count"), CType(oldCheckList(group.Index).CheckListItems.Count, String), CType(group.CheckListItems.Count, String))
                            Else
                                Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListItemCount", "Check List Item Count"), CType(oldCheckList(group.Index).CheckListItems.Count, String), CType(group.CheckListItems.Count, String))
                            End If
                        Else
                            For Each item As CheckListItem In group.CheckListItems
                                If item.ID <> oldCheckList(group.Index).CheckListItems(item.Index).ID Then
                                    If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                        Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListItemId", "Check List Item ID"), oldCheckList(group.Index).CheckListItems(item.Index).ID, item.ID)
                                    Else
                                        Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListItemId", "Check List Item ID"), oldCheckList(group.Index).CheckListItems(item.Index).ID, item.ID)
                                    End If
                                End If
                                If item.Description <> oldCheckList(group.Index).CheckListItems(item.Index).Description Then
                                    If DbhGeneral.GetValueWhereX(_ownerFuncCode, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                        Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName("PROCEDURETEMPLATE"), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListItemDesc", "Check List Item Description"), oldCheckList(group.Index).CheckListItems(item.Index).Description, item.Description)
                                    Else
                                        Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("CheckListItemDesc", "Check List Item Description"), oldCheckList(group.Index).CheckListItems(item.Index).Description, item.Description)
                                    End If

                                End If
                            Next
                        End If
                    Next

                End If
            End If

        End Sub

        ''' <summary>
        ''' Compares against oldCheckList, which must not be Nothing. Counterparts are found through
        ''' each group's and item's Index property, not through their position in the list, so every
        ''' Index must be a valid position in the snapshot.
        ''' </summary>
        Private Function CheckListEquals(checkList As List(Of CheckListGroup)) As Boolean

            If checkList.Count <> oldCheckList.Count Then Return False
            For Each group As CheckListGroup In checkList
                If group.Name <> oldCheckList(group.Index).Name Then Return False
                If group.CheckListItems.Count <> oldCheckList(group.Index).CheckListItems.Count Then Return False
                For Each item As CheckListItem In group.CheckListItems
                    If item.ID <> oldCheckList(group.Index).CheckListItems(item.Index).ID Then Return False
                    If item.Description <> oldCheckList(group.Index).CheckListItems(item.Index).Description Then Return False
                Next
            Next

            Return True

        End Function

        ''' <summary>
        ''' signatureParent is passed ByRef straight through, so whatever GetOwnerCode assigns to it
        ''' reaches the caller.
        ''' </summary>
        Public Function OwnerTypeAndCode(dbCode As Int32, ByRef signatureParent As BxConst.QSignatureTargets) As Int32
            Return Me.Session.DbhCalProcedure.GetOwnerCode(dbCode, signatureParent)
        End Function

        ''' <summary>
        ''' These four look up values by procedure code through the procedure helper; the ForFunc
        ''' variants below take a function code and use the function helper.
        ''' </summary>
        Public Function Get_E_Values(dbCode As Int32) As ArrayList
            Return Me.Session.DbhCalProcedure.Get_E_Values(dbCode)
        End Function

        Public Function Get_D_Values(dbCode As Int32) As ArrayList
            Return Me.Session.DbhCalProcedure.Get_D_Values(dbCode)
        End Function

        Public Function GetScaleIntervals(dbCode As Int32) As Int32
            Return Me.Session.DbhCalProcedure.GetScaleIntervals(dbCode)
        End Function

        Public Function GetScaleRanges0(dbCode As Int32) As ArrayList
            Return Me.Session.DbhCalProcedure.GetScaleRanges0(dbCode)
        End Function
        Public Function Get_E_ValuesForFunc(dbCode As Int32) As ArrayList
            Return Me.Session.DbhFunction.Get_E_Values(dbCode)
        End Function

        Public Function Get_D_ValuesForFunc(dbCode As Int32) As ArrayList
            Return Me.Session.DbhFunction.Get_D_Values(dbCode)
        End Function

        Public Function GetScaleIntervalsForFunc(dbCode As Int32) As Int32
            Return Me.Session.DbhFunction.GetScaleIntervals(dbCode)
        End Function

        Public Function GetScaleRanges0ForFunc(dbCode As Int32) As ArrayList
            Return Me.Session.DbhFunction.GetScaleRanges0(dbCode)
        End Function
        ''' <summary>
        ''' Returning Nothing from a DateTime function yields DateTime.MinValue, so callers receive
        ''' that value when no owner function is set.
        ''' </summary>
        Public Function GetLastCalibrationDate() As DateTime
            If _ownerFuncCode IsNot Nothing Then
                Return Me.Session.DbhFunction.GetLastCalibrationDate(_ownerFuncCode)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Passes the owner code as it stands, including Nothing.
        ''' </summary>
        Public Function OwnerCheckedBy() As String
            Return Me.Session.DbhFunction.GetCheckedBy(_ownerFuncCode)
        End Function
        ''' <summary>
        ''' Supplies the object key recorded with every audit-trail entry this class writes.
        ''' </summary>
        Public Overrides Function GetObjectKeyFieldValue() As String
            Return Me.Session.DbhCalProcedure.ObjectKeyFieldValue(CalProcedureObj, Me.Session)
        End Function
        Public Function GetRecommendedCalibrators(calnProcCode As Int32) As String
            Return Me.Session.DbhCalProcedure.GetRecommendedCalibrators(calnProcCode, Me.Session.User)
        End Function

        ''' <summary>
        ''' Saves the calibrator selections for this procedure, then for the linked procedure if
        ''' there is one. The linked procedure is found by the name currently in row 0, so that row
        ''' must be loaded. The audit entry uses the caller's field name and before and after texts,
        ''' and is written only when both the flag and auditing are on.
        ''' </summary>
        Public Sub SaveRecommendedCalibrators(alAfterCal As ArrayList, alAfterCalModel As ArrayList, bRecommendedCalibratorsAuditTrail As Boolean, sFriendFieldName As String, sBefore As String, sAfter As String)

            Me.Session.DbhCalProcedure.SaveRecommendedCalibrators(alAfterCal, alAfterCalModel, CalProcedureObj.DbCode, Me.Session.User)
            Dim ownerFunc As ValleRo.RenleRo.Base
            Dim sProcName As String = ""
            ownerFunc = _session.GetFuncOwner(_ownerFuncCode)
            If Not IsDBNull(dalprocedure.DsProcedure1.CALPROCEDURE(0).NAME) Then sProcName = dalprocedure.DsProcedure1.CALPROCEDURE(0).NAME
            Dim linkedProcCode As Object

            If TypeOf ownerFunc Is ValleRo.RenleRo.Pos Then
                linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(True, OwnerFuncCode, sProcName)
            Else
                linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(False, OwnerFuncCode, sProcName)
            End If

            If linkedProcCode IsNot Nothing Then
                Me.Session.DbhCalProcedure.SaveRecommendedCalibrators(alAfterCal, alAfterCalModel, linkedProcCode, Me.Session.User)
            End If

            If bRecommendedCalibratorsAuditTrail Then
                If Me.Session.AppSettings.AuditTrail.Enabled Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(CalProcedureObj), GetObjectKeyFieldValue(), Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", sFriendFieldName, sBefore, sAfter)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Performs the same lookup as SaveRecommendedCalibrators and returns Nothing when the
        ''' owning function has no linked procedure under the current name.
        ''' </summary>
        Public Function GetLinkedProcCode() As Object
            Dim ownerFunc As ValleRo.RenleRo.Base
            Dim sProcName As String = ""
            ownerFunc = _session.GetFuncOwner(_ownerFuncCode)
            If Not IsDBNull(dalprocedure.DsProcedure1.CALPROCEDURE(0).NAME) Then sProcName = dalprocedure.DsProcedure1.CALPROCEDURE(0).NAME
            Dim linkedProcCode As Object

            If TypeOf ownerFunc Is ValleRo.RenleRo.Pos Then
                linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(True, OwnerFuncCode, sProcName)
            Else
                linkedProcCode = _session.DbhFunction.GetLinkedFuncProcedureCode(False, OwnerFuncCode, sProcName)
            End If
            Return linkedProcCode
        End Function


    End Class
End Namespace
