''' <summary>
''' Device models as dalModel fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsModel
    Inherits DataSet

    ''' <summary>
    ''' Holds the typed MODEL table once InitVars has found it. The MODEL property returns this
    ''' field, so it reads Nothing until then.
    ''' </summary>
    Private tableMODEL As MODELDataTable

    ''' <summary>
    ''' The new MODELDataTable goes into Tables first so that InitVars, which searches Tables by
    ''' name, can bind the field to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsModel"
        Me.Tables.Add(New MODELDataTable())
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Runs when a serialized dsModel is restored. After the base has rebuilt Tables, InitVars
    ''' binds the field again and leaves it Nothing if the restored MODEL table is not of the typed
    ''' class.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' The search uses the name MODEL, which must stay equal to the TableName set in the table
        ' constructor, or every dsModel will expose Nothing.
        Me.tableMODEL = TryCast(Me.Tables("MODEL"), MODELDataTable)
    End Sub

    ''' <summary>
    ''' MyBase.Clone copies schema and constraints but no rows into an object of the same type.
    ''' InitVars then binds the copy's field to the MODEL table in the copy's own collection.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As dsModel = CType(MyBase.Clone(), dsModel)
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property MODEL() As MODELDataTable
        Get
            Return Me.tableMODEL
        End Get
    End Property


    ''' <summary>The MODEL table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class MODELDataTable
        Inherits TypedTableBase(Of MODELRow)

        ''' <summary>
        ''' Column order here is also ItemArray order. For example, ItemArray(0) is CODE,
        ''' ItemArray(10) is MANUFCODE and ItemArray(12) is REMOVED, so inserting a column shifts
        ''' every later index.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "MODEL"
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("ID", GetType(String))
            Me.Columns.Add("NAME", GetType(String))
            ' RANGE, the other three ...RANGE columns and WEIGHT are all String columns, so
            ' nothing in this table parses or range-checks their contents.
            Me.Columns.Add("RANGE", GetType(String))
            Me.Columns.Add("WETPMATER", GetType(String))
            Me.Columns.Add("PCONCODE", GetType(Integer))
            Me.Columns.Add("PROTEMPRANGE", GetType(String))
            Me.Columns.Add("ENVTEMPRANGE", GetType(String))
            Me.Columns.Add("ENVHUMIRANGE", GetType(String))
            Me.Columns.Add("WEIGHT", GetType(String))
            ' MANUFCODE is a plain Integer column. No relation or foreign-key constraint is
            ' declared in this dataset, so its value is not checked against any other table.
            Me.Columns.Add("MANUFCODE", GetType(Integer))
            Me.Columns.Add("NOTE", GetType(String))
            Me.Columns.Add("REMOVED", GetType(Byte))
            ' New rows count down from -1: the first new row gets CODE -1, the next -2 and so on.
            With Me.Columns("CODE")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' CODE becomes the key that FindByCODE searches and that rejects duplicate and DBNull
            ' values when rows are added.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Counts every row in the collection, including rows marked Deleted whose changes have not
        ''' yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Zero-based index into Rows. The cast relies on NewRowFromBuilder having made every row a
        ''' MODELRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MODELRow
            Get
                Return CType(Me.Rows(index), MODELRow)
            End Get
        End Property

        ''' <summary>
        ''' These accessors resolve the column by name on each call, so they return Nothing if a
        ''' column has been removed or renamed.
        ''' </summary>
        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                Return Me.Columns("CODE")
            End Get
        End Property

        Public ReadOnly Property IDColumn() As DataColumn
            Get
                Return Me.Columns("ID")
            End Get
        End Property

        Public ReadOnly Property NAMEColumn() As DataColumn
            Get
                Return Me.Columns("NAME")
            End Get
        End Property

        Public ReadOnly Property RANGEColumn() As DataColumn
            Get
                Return Me.Columns("RANGE")
            End Get
        End Property

        Public ReadOnly Property WETPMATERColumn() As DataColumn
            Get
                Return Me.Columns("WETPMATER")
            End Get
        End Property

        Public ReadOnly Property PCONCODEColumn() As DataColumn
            Get
                Return Me.Columns("PCONCODE")
            End Get
        End Property

        Public ReadOnly Property PROTEMPRANGEColumn() As DataColumn
            Get
                Return Me.Columns("PROTEMPRANGE")
            End Get
        End Property

        Public ReadOnly Property ENVTEMPRANGEColumn() As DataColumn
            Get
                Return Me.Columns("ENVTEMPRANGE")
            End Get
        End Property

        Public ReadOnly Property ENVHUMIRANGEColumn() As DataColumn
            Get
                Return Me.Columns("ENVHUMIRANGE")
            End Get
        End Property

        Public ReadOnly Property WEIGHTColumn() As DataColumn
            Get
                Return Me.Columns("WEIGHT")
            End Get
        End Property

        Public ReadOnly Property MANUFCODEColumn() As DataColumn
            Get
                Return Me.Columns("MANUFCODE")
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

        ''' <summary>
        ''' The new row is detached and already carries the next negative CODE. No other column is
        ''' given a default here, so the others hold DBNull until set. Add the row with AddMODELRow.
        ''' </summary>
        Public Function NewMODELRow() As MODELRow
            Return CType(Me.NewRow(), MODELRow)
        End Function

        ''' <summary>
        ''' Adding enforces the CODE key, so a row whose CODE is already in the table throws, and a
        ''' row that belongs to another table is refused.
        ''' </summary>
        Public Sub AddMODELRow(ByVal row As MODELRow)
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As MODELRow
            ' Returns Nothing when CODE is absent; the lookup runs through the primary key set in
            ' the constructor.
            Return CType(Me.Rows.Find(New Object() {CODE}), MODELRow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Lets DataTable.Clone and Copy produce MODELDataTable instances, keeping typed access
            ' on copies.
            Return New MODELDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' The only place MODELRow instances are made, since the row constructor is Friend and
            ' needs the builder this table supplies.
            Return New MODELRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(MODELRow)
        End Function
    End Class

    ''' <summary>
    ''' Strongly typed view of one MODEL record. Each property maps to the column of its own name,
    ''' with no caching or conversion beyond the cast.
    ''' </summary>
    Public Class MODELRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property CODE() As Integer
            Get
                Return CType(Me("CODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CODE") = value
            End Set
        End Property

        Public Property ID() As String
            Get
                Return CType(Me("ID"), String)
            End Get
            Set(ByVal value As String)
                Me("ID") = value
            End Set
        End Property

        Public Property NAME() As String
            Get
                ' String getters throw on DBNull rather than returning Nothing, the same as the
                ' numeric ones.
                Return CType(Me("NAME"), String)
            End Get
            Set(ByVal value As String)
                Me("NAME") = value
            End Set
        End Property

        Public Property RANGE() As String
            Get
                Return CType(Me("RANGE"), String)
            End Get
            Set(ByVal value As String)
                Me("RANGE") = value
            End Set
        End Property

        Public Property WETPMATER() As String
            Get
                Return CType(Me("WETPMATER"), String)
            End Get
            Set(ByVal value As String)
                Me("WETPMATER") = value
            End Set
        End Property

        Public Property PCONCODE() As Integer
            Get
                ' PCONCODE reads as Integer, so a NULL value throws InvalidCastException instead
                ' of giving 0. MANUFCODE behaves the same way.
                Return CType(Me("PCONCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PCONCODE") = value
            End Set
        End Property

        Public Property PROTEMPRANGE() As String
            Get
                Return CType(Me("PROTEMPRANGE"), String)
            End Get
            Set(ByVal value As String)
                Me("PROTEMPRANGE") = value
            End Set
        End Property

        Public Property ENVTEMPRANGE() As String
            Get
                Return CType(Me("ENVTEMPRANGE"), String)
            End Get
            Set(ByVal value As String)
                Me("ENVTEMPRANGE") = value
            End Set
        End Property

        Public Property ENVHUMIRANGE() As String
            Get
                Return CType(Me("ENVHUMIRANGE"), String)
            End Get
            Set(ByVal value As String)
                Me("ENVHUMIRANGE") = value
            End Set
        End Property

        Public Property WEIGHT() As String
            Get
                Return CType(Me("WEIGHT"), String)
            End Get
            Set(ByVal value As String)
                Me("WEIGHT") = value
            End Set
        End Property

        Public Property MANUFCODE() As Integer
            Get
                ' No lookup happens here; the getter returns whatever Integer is stored, whether
                ' or not a manufacturer with that CODE is loaded anywhere.
                Return CType(Me("MANUFCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MANUFCODE") = value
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
                ' REMOVED is a Byte column, so only 0 to 255 can be set, and reading a NULL
                ' throws.
                Return CType(Me("REMOVED"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("REMOVED") = value
            End Set
        End Property

    End Class

End Class
