' Supplies the manufacturer and model data for the UI: list sources, a manufacturer/model tree,
' and form data objects that load, validate, store and delete single records. Lists and the tree
' read through the session's Dbh helpers. On Oracle they use the plain overloads or the session's
' own connection. Otherwise they mostly open a separate connection with a read-uncommitted
' transaction and close it in a Finally block. The form objects follow one cycle: ExecuteQuery
' fills or adds a row, ValidateChanges checks the UI data, and StoreChanges writes it and rebuilds
' the current object from row 0. After adds and deletes they fetch related lists and trees with
' session.GetObjList and call SignalUpdate on each, so other open views reload.
Option Strict On

Imports ValleRo.RenleRo
Imports ValleRo
Imports FensaVik


Namespace DataAware


#Region " General list "

''' <summary>
''' Generic list source over any table: one column gives the display text, another the code, and a
''' filter string plus two flags are handed unchanged to GeneralListCalls.GetUniversalList.
''' </summary>
Public Class GeneralListBuilder
  Inherits ListBase

  ''' <summary>
  ''' Defaults to True, unlike the other list classes here, whose add flag starts as False.
  ''' </summary>
  Private _addNewAllowed As Boolean = True
  Private _IncludeOnlyIsNewest As Boolean = False
  Private _ExcludeRemoved As Boolean = True
  ''' <summary>
  ''' The empty string only survives the parameterless constructor; every other constructor chains
  ''' to the six-argument one and overwrites it, and the shorter ones pass Nothing.
  ''' </summary>
  Private _Filter As String = ""
  Private _Table As String
  Private _TextField As String
  Private _DbCodeField As String

  ''' <summary>
  ''' Leaves table and field names as Nothing, so BxTable, BxTextField and EllaLinCodeField must be
  ''' set before GetObjects or AddNewObject is called.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Example: New("PCONNECT", "VALUE", "CODE") ends with includeOnlyIsNewest False, excludeRemoved
  ''' True and Filter Nothing.
  ''' </summary>
  Public Sub New(ByVal table As String, ByVal textField As String, ByVal dbCodeField As String)
    Me.New(table, textField, dbCodeField, False, True)
  End Sub

  Public Sub New(ByVal table As String, ByVal textField As String, ByVal dbCodeField As String, _
                 ByVal includeOnlyIsNewest As Boolean, ByVal excludeRemoved As Boolean)
    Me.New(table, textField, dbCodeField, DirectCast(Nothing, String), includeOnlyIsNewest, excludeRemoved)
  End Sub

  Public Sub New(ByVal table As String, ByVal textField As String, ByVal dbCodeField As String, ByVal sFilter As String, _
                 ByVal includeOnlyIsNewest As Boolean, ByVal excludeRemoved As Boolean)
    Me._Table = table
    Me._TextField = textField
    Me._DbCodeField = dbCodeField
    Me._IncludeOnlyIsNewest = includeOnlyIsNewest
    Me._ExcludeRemoved = excludeRemoved
    Me._Filter = sFilter
  End Sub

  ''' <summary>
  ''' Runs the base GetObjects first, then refuses to work without a session, then forwards every
  ''' setting to the shared universal-list query.
  ''' </summary>
  Public Overrides Function GetObjects() As Base()
    MyBase.GetObjects()

    If Me._session Is Nothing Then
      ' The table name goes into the message so a missing session can be traced to the list that
      ' needed it.
      Throw New NotSupportedException("Warning: no session object passed to GeneralListBuilder when getting table " & Me._Table)
    End If

    Return GeneralListCalls.GetUniversalList(Me._Table, Me._TextField, Me._DbCodeField, Me._IncludeOnlyIsNewest, Me._ExcludeRemoved, Me._Filter, Me._session)
  End Function

  ''' <summary>
  ''' Inserts only when IfInSelectedTable reports the text absent. When the check finds it, nothing
  ''' at all happens: no insert, no audit entry and no refresh of other lists.
  ''' </summary>
  Public Overrides Sub AddNewObject(ByVal sText As Object)
    If Not FensaVik.DbhGeneral.IfInSelectedTable(CStr(sText), 0, "CODE", Me._Table, Me._TextField, "=", "REMOVED", "=", Me._session) Then
      ' Passes the ExcludeRemoved property rather than the field; both return the same value.
      GeneralListCalls.AddRecordToUniversalList(CStr(sText), Me._Table, Me._TextField, Me._DbCodeField, Me.ExcludeRemoved, Me._session)
      ' The audit entry records the friendly table name, the new text, the current user's DbCode
      ' and the localized "Created" action.
      If Me.Session.AppSettings.AuditTrail.Enabled Then
        Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me._Table), _
        sText.ToString(), DirectCast(Me.Session.User, ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), _
        "", "", "", "", "", False, 0, False)
      End If

      Dim list As GeneralListBuilder
      ' Walks every GeneralListBuilder registered in the session, this one included, and signals
      ' those bound to the same table, so each control showing that table reloads and shows the
      ' new entry.
      For Each list In Me._session.GetObjList(GetType(GeneralListBuilder))
        If list.BxTable = Me.BxTable Then
          list.SignalUpdate()
        End If
      Next
    End If
  End Sub

  Public Property IncludeOnlyIsNewest() As Boolean
    Get
      Return Me._IncludeOnlyIsNewest
    End Get
    Set(ByVal Value As Boolean)
      Me._IncludeOnlyIsNewest = Value
    End Set
  End Property

  Public Property ExcludeRemoved() As Boolean
    Get
      Return Me._ExcludeRemoved
    End Get
    Set(ByVal Value As Boolean)
      Me._ExcludeRemoved = Value
    End Set
  End Property

  Public Property Filter() As String
    Get
      Return Me._Filter
    End Get
    Set(ByVal Value As String)
      Me._Filter = Value
    End Set
  End Property

  <System.ComponentModel.Description("The database table containing the field to build list from.")> _
  Public Property BxTable() As String
    Get
      Return Me._Table
    End Get
    Set(ByVal Value As String)
      Me._Table = Value
    End Set
  End Property

  <System.ComponentModel.Description("The field containing the text to show in list.")> _
  Public Property BxTextField() As String
    Get
      Return Me._TextField
    End Get
    Set(ByVal Value As String)
      Me._TextField = Value
    End Set
  End Property

  <System.ComponentModel.Description("The field containing the unique id for the list record.")> _
  Public Property EllaLinCodeField() As String
    Get
      Return Me._DbCodeField
    End Get
    Set(ByVal Value As String)
      Me._DbCodeField = Value
    End Set
  End Property

  ''' <summary>
  ''' Friend setter, so an owning form object such as ModelViewData can grant or deny adding from
  ''' the user's permissions.
  ''' </summary>
  Friend Property AddNewAllowed() As Boolean
    Get
      Return Me._addNewAllowed
    End Get
    Set(ByVal Value As Boolean)
      Me._addNewAllowed = Value
    End Set
  End Property

  Public Overrides Function IsAddNewAllowed() As Boolean
    Return Me._addNewAllowed
  End Function

