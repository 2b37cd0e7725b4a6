''' <summary>
''' User groups as dalUserGroup fills them.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> Partial Public Class dsUserGroup
    Inherits DataSet

    ''' <summary>
    ''' Typed handle to the PERSONGROUP table, bound by InitVars; it is Nothing until InitVars has
    ''' found the table by name.
    ''' </summary>
    Private tablePERSONGROUP As PERSONGROUPDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsUserGroup"
        ' The table is added first so that InitVars can find it under the name "PERSONGROUP".
        Me.Tables.Add(New PERSONGROUPDataTable())
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        ' The field is re-bound after the base class has restored the tables from the serialized
        ' data.
        Me.InitVars()
    End Sub

    ''' <summary>Picks the typed tables up again after Clone or a schema change.</summary>
    Friend Sub InitVars()
        ' TryCast leaves the field Nothing if the named table is absent or is not a
        ' PERSONGROUPDataTable.
        Me.tablePERSONGROUP = TryCast(Me.Tables("PERSONGROUP"), PERSONGROUPDataTable)
    End Sub

    Public Overrides Function Clone() As DataSet
        Dim cln As dsUserGroup = CType(MyBase.Clone(), dsUserGroup)
        ' InitVars on the copy makes its PERSONGROUP property return the copy's own table.
        cln.InitVars()
        Return cln
    End Function

    Public ReadOnly Property PERSONGROUP() As PERSONGROUPDataTable
        Get
            Return Me.tablePERSONGROUP
        End Get
    End Property


    ''' <summary>The PERSONGROUP table: the columns its adapter reads and writes.</summary>
    <Serializable()> Public Class PERSONGROUPDataTable
        Inherits TypedTableBase(Of PERSONGROUPRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "PERSONGROUP"
            Me.Columns.Add("CODE", GetType(Integer))
            Me.Columns.Add("NAME", GetType(String))
            ' ISSITEGROUP is stored as a Byte, which limits it to values from 0 to 255.
            Me.Columns.Add("ISSITEGROUP", GetType(Byte))
            With Me.Columns("CODE")
                .AutoIncrement = True
                ' With seed -1 and step -1, new rows receive CODE -1, then -2, then -3, so
                ' temporary keys stay negative.
                .AutoIncrementSeed = -1
                .AutoIncrementStep = -1
            End With
            ' The key enforces unique, non-null CODE values; Rows.Add throws on a duplicate, and
            ' Rows.Find depends on this key.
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As PERSONGROUPRow
            Get
                ' The cast is valid because NewRowFromBuilder builds every row as a
                ' PERSONGROUPRow.
                Return CType(Me.Rows(index), PERSONGROUPRow)
            End Get
        End Property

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

        Public Function NewPERSONGROUPRow() As PERSONGROUPRow
            ' The row comes back detached with its negative CODE already assigned and must be
            ' passed to AddPERSONGROUPRow to join the table.
            Return CType(Me.NewRow(), PERSONGROUPRow)
        End Function

        Public Sub AddPERSONGROUPRow(ByVal row As PERSONGROUPRow)
            Me.Rows.Add(row)
        End Sub

        Public Function FindByCODE(ByVal CODE As Integer) As PERSONGROUPRow
            ' Yields Nothing when no row matches the given CODE.
            Return CType(Me.Rows.Find(New Object() {CODE}), PERSONGROUPRow)
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' This keeps table-level Clone and Copy typed.
            Return New PERSONGROUPDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row this table creates goes through here, which guarantees the row type used
            ' by the casts above.
            Return New PERSONGROUPRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PERSONGROUPRow)
        End Function
    End Class

    Public Class PERSONGROUPRow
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

        Public Property NAME() As String
            Get
                ' A DBNull NAME makes this cast throw an InvalidCastException instead of returning
                ' Nothing.
                Return CType(Me("NAME"), String)
            End Get
            Set(ByVal value As String)
                Me("NAME") = value
            End Set
        End Property

        Public Property ISSITEGROUP() As Byte
            Get
                ' A DBNull in ISSITEGROUP throws an InvalidCastException here as well.
                Return CType(Me("ISSITEGROUP"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("ISSITEGROUP") = value
            End Set
        End Property

    End Class

End Class
