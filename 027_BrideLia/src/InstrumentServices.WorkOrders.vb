#Region "Imports"

Imports AldeNex.ConversionServices
Imports AldeNex.CalculationServices
Imports FensaVik.DAL.Support.DbMethodResult
Imports ElreTix
Imports PrivoTia
Imports BwDbCache
Imports System.Data.OleDb

#End Region

Partial Public Class InstrumentServices
    Inherits MarshalByRefObject
    Implements DordaLixInterface.ICallback
    Implements ValleRo.IInstrumentServices
    Implements IDisposable


    ''' <summary>
    ''' Check if event result exists
    ''' </summary>
    ''' <param name="eventResult">EventResult</param>
    ''' <returns>True if the event result exists</returns>
    Public Function DoesEventResultExists(ByVal eventResult As ValtaRa.EventResult) As Boolean Implements ValleRo.IInstrumentServices.DoesEventResultExists
        Return dbioResult.DoesEventResultExists(eventResult, _session.DbConnection)
    End Function


    ''' <summary>
    ''' Return Database Info
    ''' </summary>
    ''' <returns>CalDatabase object</returns>
    Public Function GetDatabaseInfo(ByVal guid As Guid) As ValtaRa.Database Implements ValleRo.IInstrumentServices.GetDatabaseInfo
        dbIOCalibrator.ResetManufacturerAdaptation()

        Dim calDatabase As New ValtaRa.Database()
        calDatabase.Guid = guid

        ' File-based providers may report no database name, so the data source is tried next.
        If Not String.IsNullOrEmpty(_session.DbConnection.Database) Then
            calDatabase.Name = _session.DbConnection.Database.ToString
        ElseIf Not String.IsNullOrEmpty(_session.DbConnection.DataSource) Then
            calDatabase.Name = _session.DbConnection.DataSource.ToString
        Else
            ' This fixed name is used only when the connection reports neither a database nor
            ' a data source.
            calDatabase.Name = "ELVILIX"
        End If

        ' Mobile Security Plus is reported as on only when the module option and the general
        ' setting are both on.
        calDatabase.MobileSecurityPlus = ((_session.GetSAMModuleOptions()).OptionMobileSecurityPlus AndAlso _session.AppSettings.GeneralSettings.MobileSecurityPlus)

        ' An attempt limit applies only with the Mobile Security Plus setting on and passwords
        ' required; otherwise 0 is reported. This check and the ones below test only the
        ' general setting, not the module option combined above.
        Dim hasPassword As Boolean = (_session.AppSettings.GeneralSettings.MobileSecurityPlus AndAlso _session.AppSettings.MobileSecurity.Password)
        ' CByte throws OverflowException if the configured attempt count is negative or above
        ' 255.
        calDatabase.NumberOfIllegalLoginAttemptsAllowed = CByte(If(hasPassword, _session.AppSettings.MobileSecurity.IllegalLoginAttemps, 0))

        calDatabase.DatabaseNameFirstInPlantPath = _session.AppSettings.Calibration.DbNameFirstLevelInPlantPath
        ' With the setting off, restrictions are reported as 0 and user ID selection as 1.
        calDatabase.FunctionalityRestriction = If(_session.AppSettings.GeneralSettings.MobileSecurityPlus, _session.AppSettings.MobileSecurity.FunctionalityRestrictions, 0)
        calDatabase.UserIdSelection = If(_session.AppSettings.GeneralSettings.MobileSecurityPlus, _session.AppSettings.MobileSecurity.UserIdSelection, 1)

        ' Admin mode is reported only for supervisors while the Mobile Security Plus setting
        ' is off. And on two Booleans evaluates both sides and gives the same result as
        ' AndAlso.
        calDatabase.AdminMode = (_session.User.Supervisor And (Not _session.AppSettings.GeneralSettings.MobileSecurityPlus))
        calDatabase.SaveAsBoth = _session.AppSettings.Calibration.AllowSaveAsBoth
        calDatabase.AutomaticGraphScaling = _session.AppSettings.Calibration.AutomaticGraphScaling
        calDatabase.ErrorGraphScaling = _session.AppSettings.Calibration.ErrorGraphScaling
        calDatabase.DenyPointSkipping = _session.AppSettings.Calibration.DenyPointSkipping
        calDatabase.RequireAbnormalPointNote = _session.AppSettings.Calibration.RequireAbnormalPointNote
        calDatabase.RequireReference = _session.AppSettings.Calibration.CalibratorReferenceRequired
        calDatabase.FormatAccordingToDEValue = _session.AppSettings.Calibration.FormatAccordingTodValues

        Return calDatabase
    End Function

    ''' <summary>
    ''' Retreives the users list according with the input parameter
    ''' </summary>
    ''' <param name="onlyUsersBelongingToSiteGroup">Flag. If set to <c>True</c> returns only user belonging to the same siteGroup.</param>
    Public Function GetUsers(ByVal mobileSecurityPlus As Boolean, ByVal onlyUsersBelongingToSiteGroup As Boolean) As ValtaRa.Person() Implements ValleRo.IInstrumentServices.GetUsers
        ' This uses the same CByte range as GetDatabaseInfo: an allowed attempt count above
        ' 255 throws OverflowException. The attempt count is passed even when passwords are
        ' not required.
        Return dbIOPerson.GetUsers(mobileSecurityPlus, onlyUsersBelongingToSiteGroup, _session.User.Supervisor, _session.User.DbCode,
                                   CByte(_session.AppSettings.MobileSecurity.IllegalLoginAttemps), _session.AppSettings.MobileSecurity.PasswordChangePeriod,
                                   _session.AppSettings.MobileSecurity.Password, _session.DbConnection, _session.DbTransaction)
    End Function

    ''' <summary>
    ''' Update the position table set woNumber/ woNumberlasthistory for Position Code
    ''' </summary>
    ''' <param name="eventCode">eventCode</param>
    ''' <param name="woNumber">woNumber</param>
    ''' <remarks>E2EAUTO-385</remarks>
    Public Sub SetPositionWONumberHistory(ByVal eventCode As Integer, ByVal woNumber As String) Implements ValleRo.IInstrumentServices.SetPositionWONumberHistory
        dbIOPosition.SetPositionWONumberHistory(eventCode, woNumber, _session.DbConnection, _session.DbTransaction)
    End Sub

    ''' <summary>
    ''' Update the proc table set woNumber/ woNumberlasthistory for calproc Code
    ''' </summary>
    ''' <param name="eventCode">eventCode</param>
    ''' <param name="woNumber">woNumber</param>   
    ''' <remarks>E2EAUTO-385</remarks>      
    Public Sub SetProcedureWONumberHistory(ByVal eventCode As Integer, ByVal woNumber As String) Implements ValleRo.IInstrumentServices.SetProcedureWONumberHistory
        dbioCalProcedure.SetProcedureWONumberHistory(eventCode, woNumber, _session.DbConnection, _session.DbTransaction)
    End Sub

    ''' <summary>
    ''' Returns the workorder status for cal procedure
    ''' </summary>
    ''' <param name="procCode">Proc Code</param>
    Public Function GetWorkorderStatus(ByVal procCode As Integer) As ValtaRa.Constants.WorkOrderStatuses Implements ValleRo.IInstrumentServices.GetWorkorderStatus
        Return dbioCalProcedure.GetWorkorderStatus(procCode, _session.DbConnection, _session.DbTransaction)
    End Function

    ''' <summary>
    ''' Updates the workorder status for cal procedure
    ''' </summary>
    ''' <param name="calnProcCode">Proc Code</param>
    ''' <param name="woStatus">WorkOrder Status</param>
    Public Sub SetWorkorderStatus(ByVal calnProcCode As Integer, ByVal woStatus As ValtaRa.Constants.WorkOrderStatuses) Implements ValleRo.IInstrumentServices.SetWorkorderStatus
        Dim posProcCode As Nullable(Of Integer)
        Dim devProcCode As Nullable(Of Integer)
        ' it will be PosProcCode for multiInst calproc and DevProcCode for devSys calProc.
        If dbioInstrument.GetPosCodeByProcCode(calnProcCode, _session.DbConnection, _session.DbTransaction).HasValue Then
            posProcCode = calnProcCode
            devProcCode = dbioInstrument.GetDevProcCodeByPosProcCode(calnProcCode, _session.DbConnection, _session.DbTransaction)
        Else
            devProcCode = calnProcCode
            posProcCode = dbioInstrument.GetPosProcCodeByDevProcCode(calnProcCode, _session.DbConnection, _session.DbTransaction)
        End If
        ' Either code may still be Nothing when no partner procedure is found. Only the side
        ' that has a non-zero code is updated.
        SetWorkorderStatus(posProcCode, devProcCode, woStatus)
    End Sub

    ''' <summary>
    ''' Updates the workorder status for cal procedure
    ''' </summary>
    ''' <param name="procCodes">Proc Codes</param>
    ''' <param name="woStatus">WorkOrder Status</param>
    Public Sub SetWorkorderStatus(ByVal procCodes As ValleRo.ProcCodePair, ByVal woStatus As ValtaRa.Constants.WorkOrderStatuses) Implements ValleRo.IInstrumentServices.SetWorkOrderStatus

        ' Whichever half of the pair is missing is filled in from the other half. When both
        ' are missing, neither lookup runs and the private overload updates nothing.
        If Not procCodes.DevProcCode.HasValue Then
            If procCodes.PosProcCode.HasValue Then
                procCodes.DevProcCode = dbioInstrument.GetDevProcCodeByPosProcCode(procCodes.PosProcCode.Value, _session.DbConnection, _session.DbTransaction)
            End If
        End If
        If Not procCodes.PosProcCode.HasValue Then
            If procCodes.DevProcCode.HasValue Then
                procCodes.PosProcCode = dbioInstrument.GetPosProcCodeByDevProcCode(procCodes.DevProcCode.Value, _session.DbConnection, _session.DbTransaction)
            End If
        End If

        SetWorkorderStatus(procCodes.PosProcCode, procCodes.DevProcCode, woStatus)
    End Sub
    ''' <summary>
    ''' Updates the workorder status for cal procedure
    ''' </summary>
    ''' <param name="posProcCode">POS Proc Code</param>
    ''' <param name="devProcCode">DEV Proc Code</param>
    ''' <param name="woStatus">WorkOrder Status</param>
    Private Sub SetWorkorderStatus(ByVal posProcCode As Nullable(Of Integer), ByVal devProcCode As Nullable(Of Integer), ByVal woStatus As ValtaRa.Constants.WorkOrderStatuses)
        Dim hasAuditTrail As Boolean = False

        ' The friendly table name is looked up once and shared by the position and device
        ' audit entries.
        Dim procTable As String = _session.DbhAuditTrail.GetFriendlyObjectName("CALPROCEDURE")
        Dim auditTrailRecKey As String = String.Empty

        ' This is True only when this method opened the transaction itself. Commit and
        ' rollback below happen only in that case, and an outer transaction is left to its
        ' owner.
        Dim cantStartedTransaction As Boolean = False
        If Not _session.IsTransactionPending() Then
            _session.BeginTransaction(Session.Islationlevel.ReadCommitted)
            cantStartedTransaction = True
        End If
        Try
            Dim boolTestValue As Nullable(Of Boolean)

            ' Assigning a Nullable(Of Integer) to a Nullable(Of Boolean) turns any non-zero
            ' code into True and zero into False. A procedure code of 0 is therefore treated
            ' the same as no code. For example, 17 gives True and 0 gives False.
            boolTestValue = posProcCode

            ' A missing code becomes False rather than Nothing, so GetValueOrDefault below
            ' passes only for a present, non-zero position procedure code.
            boolTestValue = If(posProcCode.HasValue, boolTestValue, False)

            If (boolTestValue.GetValueOrDefault) Then

                ' The current status is read before the update so the audit entry can show the
                ' old and new values. It runs on the same connection and transaction as the
                ' update.
                Dim currentWOStatus As ValtaRa.Constants.WorkOrderStatuses = GetWorkorderStatus(posProcCode.Value)
                dbioCalProcedure.SetWorkorderStatus(posProcCode.Value, woStatus, _session.DbConnection, _session.DbTransaction)

                If (_session.AppSettings.AuditTrail.Enabled) Then
                    auditTrailRecKey = _session.DbhCalProcedure.ObjectKeyFieldValue(New ValleRo.RenleRo.CalProcedure("", posProcCode.Value), _session)
                    _session.DbhAuditTrail.ProcessAuditTrailLog(procTable, auditTrailRecKey, _session.User.DbCode, "",
                    _session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", _session.UIText.GetuniversalText("wostatus", "Work Order State"),
                    currentWOStatus.ToString(), woStatus.ToString(), False, 0, False)
                    hasAuditTrail = True
                End If
            End If

            boolTestValue = devProcCode

            ' This is the same test as for the position code: Nothing or 0 skips the device
            ' procedure, and any other value updates it.
            boolTestValue = If(devProcCode.HasValue, boolTestValue, False)

            If (boolTestValue.GetValueOrDefault) Then

                Dim currentWOStatus As ValtaRa.Constants.WorkOrderStatuses = GetWorkorderStatus(devProcCode.Value)
                dbioCalProcedure.SetWorkorderStatus(devProcCode.Value, woStatus, _session.DbConnection, _session.DbTransaction)

                If (_session.AppSettings.AuditTrail.Enabled) Then
                    auditTrailRecKey = _session.DbhCalProcedure.ObjectKeyFieldValue(New ValleRo.RenleRo.CalProcedure("", devProcCode.Value), _session)
                    ' Only one audit entry is written per status change. When the position
                    ' procedure was already logged, the device change is not logged again, so
                    ' with both codes present the entry carries the position key and the
                    ' position's old status.
                    If Not hasAuditTrail Then
                        _session.DbhAuditTrail.ProcessAuditTrailLog(procTable, auditTrailRecKey, _session.User.DbCode, "",
                        _session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", _session.UIText.GetuniversalText("wostatus", "Work Order State"),
                        currentWOStatus.ToString(), woStatus.ToString(), False, 0, False)
                    End If
                End If
            End If

            If cantStartedTransaction Then
                _session.CommitTransaction()
            End If

        Catch ex As Exception
            ' An outer transaction is not rolled back here, because its owner ends it.
            If cantStartedTransaction Then
                _session.RollbackTransaction()
            End If
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Checks if a workorder has any saved calibrations
    ''' </summary>
    ''' <param name="calProcCode">Proc Code</param>
    Public Function HasWorkOrderSavedCalibrations(ByVal calProcCode As Integer) As Boolean Implements ValleRo.IInstrumentServices.HasWorkOrderSavedCalibrations

        Dim eventCodes() As Integer
        eventCodes = dbioCalProcedure.GetEventCodesForSavedCalibrations(calProcCode, _session.DbConnection, _session.DbTransaction)

        ' One saved calibration event is enough for True.
        If eventCodes.Length > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Checks if a workorder has any Approved calibrations
    ''' </summary>
    ''' <param name="calProcCode">Proc Code</param>
    Public Function HasWorkOrderApprovedCalibrations(ByVal calProcCode As Integer) As Boolean Implements ValleRo.IInstrumentServices.HasWorkOrderApprovedCalibrations

        ' This uses the same saved-event list as HasWorkOrderSavedCalibrations, so only saved
        ' calibrations are checked for approval. Any stops at the first approved event, and an
        ' empty list gives False.
        Dim eventCodes() As Integer
        ' Obtain all eventcodes related to calProcedure
        eventCodes = dbioCalProcedure.GetEventCodesForSavedCalibrations(calProcCode, _session.DbConnection, _session.DbTransaction)

        'Check if any of the events associated with calProccode is Approved
        Return eventCodes.Any(Function(eventCode) _session.DbhResult.IsEventResultApproved(eventCode))
    End Function

    ''' <summary>
    ''' Retrieves the procedure code by Procedure Function Type or Func code
    ''' </summary>
    ''' <param name="funcCode">The function code - required for systems</param>
    ''' <returns>The procedure code</returns>    
    Public Function GetProcedureCodeByFuncCode(ByVal funcCode As Integer) As Integer Implements ValleRo.IInstrumentServices.GetProcedureCodeByFuncCode
        Return dbioCalProcedure.GetProcedureCodeByFuncCode(funcCode, True, _session.DbConnection, _session.DbTransaction)
    End Function

    ''' <summary>
    ''' Change the locking status of the result
    ''' </summary>
    ''' <param name="resObj">Calibration results object</param>
    ''' <param name="locked">Locking status</param>
    Public Sub ChangeCalibrationResultLocking(ByVal resObj As ValleRo.RenleRo.Result, ByVal locked As Boolean) Implements ValleRo.IInstrumentServices.ChangeCalibrationResultLocking
        ' The lock state is written first. The audit entry follows only after this update call
        ' returns.
        dbioResult.UpdateResultLocking(resObj.EventCode, locked, _session.User.UserID, _session.DbConnection, _session.DbTransaction)
        If _session.AppSettings.AuditTrail.Enabled Then
            Dim Value As String = ""
            Dim PreviousValue As String = ""

            ' The previous value is not read from the database. It is taken as the opposite of
            ' the requested state, so locking a result that is already locked still logs
            ' Unlocked to Locked.
            If locked Then
                PreviousValue = _session.UIText.GetuniversalText("resultunlocked", "Unlocked")
                Value = _session.UIText.GetuniversalText("resultlocked", "Locked")
            Else
                PreviousValue = _session.UIText.GetuniversalText("resultlocked", "Locked")
                Value = _session.UIText.GetuniversalText("resultunlocked", "Unlocked")
            End If
            _session.DbhAuditTrail.ProcessAuditTrailLog(_session.DbhAuditTrail.GetFriendlyObjectName("EVENTHISTORY"), _session.DbhResult.ObjectKeyFieldValue(resObj, _session), _session.User.DbCode, "",
                                                       _session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", _session.UIText.GetuniversalText("ResultLock", "Result Lock"),
                                                       PreviousValue, Value, False, 0, False)
        End If
    End Sub

    ''' <summary>
    ''' Perform the following action:
    ''' 1. If the UDF field is hidden, set the UDF field in calnProcedure with the calDb Value.
    ''' This will nullify any current ELVILIX UDF value. Changes made in ELVILIX happen in calDb, which will be added to site.
    ''' </summary>
    ''' <param name="hiddenFieldServices">Hidden field services</param>
    ''' <param name="calnProcedure">Procedure from site, which has been updated</param>
    ''' <param name="elvilixCalnProcedure">The ELVILIX procedure with its original values</param>
    Private Sub InvalidateChangesInUserDefinedFieldsIfHidden(ByVal hiddenFieldServices As ValleRo.IHiddenFieldServices, ByVal calnProcedure As ValtaRa.CalnProcedure, ByVal elvilixCalnProcedure As ValtaRa.CalnProcedure)
        'Sets CalProcedure UDF values
        Dim listOfHiddenFields As ArrayList = hiddenFieldServices.GetHiddenFieldsListForTable("CALPROCEDURE")
        ' Each hidden field gets its ELVILIX value back, overwriting whatever the site sent, so
        ' hidden fields never change through this path. Visible fields keep the site value.
        If IsFieldHidden(listOfHiddenFields, "UFTEXT1") Then
            calnProcedure.ProcedureUFText1 = elvilixCalnProcedure.ProcedureUFText1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT2") Then
            calnProcedure.ProcedureUFText2 = elvilixCalnProcedure.ProcedureUFText2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT3") Then
            calnProcedure.ProcedureUFText3 = elvilixCalnProcedure.ProcedureUFText3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT4") Then
            calnProcedure.ProcedureUFText4 = elvilixCalnProcedure.ProcedureUFText4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT5") Then
            calnProcedure.ProcedureUFText5 = elvilixCalnProcedure.ProcedureUFText5
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN1") Then
            calnProcedure.ProcedureUFCheck1 = elvilixCalnProcedure.ProcedureUFCheck1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN2") Then
            calnProcedure.ProcedureUFCheck2 = elvilixCalnProcedure.ProcedureUFCheck2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN3") Then
            calnProcedure.ProcedureUFCheck3 = elvilixCalnProcedure.ProcedureUFCheck3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN4") Then
            calnProcedure.ProcedureUFCheck4 = elvilixCalnProcedure.ProcedureUFCheck4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN5") Then
            calnProcedure.ProcedureUFCheck5 = elvilixCalnProcedure.ProcedureUFCheck5
        End If

        'Sets Position UDF values
        listOfHiddenFields = hiddenFieldServices.GetHiddenFieldsListForTable("POSITION")
        ' The position, device and instrument fields live on InstruFunction. CType throws
        ' InvalidCastException if either procedure's InstruFunction is not an Instrument, but
        ' only when some field of that table is hidden.
        If IsFieldHidden(listOfHiddenFields, "UFTEXT1") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText1 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT2") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText2 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT3") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText3 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT4") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText4 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT5") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText5 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFText5
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN1") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck1 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN2") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck2 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN3") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck3 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN4") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck4 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN5") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck5 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).PositionUFCheck5
        End If

        'Sets Device UDF values
        listOfHiddenFields = hiddenFieldServices.GetHiddenFieldsListForTable("DEVICE")
        ' The same field names are checked against each table's own hidden list. UFTEXT1
        ' hidden on POSITION does not hide UFTEXT1 on DEVICE.
        If IsFieldHidden(listOfHiddenFields, "UFTEXT1") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText1 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT2") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText2 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT3") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText3 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT4") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText4 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT5") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText5 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFText5
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN1") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck1 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN2") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck2 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN3") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck3 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN4") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck4 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN5") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck5 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).DeviceUFCheck5
        End If

        'Sets Instrument UDF values
        listOfHiddenFields = hiddenFieldServices.GetHiddenFieldsListForTable("FUNC")
        ' Instrument fields are governed by the FUNC table's hidden list.
        If IsFieldHidden(listOfHiddenFields, "UFTEXT1") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText1 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT2") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText2 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT3") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText3 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT4") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText4 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFTEXT5") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText5 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFText5
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN1") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck1 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck1
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN2") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck2 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck2
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN3") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck3 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck3
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN4") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck4 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck4
        End If
        If IsFieldHidden(listOfHiddenFields, "UFBOOLEAN5") Then
            CType(calnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck5 = CType(elvilixCalnProcedure.InstruFunction, ValtaRa.Instrument).InstrumentUFCheck5
        End If

    End Sub


    ''' <summary>
    ''' The input string <c>targetField</c> will be checked if it is included into the <c>fieldList</c> 
    ''' </summary>
    ''' <param name="fieldList">List of hidden fields</param>
    ''' <param name="targetField">Field</param>
    ''' <returns>True if the targetField is present into the fieldList otherwise False</returns>
    Private Function IsFieldHidden(ByVal fieldList As ArrayList, ByVal targetField As String) As Boolean

        ' For Each converts each item to String, so a non-string entry throws
        ' InvalidCastException. An empty list returns False, and a Nothing list throws
        ' NullReferenceException.
        For Each field As String In fieldList
            ' This is a whole-name match. Callers pass upper-case names such as "UFTEXT1", and
            ' a partial name never matches.
            If (field = targetField) Then
                Return True
            End If
        Next
        Return False

    End Function


    ''' <summary>
    ''' Returns the string stored in the user defined data by the supplied key. 
    ''' Just as a dictionary, when the key can not be found, an exception is thrown.
    ''' </summary>
    ''' <param name="sKey">Key to look up.</param>
    ''' <returns>Value as string</returns>
    Public Function GetUserDefinedData(ByVal sKey As String) As String Implements DordaLixInterface.ICallback.GetUserDefinedData
        Return dbIOGeneral.GetUserDefinedData(sKey, _session.DbConnection, _session.DbTransaction)
    End Function


    ''' <summary>
    ''' Returns array of existing user defined keys.
    ''' </summary>
    ''' <returns>Key list.</returns>
    Public Function GetUserDefinedKeys() As String() Implements DordaLixInterface.ICallback.GetUserDefinedKeys
        Return dbIOGeneral.GetUserDefinedKeys(_session.DbConnection, _session.DbTransaction).ToArray
    End Function


    ''' <summary>
    ''' Removes the string stored in the user defined data by the supplied key. 
    ''' Just as a dictionary: if the key doesn't exist then true returned.
    ''' </summary>
    ''' <param name="sKey">Key to remove.</param>
    ''' <returns>Removing flag.</returns>
    Public Function RemoveUserDefinedData(ByVal sKey As String) As Boolean Implements DordaLixInterface.ICallback.RemoveUserDefinedData
        Return dbIOGeneral.RemoveUserDefinedData(sKey, _session.DbConnection, _session.DbTransaction)
    End Function


    ''' <summary>
    ''' Updates the required key if exists, otherwise inserts new record.
    ''' </summary>
    ''' <param name="sKey">Key.</param>
    ''' <param name="sValue">Value.</param>
    Public Sub SetUserDefinedData(ByVal sKey As String, ByVal sValue As String) Implements DordaLixInterface.ICallback.SetUserDefinedData
        dbIOGeneral.SetUserDefinedData(sKey, sValue, _session.DbConnection, _session.DbTransaction)
    End Sub


    ''' <summary>
    ''' Runs all the functionality required to clean up expensive resources used inside Session object instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this object, since cleanup has already
        ' run.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Runs all the functionality required to clean up expensive resources used inside Session object instance.
    ''' </summary>
    ''' <param name="disposing">Specified whether disposing or finalization is executed.</param>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' This guard lets Dispose run more than once; the connection is released only on the
        ' first call.
        If Not Me.disposed Then
            If disposing Then
                ' Dispose of managed objects.
                ' Closes the server connection if needed.
                If separateDbConnection.State = ConnectionState.Open Then
                    separateDbConnection.Close()
                End If
                ' Dispose runs whether or not the connection was open, so a closed connection
                ' is still released.
                separateDbConnection.Dispose()
            End If
        End If
        ' The flag is set even when disposing is False, so a later Dispose(True) no longer
        ' releases the connection.
        Me.disposed = True
    End Sub

End Class