End Class

#End Region

#Region " History trend "

''' <summary>
''' Read-only form object for history trend data. It has no dataset and its query, validate and
''' store steps do nothing. Callers read data through GetHistoryData, keyed by the function code of
''' FuncObj.
''' </summary>
Public NotInheritable Class HistoryTrendData
  Inherits DataFormBase

  Public Sub New(ByVal session As DataAwareSession)
    MyBase.New(session)
  End Sub

  Public Sub New()
    Me.New(DirectCast(Nothing, DataAwareSession))
  End Sub

  Protected Overrides Function GetDataSet() As System.Data.DataSet
    Return Nothing
  End Function

  ''' <summary>
  ''' Empty, so any object type is accepted here.
  ''' </summary>
  Protected Overrides Sub TypeSupported(ByVal renleRo As Base)
  End Sub

  <System.ComponentModel.Browsable(False)> _
  Public Property FuncObj() As FuncBase
    Get
      ' Stored in the shared base-object field; the DirectCast throws InvalidCastException if that
      ' field holds something other than a FuncBase.
      Return DirectCast(Me._bxBaseObj, FuncBase)
    End Get
    Set(ByVal Value As FuncBase)
      Me._bxBaseObj = Value
    End Set
  End Property

  Protected Overrides Sub ExecuteQuery(ByVal currentState As States)
  End Sub

  Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
  End Sub

  Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
  End Sub

  ''' <summary>
  ''' Requires FuncObj to be set, since its FuncCode is the only key passed to InstrumentServices.
  ''' </summary>
  Public Function GetHistoryData() As ArrayList
    Return Me._session.InstrumentServices.GetHistoryTrendData(Me.FuncObj.FuncCode)
  End Function

  ''' <summary>
  ''' Edit, delete and add are all refused, which keeps this form view-only.
  ''' </summary>
  Public Overrides Function EditAllowed() As Boolean
    Return False
  End Function

  Public Overrides Function DeleteAllowed() As Boolean
    Return False
  End Function

  Public Overrides Function AddAllowed() As Boolean
    Return False
  End Function

End Class

#End Region

#Region " Tree views "

