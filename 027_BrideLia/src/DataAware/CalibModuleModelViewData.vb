' Edits one calibrator module model record: it keeps a single MODULEMODEL row in a typed dataset
' owned by the data-access object, and keeps the matching business object in step with that row.
' ExecuteQuery either seeds a default row or fills the row by code. ValidateChanges checks the UI
' data. StoreChanges copies the UI data into the dataset, writes it, reloads the row after an
' insert, rebuilds the business object from the row and signals other open lists. The Session
' setter forwards the session to the manufacturer and module-type lists, and permission checks
' read the session, so it must be set before they are used. A second set of methods manages which
' calibrator models are compatible with the module model, and writes audit-trail entries when
' auditing is enabled.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports ValleRo

Namespace DataAware

	Public NotInheritable Class CalibModuleModelViewData
		Inherits DataFormBase
        Implements ValleRo.IDeletable

#Region "Proprietes et variables"
        ''' <summary>
        ''' Only read when a new row is seeded. When it is set, its DbCode becomes the new row's
        ''' manufacturer; otherwise the code 1 is used.
        ''' </summary>
        Dim _Manufacturer As RenleRo.Manufacturer
        ''' <summary>
        ''' Lookup list for the manufacturer choice. It receives the form's session through the
        ''' Session setter and is disposed with the form.
        ''' </summary>
        Dim _ManufacturerList As ManufacturerList
        Dim _ModuleTypeList As GeneralListBuilder
