' Binds one calibrator model record to a form. ExecuteQuery creates or loads a single CALMODEL row
' through the dalCalibModel data access object. ValidateChanges checks the model name and
' manufacturer entered in the UI, and StoreChanges writes the changes back and rebuilds the
' current business object from the saved row. Setting Session also hands the session to the
' manufacturer list and decides whether that list may add entries. The class also keeps the
' model's links to compatible module models, rewriting them as a set and logging each addition and
' removal when auditing is on. New records and deletions notify open lists and tree views through
' the session so they refresh.
Imports FensaVik
Imports ValleRo
Imports FensaVik.dsCalibModel.CALMODELRow
Imports SelsaRel

Namespace DataAware

Public NotInheritable Class CalibModelViewData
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
    ''' The data access object and the manufacturer list must exist before the final Session
    ''' assignment, because the Session setter writes into the list.
    ''' </summary>
    Public Sub New(ByVal session As DataAwareSession)
        MyBase.New(Nothing)
        Me.dalCalibModel = New dalCalibModel()
        _ManufacturerList = New ManufacturerList()
        Me.Session = session
    End Sub
    ''' <summary>
    ''' Releases the data access object and the manufacturer list created in the constructor, only
    ''' on explicit disposal.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.dalCalibModel.Dispose()
            Me._ManufacturerList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal Value As DataAwareSession)
            MyBase.Session = Value
            ' The list follows the form's session, including Nothing.
            _ManufacturerList.Session = MyBase.Session
            ' ActionAllowed needs a live session, so clearing the session leaves AddNewAllowed at
            ' its previous value.
            If Not MyBase.Session Is Nothing Then
                _ManufacturerList.AddNewAllowed = _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view over the base _dal field; the getter casts, so any other type stored in _dal
    ''' fails here.
    ''' </summary>
    Friend Overloads Property dalCalibModel() As dalCalibModel
        Get
            Return CType(_dal, dalCalibModel)
        End Get
        Set(ByVal value As dalCalibModel)
            _dal = value
        End Set
    End Property

    ''' <summary>
    ''' Hands the base the dataset of the data access object, which holds the single CALMODEL row
    ''' that ExecuteQuery created or loaded.
    ''' </summary>
    Protected Overrides Function GetDataSet() As System.Data.DataSet
        Return dalCalibModel.DsCalibModel1
    End Function

#End Region

#Region " Supported Types "
    ''' <summary>
    ''' Anything that is not a ListObj raises NotSupportedException naming both this type and the
    ''' rejected one.
    ''' </summary>
    Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
        If Not TypeOf (renleRo) Is ValleRo.RenleRo.ListObj Then
            Throw New NotSupportedException(Me.GetType.ToString & _
                " can't handle objects of type" & renleRo.GetType.ToString)
        End If
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Reads the current object as a CalibratorModel; StoreChanges replaces it after each save.
    ''' </summary>
    Public ReadOnly Property CalibModelObj() As ValleRo.RenleRo.CalibratorModel
        Get
            Return CType(_bxBaseObj, ValleRo.RenleRo.CalibratorModel)
        End Get
    End Property

    ''' <summary>
    ''' Edit, add and delete share one permission code, so a user gets all three or none.
    ''' </summary>
    Public Overrides Function EditAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
    End Function
    Public Overrides Function AddAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
    End Function
    Public Overrides Function DeleteAllowed() As Boolean
        Return _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
    End Function
#End Region

