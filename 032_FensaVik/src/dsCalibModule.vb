''' <summary>
''' Calibrator modules (CALMODULE) and the manufacturer of a module's model (CALMODULEMANUF), as dalCalibModule fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsCalibModule
    Inherits DataSet

    ''' <summary>
    ''' Typed handles on the two tables, both set by InitVars; each one is Nothing when its table is
    ''' absent or is not of the typed class.
    ''' </summary>
    Private tableCALMODULE As CALMODULEDataTable
    Private tableCALMODULEMANUF As CALMODULEMANUFDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsCalibModule"
        ' Both tables go into Tables before InitVars, which looks them up by name; adding them
        ' afterwards would leave both properties returning Nothing.
        Me.Tables.Add(New CALMODULEDataTable())
        Me.Tables.Add(New CALMODULEMANUFDataTable())
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The base constructor restores the tables from the serialized data, and InitVars then
        ' binds both fields to them.
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' TryCast returns Nothing for a missing or untyped table rather than throwing, so one
        ' field can be set while the other stays Nothing.
        Me.tableCALMODULE = TryCast(Me.Tables("CALMODULE"), CALMODULEDataTable)
        Me.tableCALMODULEMANUF = TryCast(Me.Tables("CALMODULEMANUF"), CALMODULEMANUFDataTable)
    End Sub

    Public Overrides Function Clone() As DataSet
        ' The base Clone gives the structure of both tables without their rows; InitVars binds the
        ' clone's fields to the clone's own tables and not to this set's tables.
        Dim cln As dsCalibModule = CType(MyBase.Clone(), dsCalibModule)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Returns the cached field, so it reflects Tables only as they were at the last InitVars.
    ''' </summary>
    Public ReadOnly Property CALMODULE() As CALMODULEDataTable
        Get
            Return Me.tableCALMODULE
        End Get
    End Property

    Public ReadOnly Property CALMODULEMANUF() As CALMODULEMANUFDataTable
        Get
            Return Me.tableCALMODULEMANUF
        End Get
    End Property


    ''' <summary>The CALMODULE table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class CALMODULEDataTable
        Inherits TypedTableBase(Of CALMODULERow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "CALMODULE"
            ' There are 21 columns, with CODE at index 0. The order fixes the ItemArray positions
            ' and, through dalBase.BuildKeyCommands, the order of the columns and ? placeholders
            ' in the INSERT and UPDATE, which OleDb binds by position.
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("CALMODULECODE", GetType(Integer))
            Me.Columns.Add("CALIBRATORCODE", GetType(Integer))
            Me.Columns.Add("REFSENSORCODE", GetType(Integer))
            Me.Columns.Add("MODMODELCODE", GetType(Integer))
            Me.Columns.Add("ISNEWEST", GetType(Byte))
            Me.Columns.Add("ASSETNUMBER", GetType(String))
            Me.Columns.Add("SERNO", GetType(String))
            ' ISACTIVE is an Integer while ISNEWEST, REMOVED and AUTOMATICSPECS are Byte;
            ' dalBase.OleDbTypeOf maps these to OleDbType.Integer and OleDbType.UnsignedTinyInt,
            ' so changing a type here changes the parameter type sent to the database.
            Me.Columns.Add("ISACTIVE", GetType(Integer))
            ' dalBase.OleDbTypeOf maps Date columns to OleDbType.DBTimeStamp, and String columns
            ' fall to its default of VarWChar.
            Me.Columns.Add("PURCHDATE", GetType(Date))
            Me.Columns.Add("CALDATE", GetType(Date))
            Me.Columns.Add("INTERVAL", GetType(Integer))
            Me.Columns.Add("INTERVALUNITCODE", GetType(Integer))
            Me.Columns.Add("DUEDATE", GetType(Date))
            Me.Columns.Add("TRACEDOC", GetType(String))
            Me.Columns.Add("CALLABORATORY", GetType(String))
            Me.Columns.Add("PROTOCOLCODE", GetType(Integer))
            Me.Columns.Add("CONNECTIONSTRING", GetType(String))
            Me.Columns.Add("NOTE", GetType(String))
            Me.Columns.Add("REMOVED", GetType(Byte))
            Me.Columns.Add("AUTOMATICSPECS", GetType(Byte))
            ' Placeholder keys count down from -1 (-1, -2, -3 and so on) for rows created here, so
            ' they stay distinct within the table until the database assigns CODE.
            With Me.Columns("CODE")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' The primary key makes CODE unique and non-null, and Rows.Find in FindByCODE searches
            ' on it.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Only the base restores the columns here; the column adds of the other constructor do
            ' not run, so no column is added twice.
            MyBase.New(info, context)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows marked Deleted are still counted until AcceptChanges.
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As CALMODULERow
            Get
                ' An index outside 0 to Count - 1 throws IndexOutOfRangeException, and a row that
                ' is not a CALMODULERow fails the cast.
                Return CType(Me.Rows(index), CALMODULERow)
            End Get
        End Property

        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                ' Each of these accessors looks the column up by name on every call and returns
                ' Nothing if the name is absent.
                Return Me.Columns("CODE")
            End Get
        End Property

        Public ReadOnly Property CALMODULECODEColumn() As DataColumn
            Get
                Return Me.Columns("CALMODULECODE")
            End Get
        End Property

        Public ReadOnly Property CALIBRATORCODEColumn() As DataColumn
            Get
                Return Me.Columns("CALIBRATORCODE")
            End Get
        End Property

        Public ReadOnly Property REFSENSORCODEColumn() As DataColumn
            Get
                Return Me.Columns("REFSENSORCODE")
            End Get
        End Property

        Public ReadOnly Property MODMODELCODEColumn() As DataColumn
            Get
                Return Me.Columns("MODMODELCODE")
            End Get
        End Property

        Public ReadOnly Property ISNEWESTColumn() As DataColumn
            Get
                Return Me.Columns("ISNEWEST")
            End Get
        End Property

        Public ReadOnly Property ASSETNUMBERColumn() As DataColumn
            Get
                Return Me.Columns("ASSETNUMBER")
            End Get
        End Property

        Public ReadOnly Property SERNOColumn() As DataColumn
            Get
                Return Me.Columns("SERNO")
            End Get
        End Property

        Public ReadOnly Property ISACTIVEColumn() As DataColumn
            Get
                Return Me.Columns("ISACTIVE")
            End Get
        End Property

        Public ReadOnly Property PURCHDATEColumn() As DataColumn
            Get
                Return Me.Columns("PURCHDATE")
            End Get
        End Property

        Public ReadOnly Property CALDATEColumn() As DataColumn
            Get
                Return Me.Columns("CALDATE")
            End Get
        End Property

        Public ReadOnly Property INTERVALColumn() As DataColumn
            Get
                Return Me.Columns("INTERVAL")
            End Get
        End Property

        Public ReadOnly Property INTERVALUNITCODEColumn() As DataColumn
            Get
                Return Me.Columns("INTERVALUNITCODE")
            End Get
        End Property

        Public ReadOnly Property DUEDATEColumn() As DataColumn
            Get
                Return Me.Columns("DUEDATE")
            End Get
        End Property

        Public ReadOnly Property TRACEDOCColumn() As DataColumn
            Get
                Return Me.Columns("TRACEDOC")
            End Get
        End Property

        Public ReadOnly Property CALLABORATORYColumn() As DataColumn
            Get
                Return Me.Columns("CALLABORATORY")
            End Get
        End Property

        Public ReadOnly Property PROTOCOLCODEColumn() As DataColumn
            Get
                Return Me.Columns("PROTOCOLCODE")
            End Get
        End Property

        Public ReadOnly Property CONNECTIONSTRINGColumn() As DataColumn
            Get
                Return Me.Columns("CONNECTIONSTRING")
            End Get
        End Property

        Public ReadOnly Property NOTEColumn() As DataColumn
            Get
                Return Me.Columns("NOTE")
            End Get
        End Property

        Public ReadOnly Property REMOVEDColumn() As DataColumn
            Get
                Return Me.Columns("REMOVED")
            End Get
        End Property

        Public ReadOnly Property AUTOMATICSPECSColumn() As DataColumn
            Get
                Return Me.Columns("AUTOMATICSPECS")
            End Get
        End Property

        Public Function NewCALMODULERow() As CALMODULERow
            ' NewRow builds the row through NewRowFromBuilder, so the cast holds; the row stays
            ' detached until it is passed to AddCALMODULERow.
            Return CType(Me.NewRow(), CALMODULERow)
        End Function

        Public Sub AddCALMODULERow(ByVal row As CALMODULERow)
            ' Throws on a CODE already present in the table, or on a row that belongs to another
            ' table.
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As CALMODULERow
            ' Returns Nothing when no row has that CODE.
            Return CType(Me.Rows.Find(New Object() {CODE}), CALMODULERow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' DataTable.Clone and Copy call this, so their result keeps the typed class.
            Return New CALMODULEDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CALMODULERow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(CALMODULERow)
        End Function
    End Class

    Public Class CALMODULERow
        Inherits DataRow

        ''' <summary>
        ''' Only the table builds rows, through NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property CODE() As Integer
            Get
                ' Every getter reads through CType, so a DBNull field throws InvalidCastException;
                ' of all the columns, only CALIBRATORCODE has an IsNull check to call before
                ' reading.
                Return CType(Me("CODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Changing CODE on an attached row changes its key, so FindByCODE then finds the
                ' row only under the new value; a value another row already uses throws
                ' ConstraintException.
                Me("CODE") = value
            End Set
        End Property

        Public Property CALMODULECODE() As Integer
            Get
                Return CType(Me("CALMODULECODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CALMODULECODE") = value
            End Set
        End Property

        Public Property CALIBRATORCODE() As Integer
            Get
                ' This getter throws on DBNull like the others; call IsCALIBRATORCODENull first to
                ' tell that case apart.
                Return CType(Me("CALIBRATORCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CALIBRATORCODE") = value
            End Set
        End Property

        Public Property REFSENSORCODE() As Integer
            Get
                Return CType(Me("REFSENSORCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("REFSENSORCODE") = value
            End Set
        End Property

        Public Property MODMODELCODE() As Integer
            Get
                Return CType(Me("MODMODELCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MODMODELCODE") = value
            End Set
        End Property

        Public Property ISNEWEST() As Byte
            Get
                Return CType(Me("ISNEWEST"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("ISNEWEST") = value
            End Set
        End Property

        Public Property ASSETNUMBER() As String
            Get
                ' The string getters also throw on DBNull, because CType does not turn DBNull into
                ' Nothing or an empty string.
                Return CType(Me("ASSETNUMBER"), String)
            End Get
            Set(ByVal value As String)
                Me("ASSETNUMBER") = value
            End Set
        End Property

        Public Property SERNO() As String
            Get
                Return CType(Me("SERNO"), String)
            End Get
            Set(ByVal value As String)
                Me("SERNO") = value
            End Set
        End Property

        Public Property ISACTIVE() As Integer
            Get
                Return CType(Me("ISACTIVE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ISACTIVE") = value
            End Set
        End Property

        Public Property PURCHDATE() As Date
            Get
                ' The Date getters throw InvalidCastException on DBNull as well, so an unset
                ' PURCHDATE, CALDATE or DUEDATE cannot be read through these properties.
                Return CType(Me("PURCHDATE"), Date)
            End Get
            Set(ByVal value As Date)
                Me("PURCHDATE") = value
            End Set
        End Property

        Public Property CALDATE() As Date
            Get
                Return CType(Me("CALDATE"), Date)
            End Get
            Set(ByVal value As Date)
                Me("CALDATE") = value
            End Set
        End Property

        Public Property INTERVAL() As Integer
            Get
                Return CType(Me("INTERVAL"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("INTERVAL") = value
            End Set
        End Property

        Public Property INTERVALUNITCODE() As Integer
            Get
                Return CType(Me("INTERVALUNITCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("INTERVALUNITCODE") = value
            End Set
        End Property

        Public Property DUEDATE() As Date
            Get
                Return CType(Me("DUEDATE"), Date)
            End Get
            Set(ByVal value As Date)
                Me("DUEDATE") = value
            End Set
        End Property

        Public Property TRACEDOC() As String
            Get
                Return CType(Me("TRACEDOC"), String)
            End Get
            Set(ByVal value As String)
                Me("TRACEDOC") = value
            End Set
        End Property

        Public Property CALLABORATORY() As String
            Get
                Return CType(Me("CALLABORATORY"), String)
            End Get
            Set(ByVal value As String)
                Me("CALLABORATORY") = value
            End Set
        End Property

        Public Property PROTOCOLCODE() As Integer
            Get
                Return CType(Me("PROTOCOLCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PROTOCOLCODE") = value
            End Set
        End Property

        Public Property CONNECTIONSTRING() As String
            Get
                Return CType(Me("CONNECTIONSTRING"), String)
            End Get
            Set(ByVal value As String)
                Me("CONNECTIONSTRING") = value
            End Set
        End Property

        Public Property NOTE() As String
            Get
                Return CType(Me("NOTE"), String)
            End Get
            Set(ByVal value As String)
                Me("NOTE") = value
            End Set
        End Property

        Public Property REMOVED() As Byte
            Get
                Return CType(Me("REMOVED"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("REMOVED") = value
            End Set
        End Property

        Public Property AUTOMATICSPECS() As Byte
            Get
                Return CType(Me("AUTOMATICSPECS"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("AUTOMATICSPECS") = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the field without casting, so it answers in exactly the case where the
        ''' CALIBRATORCODE getter would throw.
        ''' </summary>
        Public Function IsCALIBRATORCODENull() As Boolean
            Return Me.IsNull("CALIBRATORCODE")
        End Function

        Public Sub SetCALIBRATORCODENull()
            ' Convert.DBNull is DBNull.Value, and the column accepts it because only CODE is made
            ' non-null by the primary key; on an unchanged, attached row this marks the row
            ' Modified.
            Me("CALIBRATORCODE") = Convert.DBNull
        End Sub

    End Class

    ''' <summary>The CALMODULEMANUF table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class CALMODULEMANUFDataTable
        Inherits TypedTableBase(Of CALMODULEMANUFRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "CALMODULEMANUF"
            ' NAME comes before CODE, so ItemArray holds NAME at index 0 and CODE at index 1, the
            ' reverse of CALMODULE, where CODE comes first.
            Me.Columns.Add("NAME", GetType(String))
            Me.Columns.Add("CODE", GetType(Integer))
            ' Rows created here get the same countdown of placeholder keys as CALMODULE: -1, -2
            ' and so on.
            With Me.Columns("CODE")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' The primary key makes CODE unique and non-null here too; a duplicate CODE throws
            ' ConstraintException when the row is added.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As CALMODULEMANUFRow
            Get
                Return CType(Me.Rows(index), CALMODULEMANUFRow)
            End Get
        End Property

        Public ReadOnly Property NAMEColumn() As DataColumn
            Get
                Return Me.Columns("NAME")
            End Get
        End Property

        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                Return Me.Columns("CODE")
            End Get
        End Property

        Public Function NewCALMODULEMANUFRow() As CALMODULEMANUFRow
            Return CType(Me.NewRow(), CALMODULEMANUFRow)
        End Function

        Public Sub AddCALMODULEMANUFRow(ByVal row As CALMODULEMANUFRow)
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As CALMODULEMANUFRow
            ' Returns Nothing when no manufacturer row has that CODE.
            Return CType(Me.Rows.Find(New Object() {CODE}), CALMODULEMANUFRow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' DataTable.Clone and Copy call this, so their result is again a
            ' CALMODULEMANUFDataTable.
            Return New CALMODULEMANUFDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' NewRow passes through here, which is why the cast in NewCALMODULEMANUFRow succeeds.
            Return New CALMODULEMANUFRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(CALMODULEMANUFRow)
        End Function
    End Class

    Public Class CALMODULEMANUFRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property NAME() As String
            Get
                ' A DBNull in NAME makes this getter throw InvalidCastException, and this row type
                ' has no IsNull helper to check it first.
                Return CType(Me("NAME"), String)
            End Get
            Set(ByVal value As String)
                Me("NAME") = value
            End Set
        End Property

        Public Property CODE() As Integer
            Get
                Return CType(Me("CODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Assigning CODE re-keys the row, so FindByCODE finds it only under the new value;
                ' a value already used in the table throws ConstraintException.
                Me("CODE") = value
            End Set
        End Property

    End Class

End Class