#End Region

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <summary>
        ''' The base is built without a session, and the session is then assigned through the
        ''' overridden property. The lists must already exist at that point, because the setter
        ''' forwards the session to them.
        ''' </summary>
        Public Sub New(ByVal session As DataAwareSession)
            MyBase.New(Nothing)
            dalCalibModuleModel = New FensaVik.dalCalibModuleModel
            _ManufacturerList = New ManufacturerList
            _ModuleTypeList = New GeneralListBuilder("MODULETYPE", "VALUE", "CODE")
            Me.Session = session
        End Sub

        ''' <summary>
        ''' The DAL and both lookup lists are released only on an explicit dispose; the base cleanup
        ''' runs in both cases.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                dalCalibModuleModel.Dispose()
                Me._ManufacturerList.Dispose()
                Me._ModuleTypeList.Dispose()
            End If

            MyBase.Dispose(disposing)
        End Sub

        <System.ComponentModel.Browsable(False)>
        Public Overrides Property Session() As DataAwareSession
            Get
                Return MyBase.Session
            End Get
            Set(value As DataAwareSession)
                ' The same session is forwarded to both lists. AddNewAllowed is only recomputed
                ' when the session is not Nothing, so clearing the session leaves the previous
                ' flag on the manufacturer list.
                MyBase.Session = value
                Me._ManufacturerList.Session = MyBase.Session
                Me._ModuleTypeList.Session = MyBase.Session
                If MyBase.Session IsNot Nothing Then
                    ' Users who may edit module models may also add manufacturers from the list;
                    ' this reads _session after the base setter has run.
                    Me._ManufacturerList.AddNewAllowed = _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
                End If
            End Set
        End Property


#Region "Data Access implementation."
        'Une instance de DAL.
        Friend Property dalCalibModuleModel As FensaVik.dalCalibModuleModel
            Get
                ' The DAL lives in the base class's _dal field so base code can use it. The cast
                ' throws if _dal holds any other DAL type.
                Return DirectCast(Me._dal, FensaVik.dalCalibModuleModel)
            End Get
            Set(value As FensaVik.dalCalibModuleModel)
                Me._dal = value
            End Set
        End Property

        Protected Overrides Function GetDataSet() As DataSet
            ' Every query and update in this class goes through this one typed dataset, so this is
            ' the dataset the base class works on.
            Return dalCalibModuleModel.DsCalibModuleModel1
        End Function

        ' Vérifie quel type d'objet métier peut être manipulé par Me.
        Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
            ' Only RenleRo.ListObj instances are accepted; any other business object type raises
            ' NotSupportedException.
            If Not TypeOf renleRo Is RenleRo.ListObj Then
                Throw New NotSupportedException(Me.GetType.ToString & " can't handle objects of type" & renleRo.GetType.ToString)
            End If
        End Sub

        'Retourne l'objet métier identifié par le code de l'élément sélectionné.
        Public ReadOnly Property CalibModuleModelObj() As ValleRo.RenleRo.CalModuleModel
            Get
                ' Nothing until a business object is assigned or StoreChanges rebuilds it. READ,
                ' EDIT, delete and the compatibility methods all key off it.
                Return DirectCast(_bxBaseObj, RenleRo.CalModuleModel)
            End Get
        End Property

        Public Overrides Function EditAllowed() As Boolean
            ' Edit, add and delete all depend on the same action code. All three read _session, so
            ' a session must be set first.
            Return _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
        End Function


        Public Overrides Function AddAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
        End Function

        Public Overrides Function DeleteAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT)
        End Function

        'Initialise la requête pour chercher un nouvel objet RenleRo.
        Protected Overrides Sub ExecuteQuery(ByVal currentState As States)
            ' Only ADD_NEW, READ and EDIT are handled; any other state throws.
            If currentState = States.ADD_NEW Then

                Dim addManufCode As Integer
                If _Manufacturer IsNot Nothing Then
                    addManufCode = _Manufacturer.DbCode
                Else
                    addManufCode = 1
                End If
                ' The new row starts from fixed defaults: empty description, EXTERNALMODULE and
                ' REMOVED at 0, type code 256, and the manufacturer chosen above.
                Dim MODULEMODELRow As FensaVik.dsCalibModuleModel.MODULEMODELRow = dalCalibModuleModel.DsCalibModuleModel1.MODULEMODEL.NewMODULEMODELRow

                MODULEMODELRow.DESCRIPTION = ""
                MODULEMODELRow.EXTERNALMODULE = 0
                MODULEMODELRow.REMOVED = 0
                MODULEMODELRow.MANUFCODE = addManufCode
                MODULEMODELRow.TYPECODE = 256
                dalCalibModuleModel.DsCalibModuleModel1.MODULEMODEL.AddMODULEMODELRow(MODULEMODELRow)
            ElseIf currentState = States.READ Or currentState = States.EDIT Then
                With dalCalibModuleModel.daCalibModuleModel
                    ' The select is parameterised by the business object's DbCode, so
                    ' CalibModuleModelObj must not be Nothing in READ or EDIT. Fill loads the
                    ' result into the MODULEMODEL table.
                    .SelectCommand.Parameters("CODE").Value = CalibModuleModelObj.DbCode
                    .Fill(dalCalibModuleModel.DsCalibModuleModel1, "MODULEMODEL") 'fill with data source
                End With

            Else
                Throw New NotSupportedException
            End If

        End Sub

        'Vérifie la validité des données. Si erreur, throw BxInvalidDataException.
        Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
            ' DBNull.ToString gives an empty string, so a null MODEL fails here just as a blank
            ' one does. Checks run in order and throw on the first failure, so only one field is
            ' reported at a time.
            If dataFromUI("MODULEMODEL")("MODEL").ToString = "" Then
                Throw New BxInvalidDataException("MODULEMODEL", "MODEL", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
            End If

            ' Unlike MODEL and TYPECODE, MANUFCODE is only rejected when it is DBNull.
            If dataFromUI("MODULEMODEL")("MANUFCODE") Is DBNull.Value Then
                Throw New BxInvalidDataException("MODULEMODEL", "MANUFCODE", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
            End If

            If dataFromUI("MODULEMODEL")("TYPECODE").ToString = "" Then
                Throw New BxInvalidDataException("MODULEMODEL", "TYPECODE", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
            End If
        End Sub


        'Sauvegarde des données DataSet vers la base de données.
        Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
            Try
                ' The flag is True for an add. In EDIT it is True when the stored EXTERNALMODULE
                ' is nonzero. It is captured before the UI data is copied in, so it reflects the
                ' value read from the database.
                Dim wasInternal As Boolean = True
                If currentState = States.EDIT Then
                    wasInternal = Not dalCalibModuleModel.DsCalibModuleModel1.MODULEMODEL(0).EXTERNALMODULE = 0
                End If

                ' The UI values must reach the dataset before the adapter Update, or the old row
                ' would be written.
                dataFromUI("MODULEMODEL").UpdateToDataset(dalCalibModuleModel.DsCalibModuleModel1)

                Try
                    dalCalibModuleModel.daCalibModuleModel.Update(dalCalibModuleModel.DsCalibModuleModel1)
                    If currentState = States.ADD_NEW Then
                        ' After an insert, the new CODE is looked up on the session's connection
                        ' and transaction. The dataset is then cleared and refilled by that code,
                        ' so row 0 holds the stored record that the lines below read.
                        Dim lastCode As Integer = Helpers.GetCodeForLastAddedRecord("MODULEMODEL", "CODE", _session.DbConnection, _session.DbTransaction)
                        dalCalibModuleModel.DsCalibModuleModel1.Clear()
                        dalCalibModuleModel.daCalibModuleModel.SelectCommand.Parameters("CODE").Value = lastCode
                        dalCalibModuleModel.daCalibModuleModel.Fill(dalCalibModuleModel.DsCalibModuleModel1, "MODULEMODEL")
                    Else
                        ' The change hook fires only when EXTERNALMODULE goes from 0 to 1 during
                        ' an edit. For example, stored 0 and saved 1 calls it with the row's CODE;
                        ' stored 1, or saved 0, skips it.
                        If Not wasInternal Then
                            If dalCalibModuleModel.DsCalibModuleModel1.MODULEMODEL(0).EXTERNALMODULE = 1 Then
                                _session.DbhCalibrator.UpdateCalModuleModelChange(dalCalibModuleModel.DsCalibModuleModel1.MODULEMODEL(0).CODE)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

                ' The business object is rebuilt from the saved MODEL and CODE, so
                ' CalibModuleModelObj and GetObjectKeyFieldValue describe the record just written.
                _bxBaseObj = New RenleRo.CalModuleModel(dalCalibModuleModel.DsCalibModuleModel1.MODULEMODEL(0).MODEL, dalCalibModuleModel.DsCalibModuleModel1.MODULEMODEL(0).CODE)

                If currentState = States.ADD_NEW Then
                    Dim OMClist As CalModuleModelList
                    ' Only an insert notifies each CalModuleModelList registered on the session;
                    ' edits do not signal.
                    For Each OMClist In _session.GetObjList(GetType(CalModuleModelList))
                        OMClist.SignalUpdate()
                    Next
                    If Session.AppSettings.AuditTrail.Enabled Then
                        ' This runs after the business object has been rebuilt, so the audit key
                        ' refers to the new record.
                        _session.DbhAuditTrail.ProcessAuditTrailLog(_session.DbhAuditTrail.GetFriendlyObjectName(CalibModuleModelObj), Me.GetObjectKeyFieldValue, _session.User.DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "")
                    End If
                End If

            Catch ex As OleDbException
                Throw ex
            End Try

        End Sub
#End Region

        ''' <summary>
        ''' Set this before an ADD_NEW query to choose the manufacturer of the new row.
        ''' </summary>
        Public Property Manufacturer() As ValleRo.RenleRo.Manufacturer
            Get
                Return _Manufacturer
            End Get
            Set(value As ValleRo.RenleRo.Manufacturer)
                _Manufacturer = value
            End Set
        End Property

        Public ReadOnly Property ManufacturerList() As ManufacturerList
            Get
                Return _ManufacturerList
            End Get
        End Property

        Public ReadOnly Property ModuleTypeList() As GeneralListBuilder
            Get
                Return _ModuleTypeList
            End Get
        End Property

        Public Overrides Function GetObjectKeyFieldValue() As String
            ' The key text comes from DbhCalibrator for the current business object. It is used as
            ' the record key in audit entries.
            Return Session.DbhCalibrator.ObjectKeyFieldValue(CalibModuleModelObj, _session)
        End Function

        ''' <summary>
        ''' Does nothing when no business object is loaded. The audit entry uses the object's
        ''' ToString as its key and is written before the delete call.
        ''' </summary>
        Public Sub Delete() Implements ValleRo.IDeletable.Delete

            If CalibModuleModelObj IsNot Nothing Then
                If Session.AppSettings.AuditTrail.Enabled Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(_session.DbhAuditTrail.GetFriendlyObjectName(CalibModuleModelObj), CalibModuleModelObj.ToString(), _session.User.DbCode, "", _session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", "", "", "")
                End If

                FensaVik.DbhCalibrator.DeleteModuleModel(CalibModuleModelObj, _session)

                ' After a delete, both the manufacturer/model tree views and the module model
                ' lists registered on the session are told to refresh.
                Dim OMClist As ManufModelTreeView
                For Each OMClist In _session.GetObjList(GetType(ManufModelTreeView))
                    OMClist.SignalUpdate()
                Next
                For Each list As CalModuleModelList In _session.GetObjList(GetType(CalModuleModelList))
                    list.SignalUpdate()
                Next

            End If
        End Sub

        Public Function ModelInModule(ByVal CalibModuleModelObj As ValleRo.RenleRo.CalModuleModel) As Boolean
            ' The check runs on the object passed in, not on the form's own CalibModuleModelObj;
            ' the parameter hides the property of the same name.
            Return FensaVik.DbhCalibrator.ModelInModule(True, CalibModuleModelObj, _session)
        End Function

        Public Function GetCompatibleCalibratorModels() As ValleRo.RenleRo.CalibratorModel()
            ' Lists the calibrator models currently linked to the loaded module model.
            Return _session.DbhCalibrator.GetCompatibleCalibratorModel(CalibModuleModelObj)
        End Function

        Public Function GetAllCalibratorModels() As ValleRo.RenleRo.CalibratorModel()
            'Get all calibrator models
            Return _session.DbhCalibrator.GetCalibratorModelList
        End Function

        ''' <summary>
        ''' Replaces the whole compatibility set: all existing links are cleared, then one link is
        ''' added for each given model. CalibratorModelObjArr must not be Nothing, because it is
        ''' enumerated directly.
        ''' </summary>
        Public Sub SaveCalibModelToModuleModel(ByVal CalibratorModelObjArr As ValleRo.RenleRo.CalibratorModel())
            ' The old set is captured before clearing; the audit comparison below depends on this
            ' snapshot.
            Dim OldCalibratorModelObjArr As ValleRo.RenleRo.CalibratorModel() = GetCompatibleCalibratorModels()
            FensaVik.DbhCalibrator.ClearCalibModelToModuleModel(CalibModuleModelObj, _session)
            For Each CalibratorModelObj As ValleRo.RenleRo.CalibratorModel In CalibratorModelObjArr
                FensaVik.DbhCalibrator.AddCalibModelToModuleModel(CalibModuleModelObj, CalibratorModelObj, _session)
            Next
            'process audit trail log
            If Session.AppSettings.AuditTrail.Enabled Then

                Dim existFlag As Boolean
                ' Audit entries are a two-way difference based on Equals. For example, old {A, B}
                ' and new {B, C} log "Add" for C and "Remove" for A, while B is not logged. A
                ' Nothing old set counts as empty.
                For Each CalibratorModelObj As ValleRo.RenleRo.CalibratorModel In CalibratorModelObjArr
                    existFlag = False
                    If OldCalibratorModelObjArr IsNot Nothing Then
                        For Each OldcalibratorModelObj As ValleRo.RenleRo.CalibratorModel In OldCalibratorModelObjArr
                            If CalibratorModelObj.Equals(OldcalibratorModelObj) Then
                                existFlag = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not existFlag Then
                        'log if the calibrator model is newly added
                        _session.DbhAuditTrail.ProcessAuditTrailLog(
                _session.DbhAuditTrail.GetFriendlyObjectName(CalibModuleModelObj),
                                                                                            Me.GetObjectKeyFieldValue, _session.User.DbCode,
                                                                                            "",
                                                                                            _session.UIText.GetuniversalText("MODIFIED", "Modified"),
                                                                                            "",
                                                                                            "",
                                                                                            _session.UIText.GetuniversalText("ADD_COMP_CALIBRATOR", "Add Compatible Calibrator"), "", CalibratorModelObj.ToString)
                    End If
                Next
                ' Second pass: each previously linked model that is absent from the new array is
                ' logged as removed.
                If OldCalibratorModelObjArr IsNot Nothing Then
                    For Each OldcalibratorModelObj As ValleRo.RenleRo.CalibratorModel In OldCalibratorModelObjArr
                        existFlag = False
                        For Each CalibratorModelObj As ValleRo.RenleRo.CalibratorModel In CalibratorModelObjArr
                            If OldcalibratorModelObj.Equals(CalibratorModelObj) Then
                                existFlag = True
                                Exit For
                            End If
                        Next
                        If Not existFlag Then
                            'log if the calibrator model is removed
                            _session.DbhAuditTrail.ProcessAuditTrailLog(
                    _session.DbhAuditTrail.GetFriendlyObjectName(CalibModuleModelObj),
                                                                                                Me.GetObjectKeyFieldValue, _session.User.DbCode,
                                                                                                "",
                                                                                                _session.UIText.GetuniversalText("MODIFIED", "Modified"),
                                                                                                "",
                                                                                                "",
                                                                                                _session.UIText.GetuniversalText("REMOVE_COMP_CALIBRATOR", "Remove Compatible Calibrator"), "", OldcalibratorModelObj.ToString)
                        End If
                    Next
                End If
            End If

        End Sub

        Public Sub AddCalibModelToModuleModel(ByVal CalModelObj As ValleRo.RenleRo.CalibratorModel)
            ' Adds a single link without checking the existing set, and logs it as an added
            ' compatible calibrator whenever auditing is enabled.
            FensaVik.DbhCalibrator.AddCalibModelToModuleModel(CalibModuleModelObj, CalModelObj, _session)
            'log if the calibrator model is newly added
            If Session.AppSettings.AuditTrail.Enabled Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(
                    _session.DbhAuditTrail.GetFriendlyObjectName(CalibModuleModelObj),
                                                                                                Me.GetObjectKeyFieldValue, _session.User.DbCode,
                                                                                                "",
                                                                                                _session.UIText.GetuniversalText("MODIFIED", "Modified"),
                                                                                                "",
                                                                                                "",
                                                                                                _session.UIText.GetuniversalText("ADD_COMP_CALIBRATOR", "Add Compatible Calibrator"), "", CalModelObj.ToString)
            End If
        End Sub

    End Class
End Namespace
