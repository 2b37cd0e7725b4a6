' Loads, validates and saves a single calibrator record for a data-aware form, holding its rows in
' the data access layer's typed dataset. ExecuteQuery either seeds one default row or fills the
' row for CalibObj, ValidateChanges rejects bad UI values, and StoreChanges writes the UI values
' back. When an edited calibrator already appears in results, StoreChanges keeps the old row as
' history and inserts a new version. It then moves modules, recommended-calibrator links,
' accessibility and document links to the new code. UpdateModuleActivation must be called before
' StoreChanges for an activation change to reach the modules, and the session setter feeds the
' three lookup lists.
Imports System.Data.OleDb
Imports FensaVik
Imports ValleRo
Imports ValleRo.RenleRo
Imports System.Collections.Generic
Imports ValtaRa

Namespace DataAware

''' <summary>
''' Accepts only Calibrator objects, because TypeSupported throws for any other type, and supports
''' deletion through IDeletable.
''' </summary>
Public NotInheritable Class CalibViewData
    Inherits DataFormBase
    Implements IDeletable

#Region " Definitions: Member vars, init, dispose, property session "

    ''' <summary>
    ''' The three lookup lists get this object's session through the Session setter and are disposed
    ''' together with it.
    ''' </summary>
    Private _CalModelManufList As New CalModelManufList
    Private _HierarchyList As New GeneralListBuilder("CALIBHIER", "VALUE", "CODE")
    Private _CalibrationPeriodUnitList As New UnitList
    ''' <summary>
    ''' Set only through UpdateModuleActivation and read only by StoreChanges in EDIT state. Nothing
    ''' here resets it, so the flag stays in effect for later saves.
    ''' </summary>
    Private _bActiveChanged As Boolean

