''' <summary>
''' Calibrator models as dalCalibModel fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsCalibModel
    Inherits DataSet

    ''' <summary>
    ''' Typed handle on the CALMODEL table, kept in step with Tables by InitVars; it stays Nothing
    ''' when no table of that name and class is present.
    ''' </summary>
    Private tableCALMODEL As CALMODELDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsCalibModel"
        ' The table has to be in Tables before InitVars runs, because InitVars finds it there by
        ' name; in the other order the CALMODEL property would return Nothing.
        Me.Tables.Add(New CALMODELDataTable())
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The base constructor restores the tables from the serialized data, and InitVars then
        ' binds the field to the restored CALMODEL table.
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' TryCast leaves the field Nothing, rather than throwing, when the table is missing or is
        ' a plain DataTable.
        Me.tableCALMODEL = TryCast(Me.Tables("CALMODEL"), CALMODELDataTable)
    End Sub

    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the structure without the rows, and InitVars then binds the
        ' clone's field to the table inside the clone.
        Dim cln As dsCalibModel = CType(MyBase.Clone(), dsCalibModel)
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property CALMODEL() As CALMODELDataTable
        Get
            Return Me.tableCALMODEL
        End Get
    End Property


    ''' <summary>The CALMODEL table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class CALMODELDataTable
        Inherits TypedTableBase(Of CALMODELRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "CALMODEL"
            ' dalBase.BuildKeyCommands lists every column but CODE in this order, so the INSERT
            ' reads INSERT INTO CALMODEL(CALRID, MODEL, DESCRIPTION, MANUFCODE, ISWEIGHTSET,
            ' REMOVED) VALUES (?, ?, ?, ?, ?, ?). OleDb binds those six parameters by position, so
            ' reordering these adds reorders the SQL as well.
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("CALRID", GetType(Integer))
            Me.Columns.Add("MODEL", GetType(String))
            Me.Columns.Add("DESCRIPTION", GetType(String))
            Me.Columns.Add("MANUFCODE", GetType(Integer))
            Me.Columns.Add("ISWEIGHTSET", GetType(Byte))
            Me.Columns.Add("REMOVED", GetType(Byte))
            ' Rows created here get CODE -1, -2, -3 and so on, which keeps them distinct within
            ' the table; the generated INSERT leaves CODE out, so the database assigns the real
            ' key.
            With Me.Columns("CODE")
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' As primary key, CODE becomes unique and non-null, and FindByCODE searches on it;
            ' adding a second row with the same CODE throws ConstraintException.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Rows.Count still counts rows marked Deleted until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As CALMODELRow
            Get
                Return CType(Me.Rows(index), CALMODELRow)
            End Get
        End Property

        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                Return Me.Columns("CODE")
            End Get
        End Property

        Public ReadOnly Property CALRIDColumn() As DataColumn
            Get
                Return Me.Columns("CALRID")
            End Get
        End Property

        Public ReadOnly Property MODELColumn() As DataColumn
            Get
                Return Me.Columns("MODEL")
            End Get
        End Property

        Public ReadOnly Property DESCRIPTIONColumn() As DataColumn
            Get
                Return Me.Columns("DESCRIPTION")
            End Get
        End Property

        Public ReadOnly Property MANUFCODEColumn() As DataColumn
            Get
                Return Me.Columns("MANUFCODE")
            End Get
        End Property

        Public ReadOnly Property ISWEIGHTSETColumn() As DataColumn
            Get
                Return Me.Columns("ISWEIGHTSET")
            End Get
        End Property

        Public ReadOnly Property REMOVEDColumn() As DataColumn
            Get
                Return Me.Columns("REMOVED")
            End Get
        End Property

        Public Function NewCALMODELRow() As CALMODELRow
            Return CType(Me.NewRow(), CALMODELRow)
        End Function

        Public Sub AddCALMODELRow(ByVal row As CALMODELRow)
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As CALMODELRow
            ' Rows.Find searches the primary key and returns Nothing when no row has that CODE;
            ' CType passes Nothing through.
            Return CType(Me.Rows.Find(New Object() {CODE}), CALMODELRow)
        End Function

        ''' <summary>
        ''' DataTable.Clone and Copy call this, so a copied table is again a CALMODELDataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New CALMODELDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' NewRow creates its row through this method, which is why the cast in NewCALMODELRow
            ' holds.
            Return New CALMODELRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(CALMODELRow)
        End Function
    End Class

    Public Class CALMODELRow
        Inherits DataRow

        ''' <summary>
        ''' Friend, so rows come only from the table, through NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property CODE() As Integer
            Get
                ' CType throws InvalidCastException when the field holds DBNull, and this row type
                ' offers no IsNull checks, so a row filled with a NULL column fails in its getter.
                Return CType(Me("CODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CODE") = value
            End Set
        End Property

        Public Property CALRID() As Integer
            Get
                Return CType(Me("CALRID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CALRID") = value
            End Set
        End Property

        Public Property MODEL() As String
            Get
                Return CType(Me("MODEL"), String)
            End Get
            Set(ByVal value As String)
                Me("MODEL") = value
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

        Public Property MANUFCODE() As Integer
            Get
                Return CType(Me("MANUFCODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MANUFCODE") = value
            End Set
        End Property

        Public Property ISWEIGHTSET() As Byte
            Get
                Return CType(Me("ISWEIGHTSET"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("ISWEIGHTSET") = value
            End Set
        End Property

        Public Property REMOVED() As Byte
            Get
                Return CType(Me("REMOVED"), Byte)
            End Get
            Set(ByVal value As Byte)
                ' DeleteCalibratorModel in dalCalibModel sets REMOVED to 1 in the database instead
                ' of deleting the row; a row already loaded here keeps its old value until it is
                ' read again.
                Me("REMOVED") = value
            End Set
        End Property

    End Class

End Class
