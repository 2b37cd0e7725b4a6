''' <summary>
''' Manufacturers as dalManufacturer fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsManufacturer
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed table, assigned only by InitVars. The MANUFACTUR property
    ''' returns it as is, so it reads Nothing until InitVars has found a MANUFACTURDataTable in
    ''' Tables.
    ''' </summary>
    Private tableMANUFACTUR As MANUFACTURDataTable

    ''' <summary>
    ''' The table must be added to Tables before InitVars runs, because InitVars finds it by name.
    ''' In the other order the field stays Nothing and the MANUFACTUR property returns Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsManufacturer"
        Me.Tables.Add(New MANUFACTURDataTable())
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization path: the base constructor rebuilds Tables from the serialized data, then
    ''' InitVars binds the field again. If the restored table is not a MANUFACTURDataTable, TryCast
    ''' leaves the field Nothing.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' TryCast gives Nothing instead of throwing when no table is named MANUFACTUR or the one
        ' found is a plain DataTable.
        Me.tableMANUFACTUR = TryCast(Me.Tables("MANUFACTUR"), MANUFACTURDataTable)
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema and constraints but no rows, and the cast holds because it
    ''' builds an object of this same runtime type. InitVars then points the copy's field at the
    ''' MANUFACTUR table in the copy's own collection.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As dsManufacturer = CType(MyBase.Clone(), dsManufacturer)
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property MANUFACTUR() As MANUFACTURDataTable
        Get
            Return Me.tableMANUFACTUR
        End Get
    End Property


    ''' <summary>The MANUFACTUR table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class MANUFACTURDataTable
        Inherits TypedTableBase(Of MANUFACTURRow)

        ''' <summary>
        ''' Columns are added by name here. Every ...Column accessor and every row property below
        ''' looks them up by the same strings, so renaming a column means changing all three places.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "MANUFACTUR"
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("NAME", GetType(String))
            Me.Columns.Add("ADDRESS", GetType(String))
            Me.Columns.Add("TELEFON", GetType(String))
            Me.Columns.Add("FAX", GetType(String))
            Me.Columns.Add("INTERNET", GetType(String))
            Me.Columns.Add("EMAIL", GetType(String))
            Me.Columns.Add("NOTE", GetType(String))
            Me.Columns.Add("CONTPERSON", GetType(String))
            Me.Columns.Add("REMOVED", GetType(Byte))
            ' A seed and step of -1 make rows created locally count downward. The first
            ' NewMANUFACTURRow gets CODE -1, the second -2, the third -3, which keeps them apart
            ' from any non-negative codes loaded into the table.
            With Me.Columns("CODE")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' The primary key makes CODE unique and non-null and is the index that Rows.Find in
            ' FindByCODE searches. Adding a row whose CODE is already present throws a
            ' ConstraintException.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Rows.Count still includes rows marked Deleted until AcceptChanges removes them, so this
        ''' can exceed the number of live rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast cannot fail for rows this table built, since NewRowFromBuilder makes each one a
        ''' MANUFACTURRow. An index outside 0 to Count-1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MANUFACTURRow
            Get
                Return CType(Me.Rows(index), MANUFACTURRow)
            End Get
        End Property

        ''' <summary>
        ''' Each accessor looks the column up by name on every call instead of caching it, and
        ''' returns Nothing if that name is absent.
        ''' </summary>
        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                Return Me.Columns("CODE")
            End Get
        End Property

        Public ReadOnly Property NAMEColumn() As DataColumn
            Get
                Return Me.Columns("NAME")
            End Get
        End Property

        Public ReadOnly Property ADDRESSColumn() As DataColumn
            Get
                Return Me.Columns("ADDRESS")
            End Get
        End Property

        Public ReadOnly Property TELEFONColumn() As DataColumn
            Get
                Return Me.Columns("TELEFON")
            End Get
        End Property

        Public ReadOnly Property FAXColumn() As DataColumn
            Get
                Return Me.Columns("FAX")
            End Get
        End Property

        Public ReadOnly Property INTERNETColumn() As DataColumn
            Get
                Return Me.Columns("INTERNET")
            End Get
        End Property

        Public ReadOnly Property EMAILColumn() As DataColumn
            Get
                Return Me.Columns("EMAIL")
            End Get
        End Property

        Public ReadOnly Property NOTEColumn() As DataColumn
            Get
                Return Me.Columns("NOTE")
            End Get
        End Property

        Public ReadOnly Property CONTPERSONColumn() As DataColumn
            Get
                Return Me.Columns("CONTPERSON")
            End Get
        End Property

        Public ReadOnly Property REMOVEDColumn() As DataColumn
            Get
                Return Me.Columns("REMOVED")
            End Get
        End Property

        ''' <summary>
        ''' Returns a detached row that already holds the next negative CODE and DBNull in the other
        ''' columns. It joins the table only when passed to AddMANUFACTURRow.
        ''' </summary>
        Public Function NewMANUFACTURRow() As MANUFACTURRow
            Return CType(Me.NewRow(), MANUFACTURRow)
        End Function

        Public Sub AddMANUFACTURRow(ByVal row As MANUFACTURRow)
            ' Throws if the row already belongs to a table or if its CODE is already in use.
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As MANUFACTURRow
            ' Returns Nothing when no row has the given CODE, so callers must test the result
            ' before using it.
            Return CType(Me.Rows.Find(New Object() {CODE}), MANUFACTURRow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' DataTable.Clone and Copy call this, so their results are MANUFACTURDataTable
            ' instances rather than plain DataTables.
            Return New MANUFACTURDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row this table creates passes through here, which is why the casts to
            ' MANUFACTURRow elsewhere hold.
            Return New MANUFACTURRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(MANUFACTURRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row in which each property reads or writes the column of the same name through the
    ''' untyped indexer.
    ''' </summary>
    Public Class MANUFACTURRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property CODE() As Integer
            Get
                ' CType throws InvalidCastException when the field holds DBNull, and the same
                ' applies to every getter in this class. Check IsNull before reading a column that
                ' may be empty.
                Return CType(Me("CODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Changing CODE changes the row's key, so setting a value another row already
                ' holds throws.
                Me("CODE") = value
            End Set
        End Property

        Public Property NAME() As String
            Get
                Return CType(Me("NAME"), String)
            End Get
            Set(ByVal value As String)
                Me("NAME") = value
            End Set
        End Property

        Public Property ADDRESS() As String
            Get
                Return CType(Me("ADDRESS"), String)
            End Get
            Set(ByVal value As String)
                Me("ADDRESS") = value
            End Set
        End Property

        Public Property TELEFON() As String
            Get
                Return CType(Me("TELEFON"), String)
            End Get
            Set(ByVal value As String)
                Me("TELEFON") = value
            End Set
        End Property

        Public Property FAX() As String
            Get
                Return CType(Me("FAX"), String)
            End Get
            Set(ByVal value As String)
                Me("FAX") = value
            End Set
        End Property

        Public Property INTERNET() As String
            Get
                Return CType(Me("INTERNET"), String)
            End Get
            Set(ByVal value As String)
                Me("INTERNET") = value
            End Set
        End Property

        Public Property EMAIL() As String
            Get
                Return CType(Me("EMAIL"), String)
            End Get
            Set(ByVal value As String)
                Me("EMAIL") = value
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

        Public Property CONTPERSON() As String
            Get
                Return CType(Me("CONTPERSON"), String)
            End Get
            Set(ByVal value As String)
                Me("CONTPERSON") = value
            End Set
        End Property

        Public Property REMOVED() As Byte
            Get
                ' REMOVED is stored as Byte, so only 0 to 255 can be set.
                Return CType(Me("REMOVED"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("REMOVED") = value
            End Set
        End Property

    End Class

End Class