#Region " Disposing section "
    ''' <summary>
    ''' The data access object and the lists are released only on an explicit dispose, and always
    ''' before the base class cleans up.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            dalCalibrator.Dispose()
            _CalModelManufList.Dispose()
            _HierarchyList.Dispose()
            _CalibrationPeriodUnitList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

    Public Sub New()
        ' With a Nothing session, the Session setter skips the AddNewAllowed rights checks, so the
        ' lists keep their defaults.
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal session As DataAwareSession)
        MyBase.new(Nothing)
        ' The data access object has to exist before Session is assigned, because GetDataSet and
        ' ExecuteQuery reach the dataset through dalCalibrator.
        dalCalibrator = New FensaVik.dalCalibrator()
        _CalibrationPeriodUnitList.Quantity = ValtaRa.Constants.Quantities.LONG_TERM
        ' Assigned through the overridden property rather than the field, so that the lookup lists
        ' receive the same session.
        Me.Session = session
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession 'IDataAware.Session
        Get
            Return MyBase.Session
        End Get
        Set(ByVal Value As DataAwareSession)
            MyBase.Session = Value
            _CalModelManufList.Session = MyBase.Session
            _HierarchyList.Session = MyBase.Session
            _CalibrationPeriodUnitList.Session = MyBase.Session
            If MyBase.Session IsNot Nothing Then
                ' Add rights are read only at the moment a session is assigned. If rights change
                ' later, they are picked up only when the session is reassigned.
                _HierarchyList.AddNewAllowed = _session.ActionAllowed(ActionCodes.CALIBRATOR_HIEARCHY_EDIT)
                _CalModelManufList.AddNewAllowed = _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
            End If
        End Set
    End Property

#End Region

#Region " Data Access "

    Friend Property dalCalibrator() As FensaVik.dalCalibrator 'Don't declare 'WithEvents' here!! It is a Friend! It would create events also in the DAL itself.
        Get
            ' The value is stored in the base class's generic _dal field. The cast throws if that
            ' field ever holds another data access type.
            Return CType(_dal, FensaVik.dalCalibrator)
        End Get
        Set(ByVal Value As FensaVik.dalCalibrator)
            _dal = Value
        End Set
    End Property

    Protected Overrides Function GetDataSet() As System.Data.DataSet
        Return dalCalibrator.DsCalibrator1
    End Function

    Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
        If Not (TypeOf renleRo Is ValleRo.RenleRo.Calibrator) Then
            Throw New NotSupportedException(Me.GetType.ToString + " can't handle objects of type" + renleRo.GetType.ToString)
        End If
    End Sub

#End Region

#Region " Properties and Methods of the state machine "

    Public Overrides Function EditAllowed() As Boolean
        ' Each state-machine permission maps directly to one action code checked against the
        ' session.
        Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_MODIFY)
    End Function

    Public Overrides Function AddAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_ADD)
    End Function

    Public Overrides Function DeleteAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATORS_MODULES_DELETE)
    End Function

#End Region

#Region " Properties "

    <System.ComponentModel.Browsable(False)> _
    Public Property CalibObj() As ValleRo.RenleRo.Calibrator
        Get
            ' CalibObj is a typed view of the base class's _bxBaseObj. StoreChanges replaces it
            ' with a fresh Calibrator after every save.
            Return CType(_bxBaseObj, ValleRo.RenleRo.Calibrator)
        End Get
        Set(ByVal value As ValleRo.RenleRo.Calibrator)
            _bxBaseObj = value
        End Set
    End Property

#End Region

#Region " Access rights "


    Public Function IsAccessibilityViewAllowed() As Boolean
        ' Viewing needs both the action right and a non-light module option. Editing, by contrast,
        ' only checks the action right.
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_VIEW) AndAlso Not _session.GetSAMModuleOptions.OptionLightVersion
    End Function

    Public Function IsAccessibilityEditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.ACCESSIBILITY_EDIT)
    End Function


#End Region


    Protected Overrides Sub ExecuteQuery(ByVal currentState As States)
        If currentState = States.ADD_NEW Then 'ADD_NEW equals READ (considering query type) - But we need an empty dataset.
            ' ADD_NEW queries nothing. It adds one unsaved row with defaults, so the form has a
            ' row to bind to, and marks it as the newest version.
            Dim calibratorRow As FensaVik.dsCalibrator.CALIBRATORRow = dalCalibrator.DsCalibrator1.CALIBRATOR.NewCALIBRATORRow
            ' Set here the default values
            calibratorRow.SERNO = ""
            calibratorRow.COVERFACT = 2.0
            calibratorRow.ISACTIVE = 1
            calibratorRow.ISNEWEST = CType(1, Byte)
            calibratorRow.REMOVED = CType(0, Byte)
            dalCalibrator.DsCalibrator1.CALIBRATOR.AddCALIBRATORRow(calibratorRow)
        ElseIf currentState = States.READ Or currentState = States.EDIT Then
            ' READ and EDIT need CalibObj to be set, since its DbCode becomes the CODE parameter
            ' for the fill. Any other state throws.
            With dalCalibrator.daCalibrator
                .SelectCommand.Parameters("CODE").Value = CalibObj.DbCode
                .Fill(dalCalibrator.DsCalibrator1, "CALIBRATOR")
            End With
        Else
            Throw New NotSupportedException
        End If
    End Sub

#Region " Validate "

    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
        ' The checks run in order and the first failure throws, so an empty model is reported
        ' before an empty serial number.
        If IsDBNull(dataFromUI("CALIBRATOR")("CALMODELCODE")) Then
            Throw New ValleRo.BxInvalidDataException("CALIBRATOR", "CALMODELCODE", _session.UIText.GetMessageText("calibrator_model_empty", "Calibrator Model must be defined."))
        End If

        Dim serialNumber As String = dataFromUI("CALIBRATOR")("SERNO").ToString()
        If serialNumber = "" Then
            Throw New ValleRo.BxInvalidDataException("CALIBRATOR", "SERNO", _session.UIText.GetMessageText("serial_number_empty", "Serial number must be defined."))
        End If

        Dim l_iCode As Integer

        ' A form with no object yet passes 0 as its code to the duplicate check, together with the
        ' chosen model and serial number.
        If _bxBaseObj Is Nothing Then
            l_iCode = 0
        Else
            l_iCode = CType(_bxBaseObj, ValleRo.RenleRo.Calibrator).Code
        End If

        If Session.DbhCalibrator.IsExistingCalibrator(l_iCode, CType(dataFromUI("CALIBRATOR")("CALMODELCODE"), Integer), dataFromUI("CALIBRATOR")("SERNO").ToString) Then
            Throw New ValleRo.BxInvalidDataException("CALIBRATOR", "SERNO", _session.UIText.GetMessageText("Wrong_Calibrator_SERNO", "A calibrator with the given serial number does already exist. Enter a new serial number."))
        End If

        Dim calibratorInterval As String = dataFromUI("CALIBRATOR")("INTERVAL").ToString
        ' Val reads leading digits, so an empty interval gives 0 and passes, "12x" is treated as
        ' 12, and "40000" fails because it is larger than 32767. A non-empty interval such as "5"
        ' with no unit selected is rejected by the last branch.
        If Val(calibratorInterval) < 0 Then
            Throw New ValleRo.BxInvalidDataException("CALIBRATOR", "INTERVAL", _session.UIText.GetMessageText("err_negative_value", "A negative value is not allowed."))
        ElseIf Val(calibratorInterval) > System.Int16.MaxValue Then
            Throw New ValleRo.BxInvalidDataException("CALIBRATOR", "INTERVAL", _session.UIText.GetMessageText("err_invalid_value", "Invalid value for this field."))
        ElseIf calibratorInterval.Length > 0 AndAlso IsDBNull(dataFromUI("CALIBRATOR")("INTERVALUNITCODE")) Then
            Throw New ValleRo.BxInvalidDataException("CALIBRATOR", "INTERVALUNITCODE", _session.UIText.GetMessageText("err_interval_definition", "Interval definition should contain both value and unit."))
        End If
    End Sub

#End Region

#Region " Save changes to database "

    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)

        Dim bIfInResult As Boolean
        ' If an edited calibrator is already used in results, the loaded row is kept and flagged
        ' as no longer newest. An empty row is appended, so the update inserts a new version
        ' instead of overwriting the history.
        If currentState = States.EDIT Then
            If DbhCalibrator.GetIfInResult(CalibObj, Session) = True Then
                bIfInResult = True
                dalCalibrator.DsCalibrator1.CALIBRATOR(0).ISNEWEST = CByte(0)
                Dim calibratorRow As FensaVik.dsCalibrator.CALIBRATORRow = dalCalibrator.DsCalibrator1.CALIBRATOR.NewCALIBRATORRow
                dalCalibrator.DsCalibrator1.CALIBRATOR.AddCALIBRATORRow(calibratorRow)
            End If
        End If

        ' The UI values always go into the last row. With one loaded row that is index 0, and
        ' after a version row has been appended it is index 1.
        Dim rowIndexOfCalibRow As Integer = dalCalibrator.DsCalibrator1.CALIBRATOR.Count - 1
        dataFromUI("CALIBRATOR").UpdateToDataset(dalCalibrator.DsCalibrator1, rowIndexOfCalibRow)
        dalCalibrator.DsCalibrator1.CALIBRATOR(rowIndexOfCalibRow).ISNEWEST = CByte(1)
        Try
            dalCalibrator.daCalibrator.Update(dalCalibrator.DsCalibrator1)

            ' And binds tighter than Or, so this means ADD_NEW, or EDIT where a version row was
            ' inserted. In both cases a new database record exists, and the dataset is cleared and
            ' refilled with only that record, which brings back its database-assigned CODE.
            If currentState = States.ADD_NEW Or currentState = States.EDIT And bIfInResult = True Then
                Dim lastCode As Integer = Helpers.GetCodeForLastAddedRecord("CALIBRATOR", "CODE", _session.DbConnection, _session.DbTransaction)
                'we've done a update, so get a new reader after refilling the dataset
                With dalCalibrator.DsCalibrator1
                    .Clear()
                    dalCalibrator.daCalibrator.SelectCommand.Parameters("CODE").Value = lastCode
                    dalCalibrator.daCalibrator.Fill(dalCalibrator.DsCalibrator1, "CALIBRATOR")
                End With
                rowIndexOfCalibRow = dalCalibrator.DsCalibrator1.CALIBRATOR.Count - 1
            End If
        Catch ex As Exception
            Throw ex
        End Try

        ' For a new calibrator the refill leaves a single row. Its CALIBRATORCODE is set to its
        ' own CODE and saved in a second update.
        If currentState = States.ADD_NEW Then ' New Calibrator
            dalCalibrator.DsCalibrator1.CALIBRATOR(0).CALIBRATORCODE = dalCalibrator.DsCalibrator1.CALIBRATOR(0).CODE
            dalCalibrator.daCalibrator.Update(dalCalibrator.DsCalibrator1)
        End If

        ' The pre-save object is kept so its code can be compared with the stored row. The two
        ' codes differ only when a new version row was inserted.
        Dim oldCalib As ValleRo.RenleRo.Calibrator = CalibObj
        Dim serialNumber As String
        ' The check goes through the untyped DataRow indexer because the typed SERNO property
        ' throws on DBNull. A null serial number becomes an empty string.
        If Not TypeOf CType(dalCalibrator.DsCalibrator1.CALIBRATOR(rowIndexOfCalibRow), System.Data.DataRow)("SERNO") Is System.DBNull Then
            serialNumber = dalCalibrator.DsCalibrator1.CALIBRATOR(rowIndexOfCalibRow).SERNO
        Else
            serialNumber = ""
        End If
        CalibObj = New ValleRo.RenleRo.Calibrator(serialNumber, dalCalibrator.DsCalibrator1.CALIBRATOR(rowIndexOfCalibRow).CODE)

        ' When a new version was created, every dependent reference moves from the old code to the
        ' new one: modules, recommended-calibrator entries, accessibility and linked document
        ' history.
        If currentState = States.EDIT Then
            If DbhCalibrator.GetIfModules(oldCalib, Session) Then
                If oldCalib.DbCode <> CalibObj.DbCode Then
                    DbhCalibrator.UpdateCalibratorForModule(oldCalib, CalibObj.DbCode, Session)
                End If
            End If
            If DbhCalibrator.GetIfRecommendedCalibrator(oldCalib, Session) Then
                If oldCalib.DbCode <> CalibObj.DbCode Then 'changes have been made
                    DbhCalibrator.UpdateRecommendedCalibrator(oldCalib, CalibObj.DbCode, Session)
                End If
            End If
            If oldCalib.DbCode <> CalibObj.DbCode Then ' History of Calibrator is created - by AccessRights.
                DbhCalibrator.UpdateCalibratorAccessibility(oldCalib, CalibObj.DbCode, Session)
                DbhDocumentLink.CreateDocumentListHistory(oldCalib.DbCode, CalibObj.DbCode, ValtaRa.Constants.ParentTypes.CALIBRATOR, Session)
            End If
            If _bActiveChanged Then
                ' Modules receive the stored ISACTIVE value as a boolean, where any nonzero value
                ' counts as active.
                Session.DbhCalibrator.UpdateModuleActivation(dalCalibrator.DsCalibrator1.CALIBRATOR(rowIndexOfCalibRow).ISACTIVE <> 0, CalibObj.DbCode)
            End If
        End If

        If currentState = States.ADD_NEW Then ' New Calibrator
            ' Only creation is written to the audit trail here, and only when auditing is enabled
            ' in the application settings.
            If Session.AppSettings.AuditTrail.Enabled Then
                '   AuditTrail for New Calibrator is created 
                _session.DbhAuditTrail.ProcessAuditTrailLog( _
                                        Session.DbhAuditTrail.GetFriendlyObjectName(CalibObj), _
                                        GetObjectKeyFieldValue, _
                                        Session.User.DbCode, _
                                        "", _
                                        Session.UIText.GetuniversalText("CREATED", "Created"), _
                                        "", "", "", "", "", False, _
                                        0, False)
            End If
        Else 'Edit
            '  AuditTrail for Calibrator is done - by AccessRights.
        End If

    End Sub

#End Region

#Region " Populate lists: Manufacturer, Models, Hierarchy "

    Public ReadOnly Property CalModelManufList() As CalModelManufList
        Get
            Return _CalModelManufList
        End Get
    End Property

    Public ReadOnly Property HierarchyList() As GeneralListBuilder
        Get
            Return _HierarchyList
        End Get
    End Property

#End Region

#Region " Unit List for Calibration Unit "

    Public ReadOnly Property CalibrationPeriodUnitList() As UnitList
        Get
            Return _CalibrationPeriodUnitList
        End Get
    End Property

#End Region

    Public Overrides Function GetObjectKeyFieldValue() As String
        ' The key shown in audit entries comes from the session's calibrator handler for the
        ' current CalibObj.
        Return Session.DbhCalibrator.ObjectKeyFieldValue(CalibObj, _session)
    End Function

    Public Sub Delete() Implements IDeletable.Delete
        ' After deletion, every open calibrator tree view and calibrator-module tree view
        ' registered in the session is told to refresh.
        _session.DbhCalibrator.DeleteCalibrator(CalibObj, _session.User, _session)
        For Each treeView As CalibratorsTreeView In _session.GetObjList(GetType(CalibratorsTreeView))
            treeView.SignalUpdate()
        Next
        For Each treeView As CalibratorModulesTreeView In _session.GetObjList(GetType(CalibratorModulesTreeView))
            treeView.SignalUpdate()
        Next
    End Sub

    Public Function IsRecommendedCalibrator(ByVal cal As RenleRo.Calibrator) As Boolean
        Return DbhCalibrator.GetIfRecommendedCalibrator(cal, _session)
    End Function

#Region " Calibrator Accessibility "

    Public Sub UpdateModuleActivation(ByVal bActiveChanged As Boolean)
        ' Only records the flag. StoreChanges acts on it during the next EDIT save.
        _bActiveChanged = bActiveChanged
    End Sub

    Public Function CalibratorAccessibility() As String
        ' A form without an object reports an empty accessibility string instead of querying the
        ' database.
        If _bxBaseObj Is Nothing Then Return ""

        Return Session.DbhCalibrator.GetCalibratorAccessibility(CType(_bxBaseObj, RenleRo.Calibrator).DbCode, Session.User, _session.AppSettings.UserSecurity.SiteGroupEnabled)
    End Function

    Public Sub SaveCalibratorAccessibility(ByVal al As ArrayList, ByVal bAccessibilityAuditTrail As Boolean, ByVal sFriendFieldName As String, ByVal sBefore As String, ByVal sAfter As String)

        ' The same accessibility list is saved for the calibrator first and then for each of its
        ' modules, so the modules inherit the calibrator's settings.
        Session.DbhCalibrator.SaveCalibratorAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, CalibObj.DbCode, Session.User)
        If bAccessibilityAuditTrail AndAlso Session.AppSettings.AuditTrail.Enabled Then
            '   AuditTrail for Calibrator is created 
            _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(CalibObj), _
                                                        GetObjectKeyFieldValue, _
                                                        Session.User.DbCode, _
                                                        "", _
                                                        Session.UIText.GetuniversalText("MODIFIED", "Modified"), _
                                                        "", "", sFriendFieldName, sBefore, sAfter, False, _
                                                        0, False)
        End If

        ' Du mußt jetzt von der Code list de Liste holen und alle modules durchgehn 
        ' Update accessibilty für jedes module
        Dim s_Modulelist As New ArrayList
        ' The module list is fetched for the current CalibObj and user. When auditing is requested
        ' and enabled, each module also gets its own audit entry, keyed by its ToString.
        s_Modulelist.AddRange(Session.DbhCalibrator.GetModuleListByCalibrator(CalibObj, Session.User))

        For Each modsrc As ValleRo.RenleRo.CalModule In s_Modulelist
            ' Modules with DbCode 0 are skipped, so they receive neither an accessibility update
            ' nor an audit entry.
            If modsrc.DbCode <> 0 Then
                Session.DbhCalibrator.SaveModuleAccessibility(al, _session.AppSettings.UserSecurity.SiteGroupEnabled, modsrc.DbCode, Session.User)
                If bAccessibilityAuditTrail AndAlso Session.AppSettings.AuditTrail.Enabled Then
                    '   AuditTrail for Calibrator is created 
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(modsrc), _
                                                                modsrc.ToString, _
                                                                Session.User.DbCode, _
                                                                "", _
                                                                Session.UIText.GetuniversalText("MODIFIED", "Modified"), _
                                                                "", "", sFriendFieldName, sBefore, sAfter, False, _
                                                                0, False)
                End If
            End If
        Next
    End Sub
#End Region

End Class

End Namespace
