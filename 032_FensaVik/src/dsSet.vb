''' <summary>
''' Set descriptions as dalSet fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsSet
    Inherits DataSet

    ''' <summary>
    ''' Typed handle to the SETDESCRIPTION table, set only by InitVars; it stays Nothing until
    ''' InitVars runs and goes stale if the Tables collection is rebuilt without calling InitVars
    ''' again.
    ''' </summary>
    Private tableSETDESCRIPTION As SETDESCRIPTIONDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsSet"
        ' The table must be added before InitVars, because InitVars looks it up by name; with the
        ' order swapped, the SETDESCRIPTION property would return Nothing.
        Me.Tables.Add(New SETDESCRIPTIONDataTable())
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The base constructor rebuilds the tables from the serialized data, so the cached field
        ' has to be bound again afterwards.
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' TryCast yields Nothing instead of throwing when no table has that name or the table has
        ' another type.
        Me.tableSETDESCRIPTION = TryCast(Me.Tables("SETDESCRIPTION"), SETDESCRIPTIONDataTable)
    End Sub

    Public Overrides Function Clone() As DataSet
        Dim cln As dsSet = CType(MyBase.Clone(), dsSet)
        ' The clone gets its own Tables collection, so its field is re-bound to point at the
        ' clone's table and not at this instance's.
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property SETDESCRIPTION() As SETDESCRIPTIONDataTable
        Get
            Return Me.tableSETDESCRIPTION
        End Get
    End Property


    ''' <summary>The SETDESCRIPTION table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class SETDESCRIPTIONDataTable
        Inherits TypedTableBase(Of SETDESCRIPTIONRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "SETDESCRIPTION"
            Me.Columns.Add("CODE", GetType(Integer))
            ' POSITION is a Byte, so only 0 to 255 fit; a larger value fails when it is converted
            ' for the column.
            Me.Columns.Add("POSITION", GetType(Byte))
            Me.Columns.Add("NAME", GetType(String))
            Me.Columns.Add("DESCRIPTION", GetType(String))
            With Me.Columns("CODE")
                .AutoIncrement = True
                ' Locally created rows get CODE -1, -2, -3 and so on (seed -1, step -1), which
                ' keeps their temporary keys negative; for example, three NewSETDESCRIPTIONRow
                ' calls yield -1, -2 and -3.
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' As the primary key, CODE must be unique and non-null, so adding a row whose CODE is
            ' already present throws a ConstraintException; the key is also what lets Rows.Find
            ' work in FindByCODE.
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As SETDESCRIPTIONRow
            Get
                ' The cast holds because NewRowFromBuilder creates every row of this table as a
                ' SETDESCRIPTIONRow; an index outside 0 to Count-1 throws from Rows.
                Return CType(Me.Rows(index), SETDESCRIPTIONRow)
            End Get
        End Property

        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                Return Me.Columns("CODE")
            End Get
        End Property

        Public ReadOnly Property POSITIONColumn() As DataColumn
            Get
                Return Me.Columns("POSITION")
            End Get
        End Property

        Public ReadOnly Property NAMEColumn() As DataColumn
            Get
                Return Me.Columns("NAME")
            End Get
        End Property

        Public ReadOnly Property DESCRIPTIONColumn() As DataColumn
            Get
                Return Me.Columns("DESCRIPTION")
            End Get
        End Property

        Public Function NewSETDESCRIPTIONRow() As SETDESCRIPTIONRow
            ' The new row is detached and already carries its next negative CODE; it becomes part
            ' of the table only through AddSETDESCRIPTIONRow.
            Return CType(Me.NewRow(), SETDESCRIPTIONRow)
        End Function

        Public Sub AddSETDESCRIPTIONRow(ByVal row As SETDESCRIPTIONRow)
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As SETDESCRIPTIONRow
            ' Returns Nothing when no row has this CODE.
            Return CType(Me.Rows.Find(New Object() {CODE}), SETDESCRIPTIONRow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' This lets Clone and Copy of the table produce the typed class rather than a plain
            ' DataTable.
            Return New SETDESCRIPTIONDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' This is the hook that makes every row of this table a SETDESCRIPTIONRow.
            Return New SETDESCRIPTIONRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(SETDESCRIPTIONRow)
        End Function
    End Class

    Public Class SETDESCRIPTIONRow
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

        Public Property POSITION() As Byte
            Get
                Return CType(Me("POSITION"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("POSITION") = value
            End Set
        End Property

        Public Property NAME() As String
            Get
                ' If the field holds DBNull, as it does for a missing NAME, the cast throws an
                ' InvalidCastException instead of returning Nothing; the same applies to the other
                ' getters.
                Return CType(Me("NAME"), String)
            End Get
            Set(ByVal value As String)
                Me("NAME") = value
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

    End Class

End Class
