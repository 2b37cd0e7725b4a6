''' <summary>
''' Event history rows as dalEventHistory fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsEventHistory
    Inherits DataSet

    ''' <summary>
    ''' The EVENTHISTORY property returns this field. It stays Nothing until InitVars finds a table
    ''' of the typed class named "EVENTHISTORY".
    ''' </summary>
    Private tableEVENTHISTORY As EVENTHISTORYDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsEventHistory"
        ' The table is added first because InitVars locates it by name. Calling InitVars earlier
        ' would leave the field Nothing.
        Me.Tables.Add(New EVENTHISTORYDataTable())
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization restores the tables through the base class and skips the parameterless
        ' constructor, so the field is set again from the restored Tables.
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' When the table is absent, or is present only as a plain DataTable, TryCast yields
        ' Nothing rather than an exception.
        Me.tableEVENTHISTORY = TryCast(Me.Tables("EVENTHISTORY"), EVENTHISTORYDataTable)
    End Sub

    Public Overrides Function Clone() As DataSet
        ' The base clone returns a new dsEventHistory holding an empty copy of the schema.
        ' Rebinding its field makes EVENTHISTORY on the copy return the copy's table.
        Dim cln As dsEventHistory = CType(MyBase.Clone(), dsEventHistory)
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property EVENTHISTORY() As EVENTHISTORYDataTable
        Get
            Return Me.tableEVENTHISTORY
        End Get
    End Property


    ''' <summary>The EVENTHISTORY table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class EVENTHISTORYDataTable
        Inherits TypedTableBase(Of EVENTHISTORYRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "EVENTHISTORY"
            ' The fifteen columns take ordinals in this order, EVENTCODE at 0 through XMLTAG at
            ' 14. EVENTCODE alone gets a key and an auto-increment below.
            Me.Columns.Add("EVENTCODE", GetType(Integer))
            Me.Columns.Add("POSFUNCCODE", GetType(Integer))
            Me.Columns.Add("DEVFUNCCODE", GetType(Integer))
            Me.Columns.Add("MAINTCODE", GetType(Integer))
            Me.Columns.Add("MODRNGCODE", GetType(Integer))
            Me.Columns.Add("EVENTCLASSCODE", GetType(Integer))
            ' EVENTTIME and JOINTTIME are typed Date, so the table converts values put into them
            ' to Date or rejects them.
            Me.Columns.Add("EVENTTIME", GetType(Date))
            Me.Columns.Add("POSCODE", GetType(Integer))
            Me.Columns.Add("DEVCODE", GetType(Integer))
            Me.Columns.Add("CALMODULECODE", GetType(Integer))
            Me.Columns.Add("ISVALIDEVENT", GetType(Byte))
            Me.Columns.Add("JOINTSTATUS", GetType(Integer))
            Me.Columns.Add("JOINTTIME", GetType(Date))
            Me.Columns.Add("CERTIFICATENO", GetType(String))
            Me.Columns.Add("XMLTAG", GetType(String))
            With Me.Columns("EVENTCODE")
                ' New in-memory events get EVENTCODE -1, then -2, then -3 and so on, which keeps
                ' them apart from any zero or positive code already in the table.
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' A duplicate EVENTCODE makes Rows.Add throw a ConstraintException. The key is also
            ' what Rows.Find searches in FindByEVENTCODE.
            Me.PrimaryKey = New DataColumn() {Me.Columns("EVENTCODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Columns, key and rows are read back from the stream; none of the setup in the
            ' parameterless constructor runs.
            MyBase.New(info, context)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows that are deleted but not yet accepted still count here.
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As EVENTHISTORYRow
            Get
                ' Throws for an index outside the rows. The cast cannot fail, because
                ' NewRowFromBuilder makes every row an EVENTHISTORYRow.
                Return CType(Me.Rows(index), EVENTHISTORYRow)
            End Get
        End Property

        Public ReadOnly Property EVENTCODEColumn() As DataColumn
            Get
                ' Each column property is a name lookup made on every call, and it yields Nothing
                ' if that column is no longer in the table.
                Return Me.Columns("EVENTCODE")
            End Get
        End Property

        Public ReadOnly Property POSFUNCCODEColumn() As DataColumn
            Get
                Return Me.Columns("POSFUNCCODE")
            End Get
        End Property

        Public ReadOnly Property DEVFUNCCODEColumn() As DataColumn
            Get
                Return Me.Columns("DEVFUNCCODE")
            End Get
        End Property

        Public ReadOnly Property MAINTCODEColumn() As DataColumn
            Get
                Return Me.Columns("MAINTCODE")
            End Get
        End Property

        Public ReadOnly Property MODRNGCODEColumn() As DataColumn
            Get
                Return Me.Columns("MODRNGCODE")
            End Get
        End Property

        Public ReadOnly Property EVENTCLASSCODEColumn() As DataColumn
            Get
                Return Me.Columns("EVENTCLASSCODE")
            End Get
        End Property

        Public ReadOnly Property EVENTTIMEColumn() As DataColumn
            Get
                Return Me.Columns("EVENTTIME")
            End Get
        End Property

        Public ReadOnly Property POSCODEColumn() As DataColumn
            Get
                Return Me.Columns("POSCODE")
            End Get
        End Property

        Public ReadOnly Property DEVCODEColumn() As DataColumn
            Get
                Return Me.Columns("DEVCODE")
            End Get
        End Property

        Public ReadOnly Property CALMODULECODEColumn() As DataColumn
            Get
                Return Me.Columns("CALMODULECODE")
            End Get
        End Property

        Public ReadOnly Property ISVALIDEVENTColumn() As DataColumn
            Get
                Return Me.Columns("ISVALIDEVENT")
            End Get
        End Property

        Public ReadOnly Property JOINTSTATUSColumn() As DataColumn
            Get
                Return Me.Columns("JOINTSTATUS")
            End Get
        End Property

        Public ReadOnly Property JOINTTIMEColumn() As DataColumn
            Get
                Return Me.Columns("JOINTTIME")
            End Get
        End Property

        Public ReadOnly Property CERTIFICATENOColumn() As DataColumn
            Get
                Return Me.Columns("CERTIFICATENO")
            End Get
        End Property

        Public ReadOnly Property XMLTAGColumn() As DataColumn
            Get
                Return Me.Columns("XMLTAG")
            End Get
        End Property

        ''' <summary>
        ''' The row is not in the table until AddEVENTHISTORYRow. Its EVENTCODE has already been
        ''' given the next negative value.
        ''' </summary>
        Public Function NewEVENTHISTORYRow() As EVENTHISTORYRow
            Return CType(Me.NewRow(), EVENTHISTORYRow)
        End Function

        Public Sub AddEVENTHISTORYRow(ByVal row As EVENTHISTORYRow)
            ' Adding a row that belongs to another table, is already here, or repeats an existing
            ' EVENTCODE throws.
            Me.Rows.Add(row)
        End Sub

        Public Function FindByEVENTCODE(ByVal EVENTCODE As Integer) As EVENTHISTORYRow
            ' Returns Nothing when no row carries that EVENTCODE.
            Return CType(Me.Rows.Find(New Object() {EVENTCODE}), EVENTHISTORYRow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Used by the base class when the table is cloned or copied, so the result keeps the
            ' EVENTHISTORY columns' typed accessors.
            Return New EVENTHISTORYDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row the table makes comes from here, which keeps the EVENTHISTORYRow casts in
            ' Item, NewEVENTHISTORYRow and FindByEVENTCODE valid.
            Return New EVENTHISTORYRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            ' Gives the base class the row type for typed row arrays such as those from Select.
            Return GetType(EVENTHISTORYRow)
        End Function
    End Class

    Public Class EVENTHISTORYRow
        Inherits DataRow

        ''' <summary>
        ''' Friend, so callers obtain rows only through the table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property EVENTCODE() As Integer
            Get
                Return CType(Me("EVENTCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Changing the key of an attached row to one already held by another row throws a
                ' ConstraintException.
                Me("EVENTCODE") = value
            End Set
        End Property

        Public Property POSFUNCCODE() As Integer
            Get
                ' Reading a column that holds DBNull throws InvalidCastException, here and in
                ' every getter of this class. Columns that a load may leave empty should be
                ' checked with IsNull and the column name first.
                Return CType(Me("POSFUNCCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("POSFUNCCODE") = value
            End Set
        End Property

        Public Property DEVFUNCCODE() As Integer
            Get
                Return CType(Me("DEVFUNCCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("DEVFUNCCODE") = value
            End Set
        End Property

        Public Property MAINTCODE() As Integer
            Get
                Return CType(Me("MAINTCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MAINTCODE") = value
            End Set
        End Property

        Public Property MODRNGCODE() As Integer
            Get
                Return CType(Me("MODRNGCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MODRNGCODE") = value
            End Set
        End Property

        Public Property EVENTCLASSCODE() As Integer
            Get
                Return CType(Me("EVENTCLASSCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("EVENTCLASSCODE") = value
            End Set
        End Property

        Public Property EVENTTIME() As Date
            Get
                ' The Date is returned as stored, with no time-zone or kind conversion made in
                ' this getter.
                Return CType(Me("EVENTTIME"), Date)
            End Get
            Set(ByVal value As Date)
                Me("EVENTTIME") = value
            End Set
        End Property

        Public Property POSCODE() As Integer
            Get
                Return CType(Me("POSCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("POSCODE") = value
            End Set
        End Property

        Public Property DEVCODE() As Integer
            Get
                Return CType(Me("DEVCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("DEVCODE") = value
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

        Public Property ISVALIDEVENT() As Byte
            Get
                ' ISVALIDEVENT is a Byte column rather than a Boolean. The getter hands back the
                ' stored number, and values outside 0 to 255 cannot be set.
                Return CType(Me("ISVALIDEVENT"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("ISVALIDEVENT") = value
            End Set
        End Property

        Public Property JOINTSTATUS() As Integer
            Get
                Return CType(Me("JOINTSTATUS"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("JOINTSTATUS") = value
            End Set
        End Property

        Public Property JOINTTIME() As Date
            Get
                ' A null JOINTTIME throws here instead of returning a default Date, so check
                ' IsNull("JOINTTIME") before reading it.
                Return CType(Me("JOINTTIME"), Date)
            End Get
            Set(ByVal value As Date)
                Me("JOINTTIME") = value
            End Set
        End Property

        Public Property CERTIFICATENO() As String
            Get
                ' DBNull does not convert to String, so a row without CERTIFICATENO throws
                ' InvalidCastException here rather than returning Nothing.
                Return CType(Me("CERTIFICATENO"), String)
            End Get
            Set(ByVal value As String)
                Me("CERTIFICATENO") = value
            End Set
        End Property

        Public Property XMLTAG() As String
            Get
                ' Like CERTIFICATENO, this throws on DBNull. An empty string and a null value are
                ' different states in this column.
                Return CType(Me("XMLTAG"), String)
            End Get
            Set(ByVal value As String)
                Me("XMLTAG") = value
            End Set
        End Property

    End Class

End Class
