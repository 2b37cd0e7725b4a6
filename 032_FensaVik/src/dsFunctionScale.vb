''' <summary>
''' Scale divisions of a function as dalFunctionScale fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsFunctionScale
    Inherits DataSet

    ''' <summary>
    ''' The FUNCSCALE property returns this field. InitVars fills it only when Tables holds a
    ''' FUNCSCALEDataTable named "FUNCSCALE".
    ''' </summary>
    Private tableFUNCSCALE As FUNCSCALEDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsFunctionScale"
        ' Adding the table before InitVars matters because InitVars looks it up by name. Without
        ' the table, the field and the FUNCSCALE property stay Nothing.
        Me.Tables.Add(New FUNCSCALEDataTable())
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The base constructor restores the tables from the stream, and the parameterless
        ' constructor does not run. The field is rebound to the restored table here.
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' Yields Nothing, without throwing, if the table is missing or was restored as a plain
        ' DataTable.
        Me.tableFUNCSCALE = TryCast(Me.Tables("FUNCSCALE"), FUNCSCALEDataTable)
    End Sub

    Public Overrides Function Clone() As DataSet
        ' The clone from the base class is a new dsFunctionScale with the schema and no rows.
        ' InitVars on it points its FUNCSCALE property at the table inside the copy.
        Dim cln As dsFunctionScale = CType(MyBase.Clone(), dsFunctionScale)
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property FUNCSCALE() As FUNCSCALEDataTable
        Get
            Return Me.tableFUNCSCALE
        End Get
    End Property


    ''' <summary>The FUNCSCALE table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class FUNCSCALEDataTable
        Inherits TypedTableBase(Of FUNCSCALERow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "FUNCSCALE"
            ' Fifteen columns take ordinals in this order, CODE at 0 to SCALEDIVISION at 14. The
            ' twelve numbered columns form three groups of four: verification, actual and range-0
            ' values.
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("FUNCCODE", GetType(Integer))
            ' Each group's four values are separate Double columns with no indexer over them. A
            ' loop over 1 to 4 has to build the column name, for example "ACTUALSCALEDIVISION" &
            ' 3.
            Me.Columns.Add("VERIFICATIONSCALEDIVISION1", GetType(Double))
            Me.Columns.Add("VERIFICATIONSCALEDIVISION2", GetType(Double))
            Me.Columns.Add("VERIFICATIONSCALEDIVISION3", GetType(Double))
            Me.Columns.Add("VERIFICATIONSCALEDIVISION4", GetType(Double))
            Me.Columns.Add("ACTUALSCALEDIVISION1", GetType(Double))
            Me.Columns.Add("ACTUALSCALEDIVISION2", GetType(Double))
            Me.Columns.Add("ACTUALSCALEDIVISION3", GetType(Double))
            Me.Columns.Add("ACTUALSCALEDIVISION4", GetType(Double))
            Me.Columns.Add("SCALEDIVISION1RANGE0", GetType(Double))
            Me.Columns.Add("SCALEDIVISION2RANGE0", GetType(Double))
            Me.Columns.Add("SCALEDIVISION3RANGE0", GetType(Double))
            Me.Columns.Add("SCALEDIVISION4RANGE0", GetType(Double))
            ' SCALEDIVISION is the one Integer among the fifteen columns apart from CODE and
            ' FUNCCODE. It holds whole numbers while the numbered columns hold Double.
            Me.Columns.Add("SCALEDIVISION", GetType(Integer))
            With Me.Columns("CODE")
                ' Rows created in memory take CODE values -1, -2, -3 and so on, which never match
                ' a zero or positive CODE already present.
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' With CODE as the key, Rows.Find can search by it, and adding a second row with the
            ' same CODE throws a ConstraintException. FUNCCODE carries no uniqueness rule, so
            ' several rows may share one.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Columns, key and rows are restored from serialized data, so none of the setup above
            ' is repeated.
            MyBase.New(info, context)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows deleted but not yet accepted are still counted.
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As FUNCSCALERow
            Get
                ' An index past the last row throws. The cast succeeds because every row is built
                ' by NewRowFromBuilder.
                Return CType(Me.Rows(index), FUNCSCALERow)
            End Get
        End Property

        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                ' This and every column property below look the column up by name on each call,
                ' returning Nothing if it has been removed.
                Return Me.Columns("CODE")
            End Get
        End Property

        Public ReadOnly Property FUNCCODEColumn() As DataColumn
            Get
                Return Me.Columns("FUNCCODE")
            End Get
        End Property

        Public ReadOnly Property VERIFICATIONSCALEDIVISION1Column() As DataColumn
            Get
                Return Me.Columns("VERIFICATIONSCALEDIVISION1")
            End Get
        End Property

        Public ReadOnly Property VERIFICATIONSCALEDIVISION2Column() As DataColumn
            Get
                Return Me.Columns("VERIFICATIONSCALEDIVISION2")
            End Get
        End Property

        Public ReadOnly Property VERIFICATIONSCALEDIVISION3Column() As DataColumn
            Get
                Return Me.Columns("VERIFICATIONSCALEDIVISION3")
            End Get
        End Property

        Public ReadOnly Property VERIFICATIONSCALEDIVISION4Column() As DataColumn
            Get
                Return Me.Columns("VERIFICATIONSCALEDIVISION4")
            End Get
        End Property

        Public ReadOnly Property ACTUALSCALEDIVISION1Column() As DataColumn
            Get
                Return Me.Columns("ACTUALSCALEDIVISION1")
            End Get
        End Property

        Public ReadOnly Property ACTUALSCALEDIVISION2Column() As DataColumn
            Get
                Return Me.Columns("ACTUALSCALEDIVISION2")
            End Get
        End Property

        Public ReadOnly Property ACTUALSCALEDIVISION3Column() As DataColumn
            Get
                Return Me.Columns("ACTUALSCALEDIVISION3")
            End Get
        End Property

        Public ReadOnly Property ACTUALSCALEDIVISION4Column() As DataColumn
            Get
                Return Me.Columns("ACTUALSCALEDIVISION4")
            End Get
        End Property

        Public ReadOnly Property SCALEDIVISION1RANGE0Column() As DataColumn
            Get
                Return Me.Columns("SCALEDIVISION1RANGE0")
            End Get
        End Property

        Public ReadOnly Property SCALEDIVISION2RANGE0Column() As DataColumn
            Get
                Return Me.Columns("SCALEDIVISION2RANGE0")
            End Get
        End Property

        Public ReadOnly Property SCALEDIVISION3RANGE0Column() As DataColumn
            Get
                Return Me.Columns("SCALEDIVISION3RANGE0")
            End Get
        End Property

        Public ReadOnly Property SCALEDIVISION4RANGE0Column() As DataColumn
            Get
                Return Me.Columns("SCALEDIVISION4RANGE0")
            End Get
        End Property

        Public ReadOnly Property SCALEDIVISIONColumn() As DataColumn
            Get
                Return Me.Columns("SCALEDIVISION")
            End Get
        End Property

        Public Function NewFUNCSCALERow() As FUNCSCALERow
            ' The returned row is detached and already holds the next negative CODE. Its other
            ' fields are DBNull until set.
            Return CType(Me.NewRow(), FUNCSCALERow)
        End Function

        Public Sub AddFUNCSCALERow(ByVal row As FUNCSCALERow)
            ' Throws if the row is attached to another table, is already in this one, or repeats
            ' an existing CODE.
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As FUNCSCALERow
            ' Looks the CODE up through the primary-key index and returns Nothing when it is not
            ' found.
            Return CType(Me.Rows.Find(New Object() {CODE}), FUNCSCALERow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Called by the base class to clone or copy the table, so the copy remains a
            ' FUNCSCALEDataTable.
            Return New FUNCSCALEDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Building every row here is what lets Item, NewFUNCSCALERow and FindByCODE cast to
            ' FUNCSCALERow without failing.
            Return New FUNCSCALERow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            ' Tells the base class to build typed FUNCSCALERow arrays, for instance from Select.
            Return GetType(FUNCSCALERow)
        End Function
    End Class

    Public Class FUNCSCALERow
        Inherits DataRow

        ''' <summary>
        ''' Friend, so rows are only obtained through the table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property CODE() As Integer
            Get
                Return CType(Me("CODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' On an attached row, a CODE already used by another row throws a
                ' ConstraintException.
                Me("CODE") = value
            End Set
        End Property

        Public Property FUNCCODE() As Integer
            Get
                Return CType(Me("FUNCCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' FUNCCODE is not a key here, so any number of rows may carry the same value.
                Me("FUNCCODE") = value
            End Set
        End Property

        Public Property VERIFICATIONSCALEDIVISION1() As Double
            Get
                ' A DBNull value makes this cast throw InvalidCastException, and the same applies
                ' to every Double getter below. A row whose scale values were never set must be
                ' checked with IsNull before reading.
                Return CType(Me("VERIFICATIONSCALEDIVISION1"), Double)
            End Get
            Set(ByVal value As Double)
                ' Any Double is accepted, including NaN and the infinities. No range check is made
                ' on the value.
                Me("VERIFICATIONSCALEDIVISION1") = value
            End Set
        End Property

        Public Property VERIFICATIONSCALEDIVISION2() As Double
            Get
                Return CType(Me("VERIFICATIONSCALEDIVISION2"), Double)
            End Get
            Set(ByVal value As Double)
                Me("VERIFICATIONSCALEDIVISION2") = value
            End Set
        End Property

        Public Property VERIFICATIONSCALEDIVISION3() As Double
            Get
                Return CType(Me("VERIFICATIONSCALEDIVISION3"), Double)
            End Get
            Set(ByVal value As Double)
                Me("VERIFICATIONSCALEDIVISION3") = value
            End Set
        End Property

        Public Property VERIFICATIONSCALEDIVISION4() As Double
            Get
                Return CType(Me("VERIFICATIONSCALEDIVISION4"), Double)
            End Get
            Set(ByVal value As Double)
                Me("VERIFICATIONSCALEDIVISION4") = value
            End Set
        End Property

        Public Property ACTUALSCALEDIVISION1() As Double
            Get
                ' Read on its own, independently of VERIFICATIONSCALEDIVISION1. Nothing in this
                ' class keeps the actual and verification values of a group in step.
                Return CType(Me("ACTUALSCALEDIVISION1"), Double)
            End Get
            Set(ByVal value As Double)
                Me("ACTUALSCALEDIVISION1") = value
            End Set
        End Property

        Public Property ACTUALSCALEDIVISION2() As Double
            Get
                Return CType(Me("ACTUALSCALEDIVISION2"), Double)
            End Get
            Set(ByVal value As Double)
                Me("ACTUALSCALEDIVISION2") = value
            End Set
        End Property

        Public Property ACTUALSCALEDIVISION3() As Double
            Get
                Return CType(Me("ACTUALSCALEDIVISION3"), Double)
            End Get
            Set(ByVal value As Double)
                Me("ACTUALSCALEDIVISION3") = value
            End Set
        End Property

        Public Property ACTUALSCALEDIVISION4() As Double
            Get
                Return CType(Me("ACTUALSCALEDIVISION4"), Double)
            End Get
            Set(ByVal value As Double)
                Me("ACTUALSCALEDIVISION4") = value
            End Set
        End Property

        Public Property SCALEDIVISION1RANGE0() As Double
            Get
                ' The RANGE0 columns follow the same 1-to-4 numbering as the other two groups, and
                ' each is stored and read separately.
                Return CType(Me("SCALEDIVISION1RANGE0"), Double)
            End Get
            Set(ByVal value As Double)
                Me("SCALEDIVISION1RANGE0") = value
            End Set
        End Property

        Public Property SCALEDIVISION2RANGE0() As Double
            Get
                Return CType(Me("SCALEDIVISION2RANGE0"), Double)
            End Get
            Set(ByVal value As Double)
                Me("SCALEDIVISION2RANGE0") = value
            End Set
        End Property

        Public Property SCALEDIVISION3RANGE0() As Double
            Get
                Return CType(Me("SCALEDIVISION3RANGE0"), Double)
            End Get
            Set(ByVal value As Double)
                Me("SCALEDIVISION3RANGE0") = value
            End Set
        End Property

        Public Property SCALEDIVISION4RANGE0() As Double
            Get
                Return CType(Me("SCALEDIVISION4RANGE0"), Double)
            End Get
            Set(ByVal value As Double)
                Me("SCALEDIVISION4RANGE0") = value
            End Set
        End Property

        Public Property SCALEDIVISION() As Integer
            Get
                ' Unlike the numbered Double columns, this getter returns an Integer. It still
                ' throws on DBNull like the rest.
                Return CType(Me("SCALEDIVISION"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SCALEDIVISION") = value
            End Set
        End Property

    End Class

End Class