''' <summary>
''' Two-level tree: with no parent it returns manufacturers, and for a manufacturer (a ListObj) it
''' returns model nodes chosen by State.
''' </summary>
Public Class ManufModelTreeView
  Inherits TreeViewBase

  ''' <summary>
  ''' Defaults to showing both device models and calibrator/module models under each manufacturer.
  ''' </summary>
  Private _state As States = States.DEV_CAL_MOD

  Public Enum States
    DEV = 0
    CAL_MOD = 1
    DEV_CAL_MOD = 2
  End Enum

  Public Property State As States
    Get
      Return Me._state
    End Get
    Set(ByVal Value As States)
      Me._state = Value
    End Set
  End Property

  Public Overrides Function GetNodes(ByVal parent As Base) As Base()

    ' Root level: manufacturers. Oracle or a pending session transaction uses the overload without
    ' a connection; only the remaining case opens a separate connection.
    If parent Is Nothing Then
      If ValleRo.Helpers.IsOracle Then
        Return Me._session.DbhModel.GetManufacturerList()
      Else
        If Me._session.IsTransactionPending Then
          Return Me._session.DbhModel.GetManufacturerList()
        Else
          Dim conn As OleDb.OleDbConnection = Me._session.GetNewSeparatedConnection
          ' ReadUncommitted lets the read proceed without waiting on locks held by other
          ' transactions, at the price of possibly seeing their uncommitted rows.
          Dim dbTrans As OleDb.OleDbTransaction = conn.BeginTransaction(IsolationLevel.ReadUncommitted)

          ' Finally closes the separate connection both after the Return and when the query
          ' throws.
          Try
            Return Me._session.DbhModel.GetManufacturerList(conn, dbTrans)
          Finally
            conn.Close()
          End Try
        End If
      End If

    ElseIf TypeOf parent Is ListObj Then
      Dim all As New ArrayList

      ' Example: with DEV_CAL_MOD both this block and the next one run, so the array lists device
      ' models first, then calibrator models, then calibrator module models. DEV runs only this
      ' block and CAL_MOD only the next.
      If Me._state = States.DEV Or Me._state = States.DEV_CAL_MOD Then
        ' The checks are in the opposite order from the root level, but the outcome matches:
        ' either a pending transaction or Oracle leads to the overload without a connection.
        If Me._session.IsTransactionPending Then
          all.AddRange(Me._session.DbhModel.GetModelListByManuf(DirectCast(parent, ListObj)))
        Else
          If ValleRo.Helpers.IsOracle Then
            all.AddRange(Me._session.DbhModel.GetModelListByManuf(DirectCast(parent, ListObj)))
          Else
            Dim conn As OleDb.OleDbConnection = Me._session.GetNewSeparatedConnection
            Dim dbTrans As OleDb.OleDbTransaction = conn.BeginTransaction(IsolationLevel.ReadUncommitted)

            Try
              all.AddRange(Me._session.DbhModel.GetModelListByManuf(DirectCast(parent, ListObj), conn, dbTrans))
            Finally
              conn.Close()
            End Try
          End If
        End If
      End If

      If Me._state = States.CAL_MOD Or Me._state = States.DEV_CAL_MOD Then
        If ValleRo.Helpers.IsOracle Then
          all.AddRange(Me._session.DbhCalibrator.GetCalibratorModelListByManuf(DirectCast(parent, ListObj)))
          all.AddRange(Me._session.DbhCalibrator.GetCalModuleModelListByManuf(DirectCast(parent, ListObj)))
        Else
          If Me._session.IsTransactionPending Then
            all.AddRange(Me._session.DbhCalibrator.GetCalibratorModelListByManuf(DirectCast(parent, ListObj)))
            all.AddRange(Me._session.DbhCalibrator.GetCalModuleModelListByManuf(DirectCast(parent, ListObj)))
          Else
            ' One separate connection and transaction serves both calibrator queries, and both run
            ' before the close.
            Dim conn As OleDb.OleDbConnection = Me._session.GetNewSeparatedConnection
            Dim dbTrans As OleDb.OleDbTransaction = conn.BeginTransaction(IsolationLevel.ReadUncommitted)

            Try
              all.AddRange(Me._session.DbhCalibrator.GetCalibratorModelListByManuf(DirectCast(parent, ListObj), conn, dbTrans))
              all.AddRange(Me._session.DbhCalibrator.GetCalModuleModelListByManuf(DirectCast(parent, ListObj), conn, dbTrans))
            Finally
              conn.Close()
            End Try
          End If
        End If
      End If

      ' ToArray with GetType(Base) builds a Base array, and the DirectCast is required under
      ' Option Strict. A state whose queries find nothing yields a zero-length array, not Nothing.
      Return DirectCast(all.ToArray(GetType(Base)), Base())
    Else
      ' Parents that are not a ListObj get Nothing.
      Return Nothing
    End If

  End Function

End Class

#End Region

#Region " Manufacturer "

''' <summary>
''' Manufacturer list source; ModelViewData owns one and sets its add permission.
''' </summary>
Public Class ManufacturerList
  Inherits ListBase

  Private _addNewAllowed As Boolean

  Public Overrides Function GetObjects() As Base()
    MyBase.GetObjects()

    If Me._session Is Nothing Then
      Throw New NotSupportedException
    End If

    ' On Oracle the read runs on the session's own connection and transaction, so it sees changes
    ' pending in that transaction.
    If ValleRo.Helpers.IsOracle Then
      Return Me._session.DbhModel.GetManufacturerList(Me._session.DbConnection, Me._session.DbTransaction)
    Else
      Dim conn As OleDb.OleDbConnection = Me._session.GetNewSeparatedConnection
      Dim dbTrans As OleDb.OleDbTransaction = conn.BeginTransaction(IsolationLevel.ReadUncommitted)

      Try
        Return Me._session.DbhModel.GetManufacturerList(conn, dbTrans)
      Finally
        conn.Close()
      End Try
    End If
  End Function

  Friend Property AddNewAllowed() As Boolean
    Get
      Return Me._addNewAllowed
    End Get
    Set(ByVal Value As Boolean)
      Me._addNewAllowed = Value
    End Set
  End Property

  Public Overrides Function IsAddNewAllowed() As Boolean
    Return Me._addNewAllowed
  End Function
