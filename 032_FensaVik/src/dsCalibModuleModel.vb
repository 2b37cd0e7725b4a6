''' <summary>
''' Calibrator module models as dalCalibModuleModel fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsCalibModuleModel
    Inherits DataSet

    ''' <summary>
    ''' Holds the table that the MODULEMODEL property returns. InitVars sets it by looking the table
    ''' up by name, so it is Nothing until a MODULEMODELDataTable named "MODULEMODEL" is in Tables.
    ''' </summary>
    Private tableMODULEMODEL As MODULEMODELDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsCalibModuleModel"
        ' The table must be added before InitVars runs, because InitVars finds it by name in
        ' Tables. If these two lines were swapped, the field would stay Nothing and MODULEMODEL
        ' would return Nothing.
        Me.Tables.Add(New MODULEMODELDataTable())
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The base constructor rebuilds the tables from the serialized stream and does not run the
        ' parameterless constructor. The field therefore has to be rebound to the restored table
        ' here.
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' TryCast gives Nothing instead of throwing when no table has that name or the table found
        ' is not a MODULEMODELDataTable.
        Me.tableMODULEMODEL = TryCast(Me.Tables("MODULEMODEL"), MODULEMODELDataTable)
    End Sub

    Public Overrides Function Clone() As DataSet
        ' The base clone builds a new dsCalibModuleModel whose tables copy this schema without any
        ' rows. InitVars is run on the copy so that its MODULEMODEL property returns a table held
        ' in the copy's own Tables.
        Dim cln As dsCalibModuleModel = CType(MyBase.Clone(), dsCalibModuleModel)
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property MODULEMODEL() As MODULEMODELDataTable
        Get
            Return Me.tableMODULEMODEL
        End Get
    End Property


    ''' <summary>The MODULEMODEL table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class MODULEMODELDataTable
        Inherits TypedTableBase(Of MODULEMODELRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "MODULEMODEL"
            ' The order of the Add calls fixes each column's ordinal, from CODE at 0 to
            ' EXCLUDEUNCERTAINTY at 8.
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("MODEL", GetType(String))
            Me.Columns.Add("DESCRIPTION", GetType(String))
            Me.Columns.Add("COMMNAME", GetType(String))
            Me.Columns.Add("TYPECODE", GetType(Integer))
            Me.Columns.Add("EXTERNALMODULE", GetType(Byte))
            Me.Columns.Add("MANUFCODE", GetType(Integer))
            Me.Columns.Add("REMOVED", GetType(Byte))
            Me.Columns.Add("EXCLUDEUNCERTAINTY", GetType(Byte))
            With Me.Columns("CODE")
                ' Rows added in memory get keys counting down from -1. Three new rows would
                ' receive -1, -2 and -3, which never equal a zero or positive CODE already in the
                ' table.
                .AutoIncrement = True
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' The key lets FindByCODE work. It also makes adding a row whose CODE matches an
            ' existing row throw a ConstraintException.
            Me.PrimaryKey = New DataColumn() {Me.Columns("CODE")}
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The columns, key and rows come from the serialized data, so the column setup in the
            ' parameterless constructor is not repeated.
            MyBase.New(info, context)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked deleted but not yet accepted, so Count can be
                ' larger than the number of live rows.
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As MODULEMODELRow
            Get
                ' An index outside 0 to Count-1 throws. The cast holds because NewRowFromBuilder
                ' makes every row of this table a MODULEMODELRow.
                Return CType(Me.Rows(index), MODULEMODELRow)
            End Get
        End Property

        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                ' This property and the column properties after it look the column up by name on
                ' each call. They return Nothing if the column has been removed.
                Return Me.Columns("CODE")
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

        Public ReadOnly Property COMMNAMEColumn() As DataColumn
            Get
                Return Me.Columns("COMMNAME")
            End Get
        End Property

        Public ReadOnly Property TYPECODEColumn() As DataColumn
            Get
                Return Me.Columns("TYPECODE")
            End Get
        End Property

        Public ReadOnly Property EXTERNALMODULEColumn() As DataColumn
            Get
                Return Me.Columns("EXTERNALMODULE")
            End Get
        End Property

        Public ReadOnly Property MANUFCODEColumn() As DataColumn
            Get
                Return Me.Columns("MANUFCODE")
            End Get
        End Property

        Public ReadOnly Property REMOVEDColumn() As DataColumn
            Get
                Return Me.Columns("REMOVED")
            End Get
        End Property

        Public ReadOnly Property EXCLUDEUNCERTAINTYColumn() As DataColumn
            Get
                Return Me.Columns("EXCLUDEUNCERTAINTY")
            End Get
        End Property

        Public Function NewMODULEMODELRow() As MODULEMODELRow
            ' The new row stays detached until AddMODULEMODELRow is called. Its CODE is filled by
            ' the negative auto-increment.
            Return CType(Me.NewRow(), MODULEMODELRow)
        End Function

        Public Sub AddMODULEMODELRow(ByVal row As MODULEMODELRow)
            ' Throws if the row belongs to another table, is already in this one, or its CODE
            ' duplicates a key already present.
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As MODULEMODELRow
            ' Searches the primary-key index and returns Nothing when no row has that CODE.
            Return CType(Me.Rows.Find(New Object() {CODE}), MODULEMODELRow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' The base class calls this when it clones or copies the table, so the copy is again a
            ' MODULEMODELDataTable with the typed accessors.
            Return New MODULEMODELDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row this table creates is built here. That is why the casts in Item,
            ' NewMODULEMODELRow and FindByCODE succeed.
            Return New MODULEMODELRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            ' Tells the base class which type to use for row arrays, such as the array that Select
            ' returns.
            Return GetType(MODULEMODELRow)
        End Function
    End Class

    Public Class MODULEMODELRow
        Inherits DataRow

        ''' <summary>
        ''' The constructor is Friend, so outside code gets rows only from the table, through
        ''' NewMODULEMODELRow or when the base class loads data.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property CODE() As Integer
            Get
                Return CType(Me("CODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' For a row already in the table, setting a CODE that another row holds throws a
                ' ConstraintException.
                Me("CODE") = value
            End Set
        End Property

        Public Property MODEL() As String
            Get
                ' A null MODEL is stored as DBNull, which does not convert to String, so this
                ' getter throws InvalidCastException. The same holds for every getter in this
                ' class, so test IsNull with the column name first where a column may be empty.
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

        Public Property COMMNAME() As String
            Get
                Return CType(Me("COMMNAME"), String)
            End Get
            Set(ByVal value As String)
                Me("COMMNAME") = value
            End Set
        End Property

        Public Property TYPECODE() As Integer
            Get
                Return CType(Me("TYPECODE"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("TYPECODE") = value
            End Set
        End Property

        Public Property EXTERNALMODULE() As Byte
            Get
                Return CType(Me("EXTERNALMODULE"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("EXTERNALMODULE") = value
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

        Public Property REMOVED() As Byte
            Get
                ' REMOVED is a Byte column, not a Boolean. The getter returns the stored number
                ' unchanged, and only values from 0 to 255 fit.
                Return CType(Me("REMOVED"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("REMOVED") = value
            End Set
        End Property

        Public Property EXCLUDEUNCERTAINTY() As Byte
            Get
                ' Like the other Byte getters, this throws on a null value. A row loaded without
                ' EXCLUDEUNCERTAINTY needs an IsNull check before this is read.
                Return CType(Me("EXCLUDEUNCERTAINTY"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("EXCLUDEUNCERTAINTY") = value
            End Set
        End Property

    End Class

End Class
