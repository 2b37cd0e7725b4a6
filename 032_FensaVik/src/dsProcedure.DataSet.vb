''' <summary>
''' The dataset-level members of dsProcedure that its table and row pieces call: the CALPROCEDURE
''' table itself, its row-change event and the serializable schema.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> _
Partial Public Class dsProcedure

    Private tableCALPROCEDURE As CALPROCEDUREDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsProcedure"
        Me.Namespace = "http://www.tempuri.org/dsProcedure.xsd"
        Me.tableCALPROCEDURE = New CALPROCEDUREDataTable()
        Me.Tables.Add(Me.tableCALPROCEDURE)
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    Public ReadOnly Property CALPROCEDURE() As CALPROCEDUREDataTable
        Get
            Return Me.tableCALPROCEDURE
        End Get
    End Property

    ''' <summary>Picks the typed table up again after Clone.</summary>
    Friend Sub InitVars()
        Me.tableCALPROCEDURE = TryCast(Me.Tables("CALPROCEDURE"), CALPROCEDUREDataTable)
        If Me.tableCALPROCEDURE IsNot Nothing Then Me.tableCALPROCEDURE.InitVars()
    End Sub

    Public Overrides Function Clone() As DataSet
        Dim cln As dsProcedure = CType(MyBase.Clone(), dsProcedure)
        cln.InitVars()
        Return cln
    End Function

    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    Public Delegate Sub CALPROCEDURERowChangeEventHandler(ByVal sender As Object, ByVal e As CALPROCEDURERowChangeEvent)

    ''' <summary>The row and the change made to it, as the table's row events report them.</summary>
    Public Class CALPROCEDURERowChangeEvent
        Inherits EventArgs

        Private ReadOnly eventRow As CALPROCEDURERow
        Private ReadOnly eventAction As DataRowAction

        Public Sub New(ByVal row As CALPROCEDURERow, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As CALPROCEDURERow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Partial Public Class CALPROCEDUREDataTable

        Public Sub New()
            MyBase.New()
            Me.TableName = "CALPROCEDURE"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

    End Class

    Partial Public Class CALPROCEDURERow

        Public Sub SetREFERENCESIDECODENull()
            Me(Me.tableCALPROCEDURE.REFERENCESIDECODEColumn) = Convert.DBNull
        End Sub

        Public Sub SetERRORTYPECODENull()
            Me(Me.tableCALPROCEDURE.ERRORTYPECODEColumn) = Convert.DBNull
        End Sub

        Public Sub SetERRORRESOLUTIONNull()
            Me(Me.tableCALPROCEDURE.ERRORRESOLUTIONColumn) = Convert.DBNull
        End Sub

        Public Sub SetSUPERPOSMETHODCODENull()
            Me(Me.tableCALPROCEDURE.SUPERPOSMETHODCODEColumn) = Convert.DBNull
        End Sub

    End Class

End Class