End Class
#End Region

#Region " Model "

''' <summary>
''' Model list for all manufacturers; DisplayDescription is passed through to the query unchanged.
''' </summary>
Public Class ModelManufList
  Inherits ListBase

  Private _addNewAllowed As Boolean
  Private _DisplayDescription As Boolean = False


  Public Overrides Function GetObjects() As Base()
    MyBase.GetObjects()

    If Me._session Is Nothing Then
      Throw New NotSupportedException
    End If
    If ValleRo.Helpers.IsOracle Then
      Return Me._session.DbhModel.GetModelManufList(Me.DisplayDescription)
    Else
      ' Outside Oracle it passes a freshly opened separated connection and opens no transaction
      ' here, unlike the other lists in this file.
      Return Me._session.DbhModel.GetModelManufList(Me.Session.GetNewSeparatedConnection, Me.DisplayDescription)
    End If
  End Function

  Friend Property AddNewAllowed() As Boolean
    Get
      Return Me._addNewAllowed
    End Get
    Set(ByVal Value As Boolean)
      Me._addNewAllowed = Value
    End Set
  End Property

  Public Property DisplayDescription() As Boolean
    Get
      Return Me._DisplayDescription
    End Get
    Set(Value As Boolean)
      Me._DisplayDescription = Value
    End Set
  End Property

  Public Overrides Function IsAddNewAllowed() As Boolean
    Return Me._addNewAllowed
  End Function

End Class


''' <summary>
''' Calibrator model list across manufacturers, read the same way as ManufacturerList except that
''' the Oracle branch uses the overload without a connection.
''' </summary>
Public Class CalModelManufList
  Inherits ListBase

  Private _addNewAllowed As Boolean

  Public Overrides Function GetObjects() As Base()
    MyBase.GetObjects()

    If Me._session Is Nothing Then
      Throw New NotSupportedException
    End If

    If ValleRo.Helpers.IsOracle Then
      Return Me._session.DbhModel.GetCalModelManufList()
    Else
      Dim conn As OleDb.OleDbConnection = Me._session.GetNewSeparatedConnection
      Dim dbTrans As OleDb.OleDbTransaction = conn.BeginTransaction(IsolationLevel.ReadUncommitted)

      Try
        Return Me._session.DbhModel.GetCalModelManufList(conn, dbTrans)
      Finally
        conn.Close()
      End Try
    End If
  End Function

  Friend Property AddNewAllowed() As Boolean
    Get
      Return Me._addNewAllowed
    End Get
    Set(ByVal Value As Boolean)
      Me._addNewAllowed = Value
    End Set
  End Property

  Public Overrides Function IsAddNewAllowed() As Boolean
    Return Me._addNewAllowed
  End Function

End Class


''' <summary>
''' Calibrator module model list that can be narrowed either by manufacturer or by calibrator.
''' </summary>
Public Class CalModuleModelList
  Inherits ListBase

  Private _Manufacturer As ListObj
  Private _Calibrator As Calibrator
  Private _addNewAllowed As Boolean

  Public Property Manufacturer() As ListObj
    Get
      Return Me._Manufacturer
    End Get
    Set(ByVal Value As ListObj)
      Me._Manufacturer = Value
    End Set
  End Property

  Public Property Calibrator() As Calibrator
    Get
      Return Me._Calibrator
    End Get
    Set(ByVal Value As Calibrator)
      Me._Calibrator = Value
    End Set
  End Property

  Public Overrides Function GetObjects() As Base()
    MyBase.GetObjects()

    If Me._session Is Nothing Then
      Throw New NotSupportedException
    End If

    ' Manufacturer takes precedence: if both Manufacturer and Calibrator are set, the calibrator
    ' is ignored.
    If Not Me._Manufacturer Is Nothing Then
      If ValleRo.Helpers.IsOracle Then
        Return DbhModel.GetCalModuleModelListByManuf(Me.Manufacturer, Me._session.DbConnection, Me._session.DbTransaction)
      Else
        Dim conn As OleDb.OleDbConnection = Me._session.GetNewSeparatedConnection
        Dim dbTrans As OleDb.OleDbTransaction = conn.BeginTransaction(IsolationLevel.ReadUncommitted)

        Try
          Return DbhModel.GetCalModuleModelListByManuf(Me.Manufacturer, conn, dbTrans)
        Finally
          conn.Close()
        End Try
      End If
    ElseIf Not Me._Calibrator Is Nothing Then
      ' Resolves the calibrator's model first, then asks for module models compatible with it;
      ' this branch uses no separate connection on either database.
      Return Me._session.DbhCalibrator.GetCompatibleCalibModuleModel("MODEL", "DESCRIPTION", _
                Me._session.DbhCalibrator.GetCalibratorModel(Me._Calibrator))
    Else
      ' With neither filter set, the same by-manufacturer call runs with Manufacturer as Nothing;
      ' what that returns is decided by DbhModel.
      If ValleRo.Helpers.IsOracle Then
        Return DbhModel.GetCalModuleModelListByManuf(Me.Manufacturer, Me._session.DbConnection, Me._session.DbTransaction)
      Else
        Dim conn As OleDb.OleDbConnection = Me._session.GetNewSeparatedConnection
        Dim dbTrans As OleDb.OleDbTransaction = conn.BeginTransaction(IsolationLevel.ReadUncommitted)

        Try
          Return DbhModel.GetCalModuleModelListByManuf(Me.Manufacturer, conn, dbTrans)
        Finally
          conn.Close()
        End Try
      End If
    End If
  End Function

  Friend Property AddNewAllowed() As Boolean
    Get
      Return Me._addNewAllowed
    End Get
    Set(ByVal Value As Boolean)
      Me._addNewAllowed = Value
    End Set
  End Property

  Public Overrides Function IsAddNewAllowed() As Boolean
    Return Me._addNewAllowed
  End Function

