''' <summary>
''' Plant structure nodes as dalPlant fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsPlantStructure
    Inherits DataSet

    ''' <summary>
    ''' Field behind the PLANTSTRUCTURE property, bound by InitVars. It stays Nothing until that
    ''' search has found the typed table.
    ''' </summary>
    Private tablePLANTSTRUCTURE As PLANTSTRUCTUREDataTable

    ''' <summary>
    ''' The table is added before InitVars so that the name lookup there finds it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsPlantStructure"
        Me.Tables.Add(New PLANTSTRUCTUREDataTable())
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' After the base restores Tables from serialized data, InitVars binds the field again by name.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        Me.tablePLANTSTRUCTURE = TryCast(Me.Tables("PLANTSTRUCTURE"), PLANTSTRUCTUREDataTable)
    End Sub

    ''' <summary>
    ''' The base Clone gives a copy of the schema without rows. InitVars then binds the copy's
    ''' PLANTSTRUCTURE table to its own field.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As dsPlantStructure = CType(MyBase.Clone(), dsPlantStructure)
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property PLANTSTRUCTURE() As PLANTSTRUCTUREDataTable
        Get
            Return Me.tablePLANTSTRUCTURE
        End Get
    End Property


    ''' <summary>The PLANTSTRUCTURE table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class PLANTSTRUCTUREDataTable
        Inherits TypedTableBase(Of PLANTSTRUCTURERow)

        ''' <summary>
        ''' Eight columns, with CODE first. Only CODE has a typed ...Column accessor, so code that
        ''' needs TAG, PARENT, PATH or the others as DataColumn objects must use Columns with the
        ''' name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PLANTSTRUCTURE"
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("TAG", GetType(String))
            Me.Columns.Add("DESCRIPTION", GetType(String))
            ' PARENT is an Integer column with no relation or constraint to CODE declared here, so
            ' nothing in this table checks that it names an existing row.
            Me.Columns.Add("PARENT", GetType(Integer))
            ' ISACTIVE is a Byte, not a Boolean, so tests on it compare numbers.
            Me.Columns.Add("ISACTIVE", GetType(Byte))
            Me.Columns.Add("PATH", GetType(String))
            Me.Columns.Add("OWNERPERSONCODE", GetType(Integer))
            Me.Columns.Add("OWNERGROUPCODE", GetType(Integer))
            ' Rows created locally count down from -1: the first gets -1, the next -2.
            With Me.Columns("CODE")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' Key used by FindByCODE; a second row with the same CODE is refused with an
            ' exception.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Same as Rows.Count, which still includes rows marked Deleted until changes are accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Throws for an index outside 0 to Count-1.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As PLANTSTRUCTURERow
            Get
                Return CType(Me.Rows(index), PLANTSTRUCTURERow)
            End Get
        End Property

        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                Return Me.Columns("CODE")
            End Get
        End Property


        ''' <summary>
        ''' Returns a detached row whose CODE is already assigned. It joins the table only through
        ''' AddPLANTSTRUCTURERow.
        ''' </summary>
        Public Function NewPLANTSTRUCTURERow() As PLANTSTRUCTURERow
            Return CType(Me.NewRow(), PLANTSTRUCTURERow)
        End Function

        Public Sub AddPLANTSTRUCTURERow(ByVal row As PLANTSTRUCTURERow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Returns Nothing when no row has that CODE.
        ''' </summary>
        Public Function FindByCODE(ByVal CODE As Integer) As PLANTSTRUCTURERow
            Return CType(Me.Rows.Find(New Object() {CODE}), PLANTSTRUCTURERow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New PLANTSTRUCTUREDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row of this table is built here, which keeps the casts to PLANTSTRUCTURERow
            ' valid.
            Return New PLANTSTRUCTURERow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PLANTSTRUCTURERow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row. Each property casts the stored value, so a column holding DBNull throws
    ''' InvalidCastException when read.
    ''' </summary>
    Public Class PLANTSTRUCTURERow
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

        Public Property TAG() As String
            Get
                Return CType(Me("TAG"), String)
            End Get
            Set(ByVal value As String)
                Me("TAG") = value
            End Set
        End Property

        Public Property DESCRIPTION() As String
            Get
                Return CType(Me("DESCRIPTION"), String)
            End Get
            Set(ByVal value As String)
                Me("DESCRIPTION") = value
            End Set
        End Property

        Public Property PARENT() As Integer
            Get
                ' PARENT is read as Integer with no null handling, so a row stored with a NULL
                ' PARENT throws here rather than returning 0.
                Return CType(Me("PARENT"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PARENT") = value
            End Set
        End Property

        Public Property ISACTIVE() As Byte
            Get
                Return CType(Me("ISACTIVE"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("ISACTIVE") = value
            End Set
        End Property

        Public Property PATH() As String
            Get
                Return CType(Me("PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("PATH") = value
            End Set
        End Property

        Public Property OWNERPERSONCODE() As Integer
            Get
                ' OWNERPERSONCODE and OWNERGROUPCODE behave the same way: they read as Integer and
                ' throw on DBNull.
                Return CType(Me("OWNERPERSONCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("OWNERPERSONCODE") = value
            End Set
        End Property

        Public Property OWNERGROUPCODE() As Integer
            Get
                Return CType(Me("OWNERGROUPCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("OWNERGROUPCODE") = value
            End Set
        End Property

    End Class

End Class
