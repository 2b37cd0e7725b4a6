Option Strict On

Imports System
Imports Microsoft.VisualBasic
Imports FensaVik

Namespace DataAware

    ''' <summary>It handles the communication with the database and has the user-facing API of the Data Aware layer.
    '''     It provides the TableDataCollection with the GetData function and retrives regular table-rows with the
    '''     information of the selected item.</summary>
    ''' <remarks></remarks>
    Public MustInherit Class DataFormBase
        Inherits DataAwareBase
        Implements ValleRo.IDtViewDataSource

#Region "Instance data"

        ''' <summary> State machine variable </summary>
        Public Enum States
            ''' <summary> State before data is loaded from the database </summary>
            UNDEFINED
            ''' <summary> State when data is loaded from the database and ready for changes</summary>
            READ
            ''' <summary> State then the user is adding info to the fields and sends the info to be saved in the database </summary>
            EDIT
            ''' <summary> State when the user enter the page through AddNew button </summary>
            ADD_NEW
        End Enum

        ''' <summary>
        ''' _dal is optional. When it is Nothing, GetData, BeginEdit and CreateNew skip refreshing
        ''' the database parameters.
        ''' </summary>
        <CLSCompliant(False)> _
        Protected _dal As dalBase
        ''' <summary>
        ''' GetData moves UNDEFINED to READ, BeginEdit sets EDIT and CreateNew sets ADD_NEW.
        ''' EndEdit, CancelEdit and any failed load go back to UNDEFINED.
        ''' </summary>
        Private _currentState As DataFormBase.States
        ''' <summary>
        ''' Holds the object that was shown before CreateNew, so CancelEdit can restore it.
        ''' </summary>
        Private _oldBxBaseObj As ValleRo.RenleRo.Base
        <CLSCompliant(False)> _
        Protected _bxBaseObj As ValleRo.RenleRo.Base


#End Region

#Region "Private methods"

        ''' <summary>
        ''' Validating data value(s) from the datasource.
        ''' </summary>
        ''' <param name="dataFromUI">Data to be validated.</param>
        ''' <param name="currentState">States for the Data Source.</param>
        Protected MustOverride Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, _
                                                   ByVal currentState As DataFormBase.States)

        ''' <summary>
        ''' Retrives a typed dataset with a queryresult from the database. 
        ''' </summary>
        ''' <returns>The dataset to be returned.</returns>
        ''' <remarks>The dataset is typically empty as this function is called from GetData, which is supposed
        ''' to fill the dataset with data. However it can also be called directly when there is a need to update 
        ''' the database (if there are changes and the state is at Add new or at Edit). </remarks>
        Protected MustOverride Function GetDataSet() As DataSet

        ''' <summary>
        ''' This function gets queryresult from the database. Which stored procedure to execute
        ''' depend on which State the function as in.
        ''' </summary>
        ''' <param name="currentState">The state of the function.</param>
        ''' <remarks>The store is done after the function has executed. </remarks>
        Protected MustOverride Sub ExecuteQuery(ByVal currentState As DataFormBase.States)

        ''' <summary>
        ''' Store the changes made to the object.
        ''' </summary>
        ''' <param name="dataFromUI">The object to save.</param>
        ''' <param name="currentState">The state of the session (Edit or Add New).</param>
        Protected MustOverride Sub StoreChanges(ByVal dataFromUI As TableDataCollection, _
                                                ByVal currentState As DataFormBase.States)

        ''' <summary>
        ''' Check if a returned/set object is of a type legal to use with the business object.
        ''' </summary>
        ''' <param name="renleRo">Check if this object is supported for the class.</param>
        Protected MustOverride Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Constructor for the abstract class, used exclusively by the inheriting classes
        ''' </summary>
        ''' <param name="session">Current user's session</param>
        ''' <remarks>Initializes values for state machine.</remarks>
        Friend Sub New(ByVal session As DataAwareSession)
            ' A session is routed through the property so the form registers with it and follows
            ' the transaction freeze and resume. With Nothing, GetData and BeginEdit throw
            ' InvalidOperationException until Session is set.
            If session IsNot Nothing Then
                Me.Session = session
            Else
                _session = Nothing
            End If
            _currentState = DataFormBase.States.UNDEFINED
        End Sub

#End Region