End Class


#End Region


#Region " Manufacturer "

''' <summary>
''' Form object for one manufacturer record, read and written through the typed dataset and adapter
''' of its dalManufacturer.
''' </summary>
Public NotInheritable Class ManufacturViewData
  Inherits DataFormBase
  Implements IDeletable

  Public Sub New(ByVal session As DataAwareSession)
    MyBase.New(session)

    ' The form creates and owns this data-access object and disposes it in Dispose.
    Me.dalManufacturer = New dalManufacturer
  End Sub

  Public Sub New()
    Me.New(DirectCast(Nothing, DataAwareSession))
  End Sub

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      Me.dalManufacturer.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

#Region " Java"
  ''' <summary>
  ''' Shadows the base accessor with a typed view over the shared _dal field.
  ''' </summary>
  Friend Shadows Property dalManufacturer() As dalManufacturer
    Get
      Return DirectCast(Me._dal, dalManufacturer)
    End Get
    Set(ByVal Value As dalManufacturer)
      Me._dal = Value
    End Set
  End Property

  Protected Overrides Function GetDataSet() As System.Data.DataSet
    Return Me.dalManufacturer.DsManufacturer1
  End Function

  ''' <summary>
  ''' Only Manufacturer objects are accepted; any other type throws NotSupportedException naming
  ''' both types.
  ''' </summary>
  Protected Overrides Sub TypeSupported(ByVal renleRo As Base)
    If Not TypeOf renleRo Is Manufacturer Then
      Throw New NotSupportedException(Me.GetType.ToString & _
               " can't handle objects of type" & renleRo.GetType.ToString)
    End If
  End Sub
#End Region

#Region " Properties"
  Public Property ManufacturObj() As Manufacturer
    Get
      Return DirectCast(Me._bxBaseObj, Manufacturer)
    End Get
    Set(ByVal Value As Manufacturer)
      Me._bxBaseObj = Value
    End Set
  End Property
#End Region

#Region " Overrides "
  ''' <summary>
  ''' Either permission grants edit, add and delete alike; Or evaluates both ActionAllowed calls.
  ''' </summary>
  Public Overrides Function EditAllowed() As Boolean
    Return (Me._session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT) Or _
             Me._session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT))
  End Function

  Public Overrides Function AddAllowed() As Boolean
    Return (Me._session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT) Or _
             Me._session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT))
  End Function

  Public Overrides Function DeleteAllowed() As Boolean
    Return (Me._session.ActionAllowed(ActionCodes.CALIBRATOR_MODULE_MODEL_EDIT) Or _
             Me._session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT))
  End Function

  Protected Overrides Sub ExecuteQuery(ByVal currentState As States)
    ' ADD_NEW adds a blank row with an empty name and REMOVED 0, READ and EDIT load the row whose
    ' CODE matches the current object's DbCode, and any other state throws.
    If currentState = States.ADD_NEW Then
      Dim manufacturerRow As dsManufacturer.MANUFACTURRow = Me.dalManufacturer.DsManufacturer1.MANUFACTUR.NewMANUFACTURRow

      manufacturerRow.NAME = ""
      manufacturerRow.REMOVED = 0
      Me.dalManufacturer.DsManufacturer1.MANUFACTUR.AddMANUFACTURRow(manufacturerRow)
    ElseIf currentState = States.READ Or currentState = States.EDIT Then
      With Me.dalManufacturer.daManufacturer
        CType(.SelectCommand.Parameters("CODE"), OleDb.OleDbParameter).Value = Me.ManufacturObj.DbCode
        .Fill(Me.dalManufacturer.DsManufacturer1, "MANUFACTUR")
      End With
    Else
      Throw New NotSupportedException

    End If

  End Sub


  Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
    ' DBNull.Value.ToString() returns "", so a null name is rejected here as well as an empty one.
    If dataFromUI("MANUFACTUR")("NAME").ToString() = "" Then
      Throw New ValleRo.BxInvalidDataException("MANUFACTUR", "NAME", _
              Me._session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
    End If
    ' 0 is passed for a new record and the current Code when editing, so IsExistingManufacturer is
    ' told which record is being saved.
    Dim currCode As Integer
    If Me._bxBaseObj Is Nothing Then
      currCode = 0
    Else
      currCode = DirectCast(Me._bxBaseObj, Manufacturer).Code
    End If
    Dim val As Integer = Me.Session.DbhModel.IsExistingManufacturer(currCode, dataFromUI("MANUFACTUR")("NAME").ToString)
    ' Any return value other than 1 or 2 lets validation pass.
    If val = 1 Then 'Manufacturer name does already exist
      Throw New ValleRo.BxInvalidDataException("MANUFACTUR", "NAME", _
              Me._session.UIText.GetMessageText("Wrong_Manufacturer", "This manufacturer does already exist. Enter a new manufacturer."))
    ElseIf val = 2 Then 'Manufacturer name is reserved for a calibrator communication option
      Throw New ValleRo.BxInvalidDataException("MANUFACTUR", "NAME", _
              Me._session.UIText.GetMessageText("Hidden_Manufacturer", "This manufacturer is reserved in the database to be used with corresponding calibrator communication option. Enter a new manufacturer."))
    End If
  End Sub

  Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
    Try
      ' Copies the UI values into the dataset before the adapter writes them.
      dataFromUI("MANUFACTUR").UpdateToDataset(Me.dalManufacturer.DsManufacturer1)

      Try
        Me.dalManufacturer.daManufacturer.Update(Me.dalManufacturer.DsManufacturer1)
        If currentState = States.ADD_NEW Then
          ' For a new record, the code the database assigned is read on the session's connection
          ' and transaction, and the dataset is cleared and refilled by that code, so row 0 holds
          ' the stored record with its code.
          Dim new_code As Integer = Helpers.GetCodeForLastAddedRecord("MANUFACTUR", "CODE", Me._session.DbConnection, Me._session.DbTransaction)
          Me.dalManufacturer.DsManufacturer1.Clear()
          Me.dalManufacturer.daManufacturer.SelectCommand.Parameters("CODE").Value = new_code
          Me.dalManufacturer.daManufacturer.Fill(Me.dalManufacturer.DsManufacturer1, "MANUFACTUR")
        End If
      Catch ex As Exception
        Throw ex
      End Try

      ' Row 0 is the refilled row after an add, or the row ExecuteQuery loaded for an edit; the
      ' current object is replaced with its name and code.
      Me._bxBaseObj = New Manufacturer(Me.dalManufacturer.DsManufacturer1.MANUFACTUR(0).NAME, Me.dalManufacturer.DsManufacturer1.MANUFACTUR(0).CODE)
      If currentState = States.ADD_NEW Then
        'If new manufacturer, then manufacturer list has to be updated
        Dim list As ManufacturerList
        ' On add only ManufacturerList instances are signalled; tree views are refreshed on
        ' delete, not here.
        For Each list In Me._session.GetObjList(GetType(ManufacturerList))
          list.SignalUpdate()
        Next
        If Session.AppSettings.AuditTrail.Enabled Then
          ' Runs after the current object is replaced, so the logged key is that of the newly
          ' stored manufacturer.
          Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.ManufacturObj), _
          Me.GetObjectKeyFieldValue(), DirectCast(Me.Session.User, ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), _
          "", "", "", "", "", False, 0, False)
        End If
      Else
      End If
    Catch ex As OleDb.OleDbException
      'if update failed (concurrent update detetced) the databaseadapter transaction has to handle the restore
      Throw ex
    End Try

  End Sub

  Public Overrides Function GetObjectKeyFieldValue() As String
    Return (Me.Session.DbhModel.ObjectKeyFieldValue(Me.ManufacturObj, Me._session))
  End Function