#Region " Business Functions: Query, Validate, and Delete"
    ''' <summary>
    ''' ADD_NEW builds an unsaved row with defaults; READ and EDIT fill the dataset by the current
    ''' object's code; any other state throws.
    ''' </summary>
    Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)
        If currentState = DataFormBase.States.ADD_NEW Then
            Dim manufcode As Integer
            ' Uses the code of the manufacturer preset through the Manufacturer property,
            ' otherwise falls back to code 1.
            If Not _Manufacturer Is Nothing Then
                manufcode = _Manufacturer.DbCode
            Else
                manufcode = 1
            End If
            Dim drTemp As FensaVik.dsCalibModel.CALMODELRow = _
                dalCalibModel.DsCalibModel1.CALMODEL.NewCALMODELRow
            ' Fixed starting values for the new row before the UI supplies the rest.
            drTemp.CALRID = -1
            drTemp.REMOVED = 0
            drTemp.MANUFCODE = manufcode
            dalCalibModel.DsCalibModel1.CALMODEL.AddCALMODELRow(drTemp)
        ElseIf currentState = DataFormBase.States.READ Or currentState = DataFormBase.States.EDIT Then
            With dalCalibModel.daCalibModel
                ' READ and EDIT need CalibModelObj to be set; its DbCode selects the row.
                .SelectCommand.Parameters("CODE").Value = CalibModelObj.DbCode
                .Fill(dalCalibModel.DsCalibModel1, "CALMODEL")
            End With
        Else
            Throw New NotSupportedException()
        End If
    End Sub

    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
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
        Dim strModel As String = dataFromUI("CALMODEL")("MODEL").ToString
        ' DBNull.ToString yields an empty string, so a missing model name fails here just like a
        ' blank one.
        If strModel = "" Then
            Throw New BxInvalidDataException("CALMODEL", "MODEL", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
        End If
        ' The manufacturer counts as missing only when the column holds DBNull.
        If dataFromUI("CALMODEL")("MANUFCODE") Is System.DBNull.Value Then
            Throw New BxInvalidDataException("CALMODEL", "MANUFCODE", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
        End If

    End Sub

    ''' <summary>
    ''' Copies the UI values into the dataset and saves them. For new records it reloads the row
    ''' with its generated key, so the rebuilt object carries stored values.
    ''' </summary>
    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
        Try
            dataFromUI("CALMODEL").UpdateToDataset(dalCalibModel.DsCalibModel1)
            ' call the DAL for saving them
            Try
                dalCalibModel.daCalibModel.Update(dalCalibModel.DsCalibModel1)
                If currentState = DataFormBase.States.ADD_NEW Then
                    ' The database assigns CODE. It is read on the same connection and transaction
                    ' as the update. The dataset is then cleared and refilled with only that row,
                    ' so CALMODEL(0) below is the stored record.
                    Dim code As Integer = ValleRo.Helpers.GetCodeForLastAddedRecord("CALMODEL", "CODE", _
                        _session.DbConnection, _session.DbTransaction)
                    dalCalibModel.DsCalibModel1.Clear()
                    dalCalibModel.daCalibModel.SelectCommand.Parameters("CODE").Value = code
                    dalCalibModel.daCalibModel.Fill(dalCalibModel.DsCalibModel1, "CALMODEL")
                End If
            Catch ex As Exception
                Throw ex
            End Try
            ' Built from the first row in both add and edit, so name and code reflect the state
            ' after saving.
            _bxBaseObj = New ValleRo.RenleRo.CalibratorModel(dalCalibModel.DsCalibModel1.CALMODEL(0).MODEL, _
                dalCalibModel.DsCalibModel1.CALMODEL(0).CODE)


            If currentState = DataFormBase.States.ADD_NEW Then
                ' Only the model-manufacturer lists are signalled, and only on add; edits signal
                ' none.
                For Each listobj As CalModelManufList In _session.GetObjList(GetType(CalModelManufList))
                    listobj.SignalUpdate()
                Next
                ' GetObjectKeyFieldValue reads the object assigned above, so this audit call must
                ' stay after that assignment.
                If Me.Session.AppSettings.AuditTrail.Enabled Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.CalibModelObj), Me.GetObjectKeyFieldValue, _
                            Me.Session.User.DbCode, "", _
                            Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
                End If
            Else
            End If
        Catch ex As System.Data.OleDb.OleDbException
            Throw ex
        End Try
    End Sub

#End Region

#Region " List definitions "
    ''' <summary>
    ''' Manufacturer preset by the caller; only read when ExecuteQuery creates a new row.
    ''' </summary>
    Private _Manufacturer As ValleRo.RenleRo.Manufacturer
    Private _ManufacturerList As ManufacturerList
    Public Property Manufacturer() As ValleRo.RenleRo.Manufacturer
        Get
            Return _Manufacturer
        End Get
        Set(ByVal Value As ValleRo.RenleRo.Manufacturer)
            _Manufacturer = Value
        End Set
    End Property
    Public ReadOnly Property ManufacturerList() As ManufacturerList
        Get
            Return _ManufacturerList
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Key text for audit entries, derived from the current model object.
    ''' </summary>
    Public Overrides Function GetObjectKeyFieldValue() As String
        Return Me.Session.DbhCalibrator.ObjectKeyFieldValue(Me.CalibModelObj, Me._session)
    End Function

#Region " Delete "
    ''' <summary>
    ''' Does nothing when no model is loaded. The audit entry is written before the delete.
    ''' Afterwards, open manufacturer and model tree views and calibrator model lists are told
    ''' to refresh.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If Not Me.CalibModelObj Is Nothing Then

            If Me.Session.AppSettings.AuditTrail.Enabled Then
                ' The audit key here is the object's ToString, not GetObjectKeyFieldValue as in
                ' the other audit calls.
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.CalibModelObj), Me.CalibModelObj.ToString, _
                    Me.Session.User.DbCode, "", _
                    Me.Session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", "", "", "", False, 0, False)
            End If

            dalCalibModel.DeleteCalibratorModel(Me.CalibModelObj, Me._session)
            For Each listobj As ManufModelTreeView In _session.GetObjList(GetType(ManufModelTreeView))
                listobj.SignalUpdate()
            Next
            For Each listobj As CalModelManufList In _session.GetObjList(GetType(CalModelManufList))
                listobj.SignalUpdate()
            Next
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The answer comes from the data access object's ModelInCalibrator, called with a fixed True
    ''' as its first argument.
    ''' </summary>
    Public Function ModelInCalibrator(ByVal CalibModelObj As ValleRo.RenleRo.CalibratorModel) As Boolean
        Return dalCalibModel.ModelInCalibrator(True, CalibModelObj, _session)
    End Function

    Public Function IsRecommendedCalibratorModel(ByVal CalibModelObj As ValleRo.RenleRo.CalibratorModel) As Boolean
        Return dalCalibModel.GetIfRecommendedCalibrator(CalibModelObj, _session)
    End Function

    ''' <summary>
    ''' The "MODEL" and "DESCRIPTION" strings are passed unchanged to the session helper along with
    ''' the current model.
    ''' </summary>
    Public Function GetCompatibleCalibratorModuleModels() As ValleRo.RenleRo.CalModuleModel()
        Return _session.DbhCalibrator.GetCompatibleCalibModuleModel("MODEL", "DESCRIPTION", Me.CalibModelObj)
    End Function

    Public Function GetAllCalibratorModuleModels() As ValleRo.RenleRo.CalModuleModel()
        Return _session.DbhCalibrator.GetAllCalibModuleModel()
    End Function

    ''' <summary>
    ''' Replaces the whole link set: it reads the old links, deletes them all, then inserts one link
    ''' per array entry. The audit compares old and new with Equals: a new entry without an old
    ''' match logs an addition, and an old entry without a new match logs a removal. Example: old
    ''' {A,B} and new {B,C} log "add C" and "remove A"; B logs nothing.
    ''' </summary>
    Public Sub SaveModuleModelToCalibModel(ByVal CalibModuleModelObjArr As ValleRo.RenleRo.CalModuleModel())
        ' Must be read before ClearCalibModelToModuleModel, or the audit comparison would find no
        ' old links.
        Dim oldModuleModels As ValleRo.RenleRo.CalModuleModel() = Me.GetCompatibleCalibratorModuleModels
        dalCalibModel.ClearCalibModelToModuleModel(Me.CalibModelObj, _session)
        Dim found As Boolean
        For Each CalibModuleModelObj As ValleRo.RenleRo.CalModuleModel In CalibModuleModelObjArr
            dalCalibModel.AddCalibModelToModuleModel(CalibModuleModelObj, Me.CalibModelObj, _session)
        Next
        If Me.Session.AppSettings.AuditTrail.Enabled Then
            For Each CalibModuleModelObj As ValleRo.RenleRo.CalModuleModel In CalibModuleModelObjArr
                found = False
                ' Nothing means there were no earlier links, so every new entry counts as added.
                If Not oldModuleModels Is Nothing Then
                    For Each oldObj As ValleRo.RenleRo.CalModuleModel In oldModuleModels
                        If CalibModuleModelObj.Equals(oldObj) Then
                            found = True
                            Exit For
                        End If
                    Next
                End If
                If Not found Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.CalibModelObj), Me.GetObjectKeyFieldValue, _
                                Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", _
                                "", Me.Session.UIText.GetuniversalText("ADD_COMP_MODULE_MODEL", "Add Compatible Module Model"), "", _
                                CalibModuleModelObj.ToString, False, 0, False)
                End If
            Next
            ' With an empty new array, every old entry is logged as removed.
            If Not oldModuleModels Is Nothing Then
                For Each oldObj As ValleRo.RenleRo.CalModuleModel In oldModuleModels
                    found = False
                    For Each CalibModuleModelObj As ValleRo.RenleRo.CalModuleModel In CalibModuleModelObjArr
                        If oldObj.Equals(CalibModuleModelObj) Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then
                        _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.CalibModelObj), Me.GetObjectKeyFieldValue, _
                                        Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", _
                                        "", Me.Session.UIText.GetuniversalText("REMOVE_COMP_MODULE_MODEL", "Remove Compatible Module Model"), "", _
                                        oldObj.ToString, False, 0, False)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a single link without clearing the existing ones, and logs it as an addition when
    ''' auditing is on.
    ''' </summary>
    Public Sub AddCalibModelToModuleModel(ByVal CalibModuleModelObj As ValleRo.RenleRo.CalModuleModel)
        dalCalibModel.AddCalibModelToModuleModel(CalibModuleModelObj, Me.CalibModelObj, _session)
        If Me.Session.AppSettings.AuditTrail.Enabled Then
            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.CalibModelObj), Me.GetObjectKeyFieldValue, _
                            Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", _
                            "", Me.Session.UIText.GetuniversalText("ADD_COMP_MODULE_MODEL", "Add Compatible Module Model"), "", _
                            CalibModuleModelObj.ToString, False, 0, False)

        End If
    End Sub

    ''' <summary>
    ''' Both methods return False for any model; the argument is not read.
    ''' </summary>
    Public Function IsBatchCommunication(ByVal CalibModelObj As ValleRo.RenleRo.CalibratorModel) As Boolean
        Return False
    End Function
    Public Function IsOnlineCommunication(ByVal CalibModelObj As ValleRo.RenleRo.CalibratorModel) As Boolean
        Return False
    End Function
End Class
End Namespace
