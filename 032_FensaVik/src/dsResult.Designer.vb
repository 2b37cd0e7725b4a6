Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("dsResult"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class dsResult
    Inherits Global.System.Data.DataSet
    
    Private tableCALREPEATHISTORY As CALREPEATHISTORYDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("CALREPEATHISTORY")) Is Nothing) Then
                MyBase.Tables.Add(New CALREPEATHISTORYDataTable(ds.Tables("CALREPEATHISTORY")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CALREPEATHISTORY() As CALREPEATHISTORYDataTable
        Get
            Return Me.tableCALREPEATHISTORY
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As dsResult = CType(MyBase.Clone,dsResult)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("CALREPEATHISTORY")) Is Nothing) Then
                MyBase.Tables.Add(New CALREPEATHISTORYDataTable(ds.Tables("CALREPEATHISTORY")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableCALREPEATHISTORY = CType(MyBase.Tables("CALREPEATHISTORY"),CALREPEATHISTORYDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCALREPEATHISTORY) Is Nothing) Then
                Me.tableCALREPEATHISTORY.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "dsResult"
        Me.Prefix = ""
        Me.Namespace = "http://www.tempuri.org/dsResult.xsd"
        Me.Locale = New Global.System.Globalization.CultureInfo("fi-FI")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableCALREPEATHISTORY = New CALREPEATHISTORYDataTable()
        MyBase.Tables.Add(Me.tableCALREPEATHISTORY)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeCALREPEATHISTORY() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As dsResult = New dsResult()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub CALREPEATHISTORYRowChangeEventHandler(ByVal sender As Object, ByVal e As CALREPEATHISTORYRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class CALREPEATHISTORYDataTable
        Inherits Global.System.Data.TypedTableBase(Of CALREPEATHISTORYRow)
        
        Private columnCODE As Global.System.Data.DataColumn
        
        Private columnICALIBTEMP As Global.System.Data.DataColumn
        
        Private columnOCALIBTEMP As Global.System.Data.DataColumn
        
        Private columnRJTEMP As Global.System.Data.DataColumn
        
        Private columnDEVTEMP As Global.System.Data.DataColumn
        
        Private columnENVTEMP As Global.System.Data.DataColumn
        
        Private columnENVTEMPAFTER As Global.System.Data.DataColumn
        
        Private columnTEMPUNCODE As Global.System.Data.DataColumn
        
        Private columnENVHUMI As Global.System.Data.DataColumn
        
        Private columnENVPRESSURE As Global.System.Data.DataColumn
        
        Private columnENVPUNITCODE As Global.System.Data.DataColumn
        
        Private columnWORKTIMEUSED As Global.System.Data.DataColumn
        
        Private columnCALNOTE As Global.System.Data.DataColumn
        
        Private columnUFTEXT1 As Global.System.Data.DataColumn
        
        Private columnUFTEXT2 As Global.System.Data.DataColumn
        
        Private columnUFTEXT3 As Global.System.Data.DataColumn
        
        Private columnUFTEXT4 As Global.System.Data.DataColumn
        
        Private columnUFTEXT5 As Global.System.Data.DataColumn
        
        Private columnUFBOOLEAN1 As Global.System.Data.DataColumn
        
        Private columnUFBOOLEAN2 As Global.System.Data.DataColumn
        
        Private columnUFBOOLEAN3 As Global.System.Data.DataColumn
        
        Private columnUFBOOLEAN4 As Global.System.Data.DataColumn
        
        Private columnUFBOOLEAN5 As Global.System.Data.DataColumn
        
        Private columnINPUTUNCERTAINTYVARIABLE1 As Global.System.Data.DataColumn
        
        Private columnINPUTUNCERTAINTYVARIABLE2 As Global.System.Data.DataColumn
        
        Private columnINPUTUNCERTAINTYVARIABLE3 As Global.System.Data.DataColumn
        
        Private columnINPUTUNCERTAINTYVARIABLE4 As Global.System.Data.DataColumn
        
        Private columnOUTPUTUNCERTAINTYVARIABLE1 As Global.System.Data.DataColumn
        
        Private columnOUTPUTUNCERTAINTYVARIABLE2 As Global.System.Data.DataColumn
        
        Private columnOUTPUTUNCERTAINTYVARIABLE3 As Global.System.Data.DataColumn
        
        Private columnOUTPUTUNCERTAINTYVARIABLE4 As Global.System.Data.DataColumn
        
        Private columnICALIBTEMPRESOL As Global.System.Data.DataColumn
        
        Private columnOCALIBTEMPRESOL As Global.System.Data.DataColumn
        
        Private columnRJTEMPRESOL As Global.System.Data.DataColumn
        
        Private columnDEVTEMPRESOL As Global.System.Data.DataColumn
        
        Private columnENVTEMPRESOL As Global.System.Data.DataColumn
        
        Private columnENVHUMIRESOL As Global.System.Data.DataColumn
        
        Private columnENVPRESSURERESOL As Global.System.Data.DataColumn
        
        Private columnENVTEMPAFTERRESOL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "CALREPEATHISTORY"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ICALIBTEMPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnICALIBTEMP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OCALIBTEMPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOCALIBTEMP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RJTEMPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRJTEMP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DEVTEMPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEVTEMP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVTEMPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVTEMP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVTEMPAFTERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVTEMPAFTER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TEMPUNCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTEMPUNCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVHUMIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVHUMI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVPRESSUREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVPRESSURE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVPUNITCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVPUNITCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WORKTIMEUSEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKTIMEUSED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CALNOTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCALNOTE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFTEXT1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFTEXT1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFTEXT2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFTEXT2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFTEXT3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFTEXT3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFTEXT4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFTEXT4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFTEXT5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFTEXT5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFBOOLEAN1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFBOOLEAN1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFBOOLEAN2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFBOOLEAN2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFBOOLEAN3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFBOOLEAN3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFBOOLEAN4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFBOOLEAN4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UFBOOLEAN5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUFBOOLEAN5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property INPUTUNCERTAINTYVARIABLE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnINPUTUNCERTAINTYVARIABLE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property INPUTUNCERTAINTYVARIABLE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnINPUTUNCERTAINTYVARIABLE2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property INPUTUNCERTAINTYVARIABLE3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnINPUTUNCERTAINTYVARIABLE3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property INPUTUNCERTAINTYVARIABLE4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnINPUTUNCERTAINTYVARIABLE4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OUTPUTUNCERTAINTYVARIABLE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOUTPUTUNCERTAINTYVARIABLE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OUTPUTUNCERTAINTYVARIABLE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOUTPUTUNCERTAINTYVARIABLE2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OUTPUTUNCERTAINTYVARIABLE3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOUTPUTUNCERTAINTYVARIABLE3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OUTPUTUNCERTAINTYVARIABLE4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOUTPUTUNCERTAINTYVARIABLE4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ICALIBTEMPRESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnICALIBTEMPRESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OCALIBTEMPRESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOCALIBTEMPRESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RJTEMPRESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRJTEMPRESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DEVTEMPRESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEVTEMPRESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVTEMPRESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVTEMPRESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVHUMIRESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVHUMIRESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVPRESSURERESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVPRESSURERESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ENVTEMPAFTERRESOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENVTEMPAFTERRESOL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As CALREPEATHISTORYRow
            Get
                Return CType(Me.Rows(index),CALREPEATHISTORYRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALREPEATHISTORYRowChanging As CALREPEATHISTORYRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALREPEATHISTORYRowChanged As CALREPEATHISTORYRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALREPEATHISTORYRowDeleting As CALREPEATHISTORYRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALREPEATHISTORYRowDeleted As CALREPEATHISTORYRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddCALREPEATHISTORYRow(ByVal row As CALREPEATHISTORYRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddCALREPEATHISTORYRow( _
                    ByVal ICALIBTEMP As Double,  _
                    ByVal OCALIBTEMP As Double,  _
                    ByVal RJTEMP As Double,  _
                    ByVal DEVTEMP As Double,  _
                    ByVal ENVTEMP As Double,  _
                    ByVal ENVTEMPAFTER As Double,  _
                    ByVal TEMPUNCODE As Integer,  _
                    ByVal ENVHUMI As Double,  _
                    ByVal ENVPRESSURE As Double,  _
                    ByVal ENVPUNITCODE As Integer,  _
                    ByVal WORKTIMEUSED As Double,  _
                    ByVal CALNOTE As String,  _
                    ByVal UFTEXT1 As String,  _
                    ByVal UFTEXT2 As String,  _
                    ByVal UFTEXT3 As String,  _
                    ByVal UFTEXT4 As String,  _
                    ByVal UFTEXT5 As String,  _
                    ByVal UFBOOLEAN1 As Byte,  _
                    ByVal UFBOOLEAN2 As Byte,  _
                    ByVal UFBOOLEAN3 As Byte,  _
                    ByVal UFBOOLEAN4 As Byte,  _
                    ByVal UFBOOLEAN5 As Byte,  _
                    ByVal INPUTUNCERTAINTYVARIABLE1 As Double,  _
                    ByVal INPUTUNCERTAINTYVARIABLE2 As Double,  _
                    ByVal INPUTUNCERTAINTYVARIABLE3 As Double,  _
                    ByVal INPUTUNCERTAINTYVARIABLE4 As Double,  _
                    ByVal OUTPUTUNCERTAINTYVARIABLE1 As Double,  _
                    ByVal OUTPUTUNCERTAINTYVARIABLE2 As Double,  _
                    ByVal OUTPUTUNCERTAINTYVARIABLE3 As Double,  _
                    ByVal OUTPUTUNCERTAINTYVARIABLE4 As Double,  _
                    ByVal ICALIBTEMPRESOL As Integer,  _
                    ByVal OCALIBTEMPRESOL As Integer,  _
                    ByVal RJTEMPRESOL As Integer,  _
                    ByVal DEVTEMPRESOL As Integer,  _
                    ByVal ENVTEMPRESOL As Integer,  _
                    ByVal ENVHUMIRESOL As Integer,  _
                    ByVal ENVPRESSURERESOL As Integer,  _
                    ByVal ENVTEMPAFTERRESOL As Integer) As CALREPEATHISTORYRow
            Dim rowCALREPEATHISTORYRow As CALREPEATHISTORYRow = CType(Me.NewRow,CALREPEATHISTORYRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, ICALIBTEMP, OCALIBTEMP, RJTEMP, DEVTEMP, ENVTEMP, ENVTEMPAFTER, TEMPUNCODE, ENVHUMI, ENVPRESSURE, ENVPUNITCODE, WORKTIMEUSED, CALNOTE, UFTEXT1, UFTEXT2, UFTEXT3, UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, INPUTUNCERTAINTYVARIABLE1, INPUTUNCERTAINTYVARIABLE2, INPUTUNCERTAINTYVARIABLE3, INPUTUNCERTAINTYVARIABLE4, OUTPUTUNCERTAINTYVARIABLE1, OUTPUTUNCERTAINTYVARIABLE2, OUTPUTUNCERTAINTYVARIABLE3, OUTPUTUNCERTAINTYVARIABLE4, ICALIBTEMPRESOL, OCALIBTEMPRESOL, RJTEMPRESOL, DEVTEMPRESOL, ENVTEMPRESOL, ENVHUMIRESOL, ENVPRESSURERESOL, ENVTEMPAFTERRESOL}
            rowCALREPEATHISTORYRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCALREPEATHISTORYRow)
            Return rowCALREPEATHISTORYRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByCODE(ByVal CODE As Integer) As CALREPEATHISTORYRow
            Return CType(Me.Rows.Find(New Object() {CODE}),CALREPEATHISTORYRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As CALREPEATHISTORYDataTable = CType(MyBase.Clone,CALREPEATHISTORYDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New CALREPEATHISTORYDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCODE = MyBase.Columns("CODE")
            Me.columnICALIBTEMP = MyBase.Columns("ICALIBTEMP")
            Me.columnOCALIBTEMP = MyBase.Columns("OCALIBTEMP")
            Me.columnRJTEMP = MyBase.Columns("RJTEMP")
            Me.columnDEVTEMP = MyBase.Columns("DEVTEMP")
            Me.columnENVTEMP = MyBase.Columns("ENVTEMP")
            Me.columnENVTEMPAFTER = MyBase.Columns("ENVTEMPAFTER")
            Me.columnTEMPUNCODE = MyBase.Columns("TEMPUNCODE")
            Me.columnENVHUMI = MyBase.Columns("ENVHUMI")
            Me.columnENVPRESSURE = MyBase.Columns("ENVPRESSURE")
            Me.columnENVPUNITCODE = MyBase.Columns("ENVPUNITCODE")
            Me.columnWORKTIMEUSED = MyBase.Columns("WORKTIMEUSED")
            Me.columnCALNOTE = MyBase.Columns("CALNOTE")
            Me.columnUFTEXT1 = MyBase.Columns("UFTEXT1")
            Me.columnUFTEXT2 = MyBase.Columns("UFTEXT2")
            Me.columnUFTEXT3 = MyBase.Columns("UFTEXT3")
            Me.columnUFTEXT4 = MyBase.Columns("UFTEXT4")
            Me.columnUFTEXT5 = MyBase.Columns("UFTEXT5")
            Me.columnUFBOOLEAN1 = MyBase.Columns("UFBOOLEAN1")
            Me.columnUFBOOLEAN2 = MyBase.Columns("UFBOOLEAN2")
            Me.columnUFBOOLEAN3 = MyBase.Columns("UFBOOLEAN3")
            Me.columnUFBOOLEAN4 = MyBase.Columns("UFBOOLEAN4")
            Me.columnUFBOOLEAN5 = MyBase.Columns("UFBOOLEAN5")
            Me.columnINPUTUNCERTAINTYVARIABLE1 = MyBase.Columns("INPUTUNCERTAINTYVARIABLE1")
            Me.columnINPUTUNCERTAINTYVARIABLE2 = MyBase.Columns("INPUTUNCERTAINTYVARIABLE2")
            Me.columnINPUTUNCERTAINTYVARIABLE3 = MyBase.Columns("INPUTUNCERTAINTYVARIABLE3")
            Me.columnINPUTUNCERTAINTYVARIABLE4 = MyBase.Columns("INPUTUNCERTAINTYVARIABLE4")
            Me.columnOUTPUTUNCERTAINTYVARIABLE1 = MyBase.Columns("OUTPUTUNCERTAINTYVARIABLE1")
            Me.columnOUTPUTUNCERTAINTYVARIABLE2 = MyBase.Columns("OUTPUTUNCERTAINTYVARIABLE2")
            Me.columnOUTPUTUNCERTAINTYVARIABLE3 = MyBase.Columns("OUTPUTUNCERTAINTYVARIABLE3")
            Me.columnOUTPUTUNCERTAINTYVARIABLE4 = MyBase.Columns("OUTPUTUNCERTAINTYVARIABLE4")
            Me.columnICALIBTEMPRESOL = MyBase.Columns("ICALIBTEMPRESOL")
            Me.columnOCALIBTEMPRESOL = MyBase.Columns("OCALIBTEMPRESOL")
            Me.columnRJTEMPRESOL = MyBase.Columns("RJTEMPRESOL")
            Me.columnDEVTEMPRESOL = MyBase.Columns("DEVTEMPRESOL")
            Me.columnENVTEMPRESOL = MyBase.Columns("ENVTEMPRESOL")
            Me.columnENVHUMIRESOL = MyBase.Columns("ENVHUMIRESOL")
            Me.columnENVPRESSURERESOL = MyBase.Columns("ENVPRESSURERESOL")
            Me.columnENVTEMPAFTERRESOL = MyBase.Columns("ENVTEMPAFTERRESOL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnCODE = New Global.System.Data.DataColumn("CODE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODE)
            Me.columnICALIBTEMP = New Global.System.Data.DataColumn("ICALIBTEMP", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnICALIBTEMP)
            Me.columnOCALIBTEMP = New Global.System.Data.DataColumn("OCALIBTEMP", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOCALIBTEMP)
            Me.columnRJTEMP = New Global.System.Data.DataColumn("RJTEMP", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRJTEMP)
            Me.columnDEVTEMP = New Global.System.Data.DataColumn("DEVTEMP", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEVTEMP)
            Me.columnENVTEMP = New Global.System.Data.DataColumn("ENVTEMP", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVTEMP)
            Me.columnENVTEMPAFTER = New Global.System.Data.DataColumn("ENVTEMPAFTER", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVTEMPAFTER)
            Me.columnTEMPUNCODE = New Global.System.Data.DataColumn("TEMPUNCODE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTEMPUNCODE)
            Me.columnENVHUMI = New Global.System.Data.DataColumn("ENVHUMI", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVHUMI)
            Me.columnENVPRESSURE = New Global.System.Data.DataColumn("ENVPRESSURE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVPRESSURE)
            Me.columnENVPUNITCODE = New Global.System.Data.DataColumn("ENVPUNITCODE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVPUNITCODE)
            Me.columnWORKTIMEUSED = New Global.System.Data.DataColumn("WORKTIMEUSED", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKTIMEUSED)
            Me.columnCALNOTE = New Global.System.Data.DataColumn("CALNOTE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALNOTE)
            Me.columnUFTEXT1 = New Global.System.Data.DataColumn("UFTEXT1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFTEXT1)
            Me.columnUFTEXT2 = New Global.System.Data.DataColumn("UFTEXT2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFTEXT2)
            Me.columnUFTEXT3 = New Global.System.Data.DataColumn("UFTEXT3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFTEXT3)
            Me.columnUFTEXT4 = New Global.System.Data.DataColumn("UFTEXT4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFTEXT4)
            Me.columnUFTEXT5 = New Global.System.Data.DataColumn("UFTEXT5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFTEXT5)
            Me.columnUFBOOLEAN1 = New Global.System.Data.DataColumn("UFBOOLEAN1", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFBOOLEAN1)
            Me.columnUFBOOLEAN2 = New Global.System.Data.DataColumn("UFBOOLEAN2", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFBOOLEAN2)
            Me.columnUFBOOLEAN3 = New Global.System.Data.DataColumn("UFBOOLEAN3", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFBOOLEAN3)
            Me.columnUFBOOLEAN4 = New Global.System.Data.DataColumn("UFBOOLEAN4", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFBOOLEAN4)
            Me.columnUFBOOLEAN5 = New Global.System.Data.DataColumn("UFBOOLEAN5", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUFBOOLEAN5)
            Me.columnINPUTUNCERTAINTYVARIABLE1 = New Global.System.Data.DataColumn("INPUTUNCERTAINTYVARIABLE1", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINPUTUNCERTAINTYVARIABLE1)
            Me.columnINPUTUNCERTAINTYVARIABLE2 = New Global.System.Data.DataColumn("INPUTUNCERTAINTYVARIABLE2", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINPUTUNCERTAINTYVARIABLE2)
            Me.columnINPUTUNCERTAINTYVARIABLE3 = New Global.System.Data.DataColumn("INPUTUNCERTAINTYVARIABLE3", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINPUTUNCERTAINTYVARIABLE3)
            Me.columnINPUTUNCERTAINTYVARIABLE4 = New Global.System.Data.DataColumn("INPUTUNCERTAINTYVARIABLE4", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINPUTUNCERTAINTYVARIABLE4)
            Me.columnOUTPUTUNCERTAINTYVARIABLE1 = New Global.System.Data.DataColumn("OUTPUTUNCERTAINTYVARIABLE1", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOUTPUTUNCERTAINTYVARIABLE1)
            Me.columnOUTPUTUNCERTAINTYVARIABLE2 = New Global.System.Data.DataColumn("OUTPUTUNCERTAINTYVARIABLE2", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOUTPUTUNCERTAINTYVARIABLE2)
            Me.columnOUTPUTUNCERTAINTYVARIABLE3 = New Global.System.Data.DataColumn("OUTPUTUNCERTAINTYVARIABLE3", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOUTPUTUNCERTAINTYVARIABLE3)
            Me.columnOUTPUTUNCERTAINTYVARIABLE4 = New Global.System.Data.DataColumn("OUTPUTUNCERTAINTYVARIABLE4", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOUTPUTUNCERTAINTYVARIABLE4)
            Me.columnICALIBTEMPRESOL = New Global.System.Data.DataColumn("ICALIBTEMPRESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnICALIBTEMPRESOL)
            Me.columnOCALIBTEMPRESOL = New Global.System.Data.DataColumn("OCALIBTEMPRESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOCALIBTEMPRESOL)
            Me.columnRJTEMPRESOL = New Global.System.Data.DataColumn("RJTEMPRESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRJTEMPRESOL)
            Me.columnDEVTEMPRESOL = New Global.System.Data.DataColumn("DEVTEMPRESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEVTEMPRESOL)
            Me.columnENVTEMPRESOL = New Global.System.Data.DataColumn("ENVTEMPRESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVTEMPRESOL)
            Me.columnENVHUMIRESOL = New Global.System.Data.DataColumn("ENVHUMIRESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVHUMIRESOL)
            Me.columnENVPRESSURERESOL = New Global.System.Data.DataColumn("ENVPRESSURERESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVPRESSURERESOL)
            Me.columnENVTEMPAFTERRESOL = New Global.System.Data.DataColumn("ENVTEMPAFTERRESOL", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENVTEMPAFTERRESOL)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnCODE}, true))
            Me.columnCODE.AutoIncrement = true
            Me.columnCODE.AllowDBNull = false
            Me.columnCODE.ReadOnly = true
            Me.columnCODE.Unique = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewCALREPEATHISTORYRow() As CALREPEATHISTORYRow
            Return CType(Me.NewRow,CALREPEATHISTORYRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CALREPEATHISTORYRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CALREPEATHISTORYRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CALREPEATHISTORYRowChangedEvent) Is Nothing) Then
                RaiseEvent CALREPEATHISTORYRowChanged(Me, New CALREPEATHISTORYRowChangeEvent(CType(e.Row,CALREPEATHISTORYRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CALREPEATHISTORYRowChangingEvent) Is Nothing) Then
                RaiseEvent CALREPEATHISTORYRowChanging(Me, New CALREPEATHISTORYRowChangeEvent(CType(e.Row,CALREPEATHISTORYRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CALREPEATHISTORYRowDeletedEvent) Is Nothing) Then
                RaiseEvent CALREPEATHISTORYRowDeleted(Me, New CALREPEATHISTORYRowChangeEvent(CType(e.Row,CALREPEATHISTORYRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CALREPEATHISTORYRowDeletingEvent) Is Nothing) Then
                RaiseEvent CALREPEATHISTORYRowDeleting(Me, New CALREPEATHISTORYRowChangeEvent(CType(e.Row,CALREPEATHISTORYRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveCALREPEATHISTORYRow(ByVal row As CALREPEATHISTORYRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As dsResult = New dsResult()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "CALREPEATHISTORYDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class CALREPEATHISTORYRow
        Inherits Global.System.Data.DataRow
        
        Private tableCALREPEATHISTORY As CALREPEATHISTORYDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCALREPEATHISTORY = CType(Me.Table,CALREPEATHISTORYDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CODE() As Integer
            Get
                Return CType(Me(Me.tableCALREPEATHISTORY.CODEColumn),Integer)
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ICALIBTEMP() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ICALIBTEMPColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ICALIBTEMP' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ICALIBTEMPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OCALIBTEMP() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.OCALIBTEMPColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OCALIBTEMP' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.OCALIBTEMPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RJTEMP() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.RJTEMPColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RJTEMP' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.RJTEMPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DEVTEMP() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.DEVTEMPColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEVTEMP' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.DEVTEMPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVTEMP() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVTEMPColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVTEMP' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVTEMPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVTEMPAFTER() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVTEMPAFTERColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVTEMPAFTER' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVTEMPAFTERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TEMPUNCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.TEMPUNCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TEMPUNCODE' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.TEMPUNCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVHUMI() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVHUMIColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVHUMI' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVHUMIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVPRESSURE() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVPRESSUREColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVPRESSURE' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVPRESSUREColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVPUNITCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVPUNITCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVPUNITCODE' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVPUNITCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WORKTIMEUSED() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.WORKTIMEUSEDColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKTIMEUSED' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.WORKTIMEUSEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CALNOTE() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.CALNOTEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALNOTE' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.CALNOTEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFTEXT1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT1' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFTEXT1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT2() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFTEXT2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT2' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFTEXT2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT3() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFTEXT3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT3' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFTEXT3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT4() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFTEXT4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT4' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFTEXT4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT5() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFTEXT5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT5' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFTEXT5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN1() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFBOOLEAN1Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN1' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFBOOLEAN1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN2() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFBOOLEAN2Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN2' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFBOOLEAN2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN3() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFBOOLEAN3Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN3' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFBOOLEAN3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN4() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFBOOLEAN4Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN4' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFBOOLEAN4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN5() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.UFBOOLEAN5Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN5' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.UFBOOLEAN5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INPUTUNCERTAINTYVARIABLE1() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE1Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INPUTUNCERTAINTYVARIABLE1' in table 'CALREPEATHISTORY' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INPUTUNCERTAINTYVARIABLE2() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE2Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INPUTUNCERTAINTYVARIABLE2' in table 'CALREPEATHISTORY' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INPUTUNCERTAINTYVARIABLE3() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE3Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INPUTUNCERTAINTYVARIABLE3' in table 'CALREPEATHISTORY' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INPUTUNCERTAINTYVARIABLE4() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE4Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INPUTUNCERTAINTYVARIABLE4' in table 'CALREPEATHISTORY' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OUTPUTUNCERTAINTYVARIABLE1() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE1Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OUTPUTUNCERTAINTYVARIABLE1' in table 'CALREPEATHISTORY' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OUTPUTUNCERTAINTYVARIABLE2() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE2Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OUTPUTUNCERTAINTYVARIABLE2' in table 'CALREPEATHISTORY' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OUTPUTUNCERTAINTYVARIABLE3() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE3Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OUTPUTUNCERTAINTYVARIABLE3' in table 'CALREPEATHISTORY' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OUTPUTUNCERTAINTYVARIABLE4() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE4Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OUTPUTUNCERTAINTYVARIABLE4' in table 'CALREPEATHISTORY' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ICALIBTEMPRESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ICALIBTEMPRESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ICALIBTEMPRESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ICALIBTEMPRESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OCALIBTEMPRESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.OCALIBTEMPRESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OCALIBTEMPRESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.OCALIBTEMPRESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RJTEMPRESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.RJTEMPRESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RJTEMPRESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.RJTEMPRESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DEVTEMPRESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.DEVTEMPRESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEVTEMPRESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.DEVTEMPRESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVTEMPRESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVTEMPRESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVTEMPRESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVTEMPRESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVHUMIRESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVHUMIRESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVHUMIRESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVHUMIRESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVPRESSURERESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVPRESSURERESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVPRESSURERESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVPRESSURERESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVTEMPAFTERRESOL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALREPEATHISTORY.ENVTEMPAFTERRESOLColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVTEMPAFTERRESOL' in table 'CALREPEATHISTORY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALREPEATHISTORY.ENVTEMPAFTERRESOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsICALIBTEMPNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ICALIBTEMPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetICALIBTEMPNull()
            Me(Me.tableCALREPEATHISTORY.ICALIBTEMPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOCALIBTEMPNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.OCALIBTEMPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOCALIBTEMPNull()
            Me(Me.tableCALREPEATHISTORY.OCALIBTEMPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRJTEMPNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.RJTEMPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRJTEMPNull()
            Me(Me.tableCALREPEATHISTORY.RJTEMPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsDEVTEMPNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.DEVTEMPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetDEVTEMPNull()
            Me(Me.tableCALREPEATHISTORY.DEVTEMPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVTEMPNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVTEMPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVTEMPNull()
            Me(Me.tableCALREPEATHISTORY.ENVTEMPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVTEMPAFTERNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVTEMPAFTERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVTEMPAFTERNull()
            Me(Me.tableCALREPEATHISTORY.ENVTEMPAFTERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTEMPUNCODENull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.TEMPUNCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTEMPUNCODENull()
            Me(Me.tableCALREPEATHISTORY.TEMPUNCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVHUMINull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVHUMIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVHUMINull()
            Me(Me.tableCALREPEATHISTORY.ENVHUMIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVPRESSURENull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVPRESSUREColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVPRESSURENull()
            Me(Me.tableCALREPEATHISTORY.ENVPRESSUREColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVPUNITCODENull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVPUNITCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVPUNITCODENull()
            Me(Me.tableCALREPEATHISTORY.ENVPUNITCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWORKTIMEUSEDNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.WORKTIMEUSEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWORKTIMEUSEDNull()
            Me(Me.tableCALREPEATHISTORY.WORKTIMEUSEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCALNOTENull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.CALNOTEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCALNOTENull()
            Me(Me.tableCALREPEATHISTORY.CALNOTEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFTEXT1Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFTEXT1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFTEXT1Null()
            Me(Me.tableCALREPEATHISTORY.UFTEXT1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFTEXT2Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFTEXT2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFTEXT2Null()
            Me(Me.tableCALREPEATHISTORY.UFTEXT2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFTEXT3Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFTEXT3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFTEXT3Null()
            Me(Me.tableCALREPEATHISTORY.UFTEXT3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFTEXT4Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFTEXT4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFTEXT4Null()
            Me(Me.tableCALREPEATHISTORY.UFTEXT4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFTEXT5Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFTEXT5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFTEXT5Null()
            Me(Me.tableCALREPEATHISTORY.UFTEXT5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFBOOLEAN1Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFBOOLEAN1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFBOOLEAN1Null()
            Me(Me.tableCALREPEATHISTORY.UFBOOLEAN1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFBOOLEAN2Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFBOOLEAN2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFBOOLEAN2Null()
            Me(Me.tableCALREPEATHISTORY.UFBOOLEAN2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFBOOLEAN3Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFBOOLEAN3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFBOOLEAN3Null()
            Me(Me.tableCALREPEATHISTORY.UFBOOLEAN3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFBOOLEAN4Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFBOOLEAN4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFBOOLEAN4Null()
            Me(Me.tableCALREPEATHISTORY.UFBOOLEAN4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsUFBOOLEAN5Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.UFBOOLEAN5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetUFBOOLEAN5Null()
            Me(Me.tableCALREPEATHISTORY.UFBOOLEAN5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsINPUTUNCERTAINTYVARIABLE1Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetINPUTUNCERTAINTYVARIABLE1Null()
            Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsINPUTUNCERTAINTYVARIABLE2Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetINPUTUNCERTAINTYVARIABLE2Null()
            Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsINPUTUNCERTAINTYVARIABLE3Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetINPUTUNCERTAINTYVARIABLE3Null()
            Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsINPUTUNCERTAINTYVARIABLE4Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetINPUTUNCERTAINTYVARIABLE4Null()
            Me(Me.tableCALREPEATHISTORY.INPUTUNCERTAINTYVARIABLE4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOUTPUTUNCERTAINTYVARIABLE1Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOUTPUTUNCERTAINTYVARIABLE1Null()
            Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOUTPUTUNCERTAINTYVARIABLE2Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOUTPUTUNCERTAINTYVARIABLE2Null()
            Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOUTPUTUNCERTAINTYVARIABLE3Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOUTPUTUNCERTAINTYVARIABLE3Null()
            Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOUTPUTUNCERTAINTYVARIABLE4Null() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOUTPUTUNCERTAINTYVARIABLE4Null()
            Me(Me.tableCALREPEATHISTORY.OUTPUTUNCERTAINTYVARIABLE4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsICALIBTEMPRESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ICALIBTEMPRESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetICALIBTEMPRESOLNull()
            Me(Me.tableCALREPEATHISTORY.ICALIBTEMPRESOLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOCALIBTEMPRESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.OCALIBTEMPRESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOCALIBTEMPRESOLNull()
            Me(Me.tableCALREPEATHISTORY.OCALIBTEMPRESOLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRJTEMPRESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.RJTEMPRESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRJTEMPRESOLNull()
            Me(Me.tableCALREPEATHISTORY.RJTEMPRESOLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsDEVTEMPRESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.DEVTEMPRESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetDEVTEMPRESOLNull()
            Me(Me.tableCALREPEATHISTORY.DEVTEMPRESOLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVTEMPRESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVTEMPRESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVTEMPRESOLNull()
            Me(Me.tableCALREPEATHISTORY.ENVTEMPRESOLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVHUMIRESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVHUMIRESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVHUMIRESOLNull()
            Me(Me.tableCALREPEATHISTORY.ENVHUMIRESOLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVPRESSURERESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVPRESSURERESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVPRESSURERESOLNull()
            Me(Me.tableCALREPEATHISTORY.ENVPRESSURERESOLColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsENVTEMPAFTERRESOLNull() As Boolean
            Return Me.IsNull(Me.tableCALREPEATHISTORY.ENVTEMPAFTERRESOLColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetENVTEMPAFTERRESOLNull()
            Me(Me.tableCALREPEATHISTORY.ENVTEMPAFTERRESOLColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class CALREPEATHISTORYRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As CALREPEATHISTORYRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As CALREPEATHISTORYRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As CALREPEATHISTORYRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