#End Region

  ''' <summary>
  ''' Writes the audit entry while ManufacturObj still describes the record, deletes it, then
  ''' signals every tree view and ManufacturerList in the session.
  ''' </summary>
  Public Sub Delete() Implements IDeletable.Delete
    If Me.Session.AppSettings.AuditTrail.Enabled Then
      Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me.ManufacturObj), _
      DirectCast(Me.ManufacturObj, Base).ToString(), DirectCast(Me.Session.User, ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("DELETED", "Deleted"), _
      "", "", "", "", "", False, 0, False)
    End If
    FensaVik.DbhModel.DeleteManufacturer(Me.ManufacturObj, Me._session)

    Dim tree As ManufModelTreeView
    ' Tree views and ManufacturerList instances are signalled after a delete.
    For Each tree In Me._session.GetObjList(GetType(ManufModelTreeView))
      tree.SignalUpdate()
    Next
    Dim list As ManufacturerList
    For Each list In Me._session.GetObjList(GetType(ManufacturerList))
      list.SignalUpdate()
    Next
  End Sub

  Public Function IsCurrentManufacturerLinks(ByVal manufacturer As Manufacturer) As Integer
    ' Passes True as the first argument and returns DbhModel's integer result unchanged.
    Return DbhModel.GetIfCurrentManufacturerLinks(True, manufacturer, Me._session)
  End Function