#Region "Public methods"

        ''' <summary>
        ''' RenleRo property of this dataaware object. 
        ''' </summary>
        Public Property RenleRo() As ValleRo.RenleRo.Base Implements ValleRo.IDtViewDataSource.RenleRo
            Get
                Return _bxBaseObj
            End Get
            Set(ByVal Value As ValleRo.RenleRo.Base)
                ' TypeSupported is expected to reject unsupported types. Nothing is accepted
                ' unchecked and clears the current object.
                If Value IsNot Nothing Then
                    TypeSupported(Value)
                End If
                _bxBaseObj = Value
            End Set
        End Property

        ''' <summary>
        ''' To retrieve data from the database, as the user starts in any data aware layer.
        ''' </summary>
        Public Function GetData() As TableDataCollection Implements ValleRo.IDtViewDataSource.GetData
            If Me._session Is Nothing Then Throw New InvalidOperationException(String.Concat("No user session defined for object ", _
                                                                                             Me.ToString, ". Pass session either in constructor or set the property."))

            ' this if statment must be here so that the dataset is allways filled when the page loads.
            If _currentState <> DataFormBase.States.ADD_NEW Then
                Dim sw_HasSetState As Boolean = False
                'clear the dataset - to prevent from doubling of data when updating...
                Me.GetDataSet.Clear()
                ' Only the UNDEFINED to READ step sets the flag. A NullReferenceException is
                ' converted to BxNoDataExeption only on a first load; in READ or EDIT it
                ' propagates unchanged.
                If _currentState = DataFormBase.States.UNDEFINED Then
                    'Above: unnecessary condition - in SelectAction only read is permitted!
                    sw_HasSetState = True
                    _currentState = DataFormBase.States.READ
                End If
                ' Parameters are refreshed before every query, so the query follows the session's
                ' current login.
                If Not _dal Is Nothing Then
                    'Set db parameters only if data access object has been intialized
                    '"Null" means that user login status has changed (LOGIN/LOGOFF) 
                    Me._dal.SetDbParameters(Me._session)
                End If
                Try
                    ' Object can be "auto created" by GetRenleRo so must check from int (base value)
                    ' Pass the state to ExecuteQuery
                    'Two kinds of data loading:
                    '   1) UNDEFINED => Info from a chosen item - This state is only set from
                    'Myarctic_Database.SelectAction_Click (when the primarykey is avaliable)
                    '   2) READ => In all other cases 
                    'When Renlero <> nothing the states are not the same as the Initiatial states for press AddNew or Edit buttons.
                    If Not _bxBaseObj Is Nothing Then
                        Me.ExecuteQuery(_currentState)
                    Else
                        'Should query come from DetailData then update-penly not yet
                        'implemented.
                    End If
                Catch ex As NullReferenceException When sw_HasSetState
                    ' Resetting to UNDEFINED makes the next GetData retry as a first load.
                    _currentState = DataFormBase.States.UNDEFINED
                    Throw New ValleRo.BxNoDataExeption(ex.Message)
                Catch ex As OleDb.OleDbException
                    ' Every OLE DB failure leaves the form UNDEFINED, including during EDIT.
                    ' IsEditing then returns False, and SetChanges throws until BeginEdit is
                    ' called again.
                    _currentState = DataFormBase.States.UNDEFINED
                    ' This error code alone becomes the localized "RecordLocked" message. Any
                    ' other OLE DB error becomes BxNoDataExeption carrying the provider's message.
                    If ex.ErrorCode = -2147217871 Then
                        'Ett uppdaterande skulle ha inneburit att posten lästes mer än en gång
                        Dim st As String = Me._session.UIText.GetMessageText("RecordLocked", "Record is locked by another user.")
                        Throw New ValleRo.BxErrorMessageException(st)
                    Else
                        Throw New ValleRo.BxNoDataExeption(ex.Message)
                    End If
                End Try
            End If
            ' GetDataSet is called again here. It must return the same instance it returned for
            ' Clear and ExecuteQuery, or the wrapped data will not be the loaded rows.
            Return New TableDataCollection(Me.GetDataSet)
        End Function


        ''' <summary>
        ''' Checks if user is allowed to EDIT selected item.
        ''' </summary>
        ''' <returns>True if session is EDIT, False otherwise.</returns>
        Public Overridable Function EditAllowed() As Boolean Implements ValleRo.IDtViewDataSource.EditAllowed
            ' None of the methods here check EditAllowed; BeginEdit proceeds without it.
            Return True
        End Function

        ''' <summary>
        ''' Checks if user is allowed to ADD item.
        ''' </summary>
        ''' <returns>True id session is ADD_NEW, False otherwise.</returns>
        Public Overridable Function AddAllowed() As Boolean Implements ValleRo.IDtViewDataSource.AddAllowed
            ' CreateNew is the only caller here, and on False it throws BxAccessDeniedException.
            Return True
        End Function

        ''' <summary>
        ''' Checks if user is allowed to DELETE item.
        ''' </summary>
        ''' <returns>True id session is DELETE, False otherwise.</returns>
        Public Overridable Function DeleteAllowed() As Boolean Implements ValleRo.IDtViewDataSource.DeleteAllowed
            ' Not consulted by any method in this class.
            Return True
        End Function

        ''' <summary>
        ''' When user wants to edit object, this function makes it possible.
        ''' </summary>
        Public Sub BeginEdit() Implements ValleRo.IDtViewDataSource.BeginEdit
            If Me._session Is Nothing Then Throw New InvalidOperationException("No session object available.")
            ' No query runs here. The dataset keeps the rows loaded by the last GetData, and those
            ' rows are what the user edits.
            _currentState = DataFormBase.States.EDIT
            If Not Me._dal Is Nothing Then
                'Set db parameters only if data access object has been intialized
                '"Null" means that user login status has changed (LOGIN/LOGOFF) 
                Me._dal.SetDbParameters(Me._session)
            End If
        End Sub

        ''' <summary>
        ''' To enter depending information and save data to database, ADD NEW is the state.
        ''' </summary>
        Public Sub CreateNew() Implements ValleRo.IDtViewDataSource.CreateNew
            If AddAllowed() Then
                _currentState = DataFormBase.States.ADD_NEW
                ' Cleared before the new-item query, so only the rows ExecuteQuery produces for
                ' ADD_NEW remain.
                Me.GetDataSet.Clear()
                'Need to "backup" old _bxBaseObj
                _oldBxBaseObj = _bxBaseObj
                ' Assigned through the field, so TypeSupported is not called. GetData skips its
                ' query while the state is ADD_NEW.
                _bxBaseObj = Nothing
                If Not Me._dal Is Nothing Then
                    'Set db parameters only if data access object has been intialized
                    '"Null" means that user login status has changed (LOGIN/LOGOFF) 
                    Me._dal.SetDbParameters(Me._session)
                End If
                ' In ADD_NEW, ExecuteQuery must leave at least one row in table 0. Otherwise the
                ' exception below leaves the state at ADD_NEW with no object until CancelEdit
                ' restores it.
                Me.ExecuteQuery(_currentState)
                'Only GetOrderList procedure returns a result (because of ArcticDatalogger)
                If Me.GetDataSet.Tables(0).Rows.Count = 0 Then
                    'Not implemented functionality/program logic error
                    Throw New NotSupportedException("The architecture requires there are an dataset " & _
                                                    "existing at this point, when creating a new item.")
                End If
            Else
                ' When adding is refused, the state and the current object are left unchanged.
                Throw New BxAccessDeniedException(_session.UIText)
            End If
        End Sub

        ''' <summary>
        ''' Ends edit/create new with saving data to database and change flow back to Read. 
        ''' </summary>
        Public Sub EndEdit() Implements ValleRo.IDtViewDataSource.EndEdit
            ' Nothing is stored here. SetChanges must run before EndEdit, because it throws once
            ' the state is UNDEFINED.
            _currentState = DataFormBase.States.UNDEFINED
        End Sub

        ''' <summary>
        ''' Cancels edit/create new, without savingdata to database and change flow back to Read.
        ''' </summary>
        Public Sub CancelEdit() Implements ValleRo.IDtViewDataSource.CancelEdit
            ' The rows are discarded, and the next GetData reloads them from the database.
            GetDataSet.Clear()
            If _currentState = DataFormBase.States.ADD_NEW Then
                ' Only ADD_NEW restores the previous object. Cancelling an EDIT keeps the object
                ' and relies on the reload to drop unsaved values.
                _bxBaseObj = _oldBxBaseObj
            End If
            _currentState = DataFormBase.States.UNDEFINED
        End Sub

        ''' <summary>
        ''' Sets if the states are (ADD_NEW or EDIT) or not
        ''' </summary>
        ''' <returns>Bol - true if EDIT or ADD, false if not.</returns>
        ''' <remarks></remarks>
        Public Function IsEditing() As Boolean Implements ValleRo.IDtViewDataSource.IsEditing

            Return (_currentState = DataFormBase.States.ADD_NEW Or _
                     _currentState = DataFormBase.States.EDIT)
        End Function

        ''' <summary>
        ''' Save data to the database only if states are ADD_NEW or EDIT.
        ''' </summary>
        ''' <param name="dataFromUI">The object to be saved.</param>
        Public Sub SetChanges(ByVal dataFromUI As TableDataCollection) Implements ValleRo.IDtViewDataSource.SetChanges
            ' Outside EDIT and ADD_NEW, nothing is stored and NotSupportedException is thrown.
            If _currentState = DataFormBase.States.EDIT Or _
               _currentState = DataFormBase.States.ADD_NEW Then
                Try
                    ' Only DBConcurrencyException is translated. Other exceptions propagate, and
                    ' no audit entry is written.
                    Me.StoreChanges(dataFromUI, _currentState)
                Catch ex As Data.DBConcurrencyException
                    Throw New BxConcurrencyException(Me._session.UIText)
                End Try

                'call audittrail - Save changes..
                If Me.Session.AppSettings.AuditTrail.Enabled Then
                    ' Audit rows are produced only for EDIT. Storing a new item writes no audit
                    ' entry here.
                    If _currentState = States.EDIT Then
                        ' A Session.User that is set must be a ListObj. Otherwise this cast throws
                        ' after the changes are already stored. Without a user, DbCode is taken as 0.
                        Dim iUserCode As Integer = 0
                        If Me.Session.User IsNot Nothing Then
                            iUserCode = DirectCast(Me.Session.User, ValleRo.RenleRo.ListObj).DbCode
                        End If
                        Dim alAuditTrailLogList As New ValleRo.AuditTrail.AuditLogRowCollection

                        For Each table As TableData In dataFromUI
                            ' Every item of every table is examined, and items without change info
                            ' are skipped.
                            For i As Integer = 0 To table.Count - 1  '0 is code for RENLERO
                                If Not table.GetChangeInfo(i) Is Nothing Then
                                    Dim row As New ValleRo.AuditTrail.AuditLogRow

                                    row.Date = DateTime.Now
                                    row.Table = table.TableName
                                    row.Field = table.ItemName(i)
                                    row.ValueAfter = table.GetChangeInfo(i).FriendlyValue
                                    row.ValueBefore = table.GetChangeInfo(i).OldFriendlyValue
                                    row.FriendField = table.GetChangeInfo(i).FriendlyName

                                    ' The object name is chosen by business object type first,
                                    ' then by table name. For CalProcedure and for ENTITY tables,
                                    ' item 1 of the table is looked up as a FUNCCODE in FUNC. A
                                    ' TEMPLATE value of "1" selects the template name.
                                    If TypeOf (_bxBaseObj) Is ValleRo.RenleRo.TemplFunc Then
                                        row.ObjectName = "FUNCTEMPLATE"
                                    ElseIf TypeOf (_bxBaseObj) Is ValleRo.RenleRo.CalProcedure Then
                                        'Test if calibration is for calibration template or function:
                                        'The child table TempReg separates calibration templates and devices
                                        If DbhGeneral.GetValueWhereX(table.Item(1).ToString, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                            row.ObjectName = "PROCEDURETEMPLATE"
                                        Else
                                            row.ObjectName = table.TableName
                                        End If
                                    ElseIf table.TableName = "ENTITY" Then
                                        If DbhGeneral.GetValueWhereX(table.Item(1).ToString, "TEMPLATE", "FUNC", "FUNCCODE", Me.Session) = "1" Then
                                            row.ObjectName = "ENTITYTEMPLATE"
                                        Else
                                            row.ObjectName = table.TableName
                                        End If
                                    Else
                                        row.ObjectName = table.TableName
                                    End If

                                    ' A subclass that does not override GetObjectKeyFieldValue
                                    ' logs an empty object reference.
                                    row.ObjectRef = Me.GetObjectKeyFieldValue
                                    row.ChangeAction = Me.Session.UIText.GetuniversalText("MODIFIED", "Modified")
                                    row.Reviewed = False

                                    ' A non-zero DbCode reads id, name and title from PERSON,
                                    ' which is three queries per changed item. With DbCode 0, the
                                    ' session user's UserID and ToString are used, with no title.
                                    ' If UserID is empty, no user fields are set.
                                    If iUserCode <> 0 Then
                                        row.UserId = DbhGeneral.GetValueWhereX(iUserCode, "ID", "PERSON", "CODE", Me.Session)
                                        row.UserName = DbhGeneral.GetValueWhereX(iUserCode, "NAME", "PERSON", "CODE", Me.Session)
                                        row.UserTitle = DbhGeneral.GetValueWhereX(iUserCode, "TITLE", "PERSON", "CODE", Me.Session)
                                        'When call from ArcticDLM then only person code exist, then get user name, id and title from DB
                                    ElseIf Not Me.Session.User Is Nothing AndAlso Me.Session.User.UserID.Length > 0 Then
                                        row.UserId = Me.Session.User.UserID
                                        row.UserName = Me.Session.User.ToString ' new method override for iBase in session class
                                    End If

                                    ' Items whose change info has no FriendlyName are left out of
                                    ' the log.
                                    If Not row.FriendField Is Nothing Then
                                        alAuditTrailLogList.Add(row)
                                    End If
                                End If
                            Next i
                        Next table
                        ' All rows go in one call after the loop, even when the collection is
                        ' empty. The second argument is whatever ActionAllowed returns for
                        ' LOGDESCTEMPLATE_EDIT (-2005).
                        Me.Session.DbhAuditTrail.ProcessAuditTrailLog(alAuditTrailLogList, Me.Session.ActionAllowed(ActionCodes.LOGDESCTEMPLATE_EDIT))

                    End If
                End If


            Else
                'Not implemented functionality
                Throw New NotSupportedException
            End If
        End Sub

        ''' <summary>
        ''' Used by audit trail to get the object key (UniqueField's value) from business object
        ''' </summary>
        ''' <returns>UniqueField's value</returns>
        Public Overridable Function GetObjectKeyFieldValue() As String
            '' for making audittrial add function look like the AuditTrialListAdapt.GetObjectkey abstr. Function
            '' Must be overrided
            Return ""
        End Function


        ''' <summary>
        ''' Validate values from data source, to handle rules consisting of
        ''' relations between values.
        ''' </summary>
        ''' <param name="dataFromUI">To be checked.</param>
        Public Sub ValidateChanges(ByVal dataFromUI As TableDataCollection) Implements ValleRo.IDtViewDataSource.ValidateChanges
            ' Passes the current state, so validation rules can differ between EDIT and ADD_NEW.
            Me.ValidateChanges(dataFromUI, Me._currentState)
        End Sub

        ''' <summary>
        ''' When called, tell the object in question that everything in the transaction has been
        ''' processed by the database, meaning that information shall not be "guessed" from here,
        ''' but rather read from the answer of the database. Example: A new document is created
        ''' It e.g. has an add-new link to a device. 
        ''' </summary>
        Public Overridable Sub AfterTransactionProcessing() Implements ValleRo.IDtViewDataSource.AfterTransactionProcessing
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Exception class for handling access denials.
    ''' </summary>
    <global.System.Serializable()> _
    Public Class BxAccessDeniedException
        Inherits ValleRo.BxErrorMessageException

#Region "Constructors"

        ''' <summary>
        ''' Deserialization constructor. A serializable exception needs it to be rebuilt after
        ''' crossing a Remoting boundary.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Constructor for BxAcessDeniedException.
        ''' Translates error message.
        ''' </summary>
        ''' <param name="textSource"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal textSource As UITextSource)
            MyBase.New(textSource.GetMessageText("error_privileges_missing", "You don't have privileges to enter into this action"), _
                       textSource.GetuniversalText("access_denied", "Access denied"))
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Exeption class for handling Concurrency violation.
    ''' </summary>
    <global.System.Serializable()> _
    Public Class BxConcurrencyException
        Inherits ValleRo.BxErrorMessageException

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Constructor for BxConcurrencyException.
        ''' Translates error message.
        ''' </summary>
        ''' <param name="textSource"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal textSource As UITextSource)
            ' Shares the "access_denied" caption key with BxAccessDeniedException, so both show
            ' the same caption.
            MyBase.New(textSource.GetMessageText("error_concurrency", "The record you are storing has been edited by some other user. You are not allowed to store changes."), _
                       textSource.GetuniversalText("access_denied", "Access denied"))
        End Sub

#End Region

    End Class

End Namespace