End Class

#End Region

#Region " Model "

''' <summary>
''' Form object for one device model record. It owns a manufacturer list and a process-connection
''' list for the UI and hands them its session and add permissions.
''' </summary>
Public NotInheritable Class ModelViewData
  Inherits DataFormBase
  Implements IDeletable

#Region " Global Variables"
  ''' <summary>
  ''' Optional preset; when set, new model rows start with this manufacturer's code.
  ''' </summary>
  Private _Manufacturer As Manufacturer
  Private _ManufacturerList As ManufacturerList = New ManufacturerList()
  ''' <summary>
  ''' Built over table PCONNECT with VALUE as text and CODE as code, so it excludes removed rows,
  ''' has no filter, and IncludeOnlyIsNewest is False.
  ''' </summary>
  Private _ProcessConnectionList As GeneralListBuilder = New GeneralListBuilder("PCONNECT", "VALUE", "CODE")

#End Region


#Region " Constructors & Destructor"
  Public Sub New()
    Me.New(DirectCast(Nothing, DataAwareSession))
  End Sub

  Public Sub New(ByVal session As DataAwareSession)
    ' The base gets Nothing and the session is set afterwards through the overridden property, so
    ' the setter also passes it to both owned lists. Field initializers run right after
    ' MyBase.New, so both lists exist by then.
    MyBase.New(Nothing)
    Me.dalModel = New dalModel
    Me.Session = session
  End Sub

  ''' <summary>
  ''' Disposes the two owned lists and the data-access object before the base.
  ''' </summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      Me._ManufacturerList.Dispose()
      Me._ProcessConnectionList.Dispose()
      Me.dalModel.Dispose()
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
      ' Setting Session to Nothing keeps the session already set, and the lists get it again.
      Me._ManufacturerList.Session = MyBase.Session
      Me._ProcessConnectionList.Session = MyBase.Session
      If Not MyBase.Session Is Nothing Then
        ' Adding manufacturers needs the device-model edit permission, and adding process
        ' connections needs its own permission.
        Me._ManufacturerList.AddNewAllowed = Me._session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT)
        Me._ProcessConnectionList.AddNewAllowed = Me._session.ActionAllowed(ActionCodes.PROCESS_CONNECTION_EDIT)
      End If
    End Set
  End Property
#End Region

#Region " JAVA"

  Friend Shadows Property dalModel() As dalModel
    Get
      Return DirectCast(Me._dal, dalModel)
    End Get
    Set(ByVal Value As dalModel)
      Me._dal = Value
    End Set
  End Property

  Protected Overrides Function GetDataSet() As System.Data.DataSet
    Return Me.dalModel.DsModel1
  End Function

  Protected Overrides Sub TypeSupported(ByVal renleRo As Base)
    ' Accepts a Model or any ListObj; other types throw NotSupportedException.
    If Not (TypeOf renleRo Is Model Or TypeOf renleRo Is ListObj) Then
      Throw New NotSupportedException(Me.GetType.ToString & _
               " can't handle objects of type" & renleRo.GetType.ToString)
    End If
  End Sub
#End Region

#Region " Properties"

  ''' <summary>
  ''' DirectCast throws if the current object is not a ListObj.
  ''' </summary>
  Public ReadOnly Property ModelObj() As ListObj
    Get
      Return DirectCast(Me._bxBaseObj, ListObj)
    End Get
  End Property

#End Region

#Region " Overrides"

  Public Overrides Function EditAllowed() As Boolean
    Return Me._session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT)
  End Function

  Public Overrides Function AddAllowed() As Boolean
    Return Me._session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT)
  End Function

  Public Overrides Function DeleteAllowed() As Boolean
    Return Me._session.ActionAllowed(ActionCodes.DEVICE_MODEL_EDIT)
  End Function

  Protected Overrides Sub ExecuteQuery(ByVal currentState As States)
    If currentState = States.ADD_NEW Then
      Dim modelRow As dsModel.MODELRow = Me.dalModel.DsModel1.MODEL.NewMODELRow

      modelRow.NAME = ""
      ' Without a preset manufacturer MANUFCODE stays unset, so the UI must supply it before
      ' ValidateChanges accepts the record.
      If Not Me._Manufacturer Is Nothing Then
        modelRow.MANUFCODE = Me._Manufacturer.DbCode
      End If
      modelRow.REMOVED = 0
      Me.dalModel.DsModel1.MODEL.AddMODELRow(modelRow)
    ElseIf currentState = States.READ Or currentState = States.EDIT Then
      With Me.dalModel.daModel
        CType(.SelectCommand.Parameters("CODE"), OleDb.OleDbParameter).Value = Me.ModelObj.DbCode
        .Fill(Me.dalModel.DsModel1, "MODEL")
      End With
    Else
      Throw New NotSupportedException
    End If

  End Sub


  Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
    ' The ID value must be non-empty (DBNull also fails, via ToString), and MANUFCODE must not be
    ' DBNull. Unlike manufacturers, no duplicate check is made.
    If dataFromUI("MODEL")("ID").ToString() = "" Then
      Throw New ValleRo.BxInvalidDataException("MODEL", "ID", _
              Me._session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
    End If
    If dataFromUI("MODEL")("MANUFCODE") Is DBNull.Value Then
      Throw New ValleRo.BxInvalidDataException("MODEL", "MANUFCODE", _
              Me._session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
    End If
  End Sub

  Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
    Try
      dataFromUI("MODEL").UpdateToDataset(Me.dalModel.DsModel1)

      Try
        Me.dalModel.daModel.Update(Me.dalModel.DsModel1)

        ' Same flow as for manufacturers: after an insert, fetch the assigned code and refill so
        ' row 0 is the stored row.
        If currentState = States.ADD_NEW Then
          Dim newcode As Integer = Helpers.GetCodeForLastAddedRecord("MODEL", "CODE", Me._session.DbConnection, Me._session.DbTransaction)
          Me.dalModel.DsModel1.Clear()
          Me.dalModel.daModel.SelectCommand.Parameters("CODE").Value = newcode
          Me.dalModel.daModel.Fill(Me.dalModel.DsModel1, "MODEL")
        End If
      Catch ex As Exception
        Throw ex
      End Try
      Dim modelName As String
      ' Checked through the untyped indexer because the typed NAME accessor throws on DBNull; a
      ' null name becomes "".
      If Me.dalModel.DsModel1.MODEL(0)("NAME") Is DBNull.Value Then
        modelName = ""
      Else
        modelName = Me.dalModel.DsModel1.MODEL(0).NAME
      End If

      Me._bxBaseObj = New Model(modelName, Me.dalModel.DsModel1.MODEL(0).CODE)
      If currentState = States.ADD_NEW Then
        'If new model, then model list has to be updated
        Dim list As ModelManufList
        ' On add only ModelManufList instances are signalled.
        For Each list In Me._session.GetObjList(GetType(ModelManufList))
          list.SignalUpdate()
        Next
        If Session.AppSettings.AuditTrail.Enabled Then
          Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me._bxBaseObj), _
          Me.GetObjectKeyFieldValue(), DirectCast(Me.Session.User, ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), _
          "", "", "", "", "", False, 0, False)
        End If
      Else
      End If
    Catch ex As OleDb.OleDbException
      'if update failed (concurrent update detetced) the databaseadapter transaction has to handle the restore
      Throw ex
    End Try

  End Sub

  Public Overrides Function GetObjectKeyFieldValue() As String
    Return (Me.Session.DbhModel.ObjectKeyFieldValue(Me.ModelObj, Me._session))
  End Function

#End Region

  ''' <summary>
  ''' Read only by ExecuteQuery in ADD_NEW; changing it later does not affect an existing row.
  ''' </summary>
  Public Property Manufacturer() As Manufacturer
    Get
      Return Me._Manufacturer
    End Get
    Set(ByVal Value As Manufacturer)
      Me._Manufacturer = Value
    End Set
  End Property

  ''' <summary>
  ''' Exposed so the UI can bind to the owned list; its session and add flag come from the Session
  ''' setter.
  ''' </summary>
  Public ReadOnly Property ManufacturerList() As ManufacturerList
    Get
      Return Me._ManufacturerList
    End Get
  End Property

  Public ReadOnly Property ProcessConnectionList() As GeneralListBuilder
    Get
      Return Me._ProcessConnectionList
    End Get
  End Property

  ''' <summary>
  ''' Same order as the manufacturer delete: audit, delete through DbhModel, then signal every tree
  ''' view and every ModelManufList.
  ''' </summary>
  Public Sub Delete() Implements IDeletable.Delete
    If Me.Session.AppSettings.AuditTrail.Enabled Then
      Me._session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(Me._bxBaseObj), _
      DirectCast(Me.ModelObj, Base).ToString(), DirectCast(Me.Session.User, ListObj).DbCode, "", Me.Session.UIText.GetuniversalText("DELETED", "Deleted"), _
      "", "", "", "", "", False, 0, False)
    End If
    FensaVik.DbhModel.DeleteModel(Me.ModelObj, Me._session)

    Dim tree As ManufModelTreeView
    For Each tree In Me._session.GetObjList(GetType(ManufModelTreeView))
      tree.SignalUpdate()
    Next
    Dim list As ModelManufList
    For Each list In Me._session.GetObjList(GetType(ModelManufList))
      list.SignalUpdate()
    Next
  End Sub

  Public Function IsCurrentModelLinks(ByVal model As ValleRo.RenleRo.ListObj) As Integer
    ' Returns DbhModel's integer result unchanged.
    Return DbhModel.GetIfCurrentModelLinks(model, Me._session)
  End Function

End Class


#End Region

End Namespace
