Option Strict Off
Option Explicit On

Partial Public Class dsProcedure
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CALPROCEDUREDataTable
        Inherits Global.System.Data.TypedTableBase(Of CALPROCEDURERow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CALPROCEDURERow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CALPROCEDURERow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CALPROCEDURERowChangedEvent) Is Nothing) Then
                RaiseEvent CALPROCEDURERowChanged(Me, New CALPROCEDURERowChangeEvent(CType(e.Row,CALPROCEDURERow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CALPROCEDURERowChangingEvent) Is Nothing) Then
                RaiseEvent CALPROCEDURERowChanging(Me, New CALPROCEDURERowChangeEvent(CType(e.Row,CALPROCEDURERow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CALPROCEDURERowDeletedEvent) Is Nothing) Then
                RaiseEvent CALPROCEDURERowDeleted(Me, New CALPROCEDURERowChangeEvent(CType(e.Row,CALPROCEDURERow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CALPROCEDURERowDeletingEvent) Is Nothing) Then
                RaiseEvent CALPROCEDURERowDeleting(Me, New CALPROCEDURERowChangeEvent(CType(e.Row,CALPROCEDURERow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveCALPROCEDURERow(ByVal row As CALPROCEDURERow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As dsProcedure = New dsProcedure()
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
            attribute2.FixedValue = "CALPROCEDUREDataTable"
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
    Partial Public Class CALPROCEDURERow
        Inherits Global.System.Data.DataRow
        
        Private tableCALPROCEDURE As CALPROCEDUREDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCALPROCEDURE = CType(Me.Table,CALPROCEDUREDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CODE() As Integer
            Get
                Return CType(Me(Me.tableCALPROCEDURE.CODEColumn),Integer)
            End Get
            Set
                Me(Me.tableCALPROCEDURE.CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FUNCCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.FUNCCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FUNCCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.FUNCCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NAME' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ISACTIVE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ISACTIVEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ISACTIVE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ISACTIVEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CLASSIFICATION() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.CLASSIFICATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLASSIFICATION' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.CLASSIFICATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property QUALITY() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.QUALITYColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'QUALITY' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.QUALITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ENVIRONMENT() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ENVIRONMENTColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENVIRONMENT' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ENVIRONMENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ACCURATIO() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ACCURATIOColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCURATIO' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ACCURATIOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DRIFTMARG() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.DRIFTMARGColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DRIFTMARG' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.DRIFTMARGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DUEDATEMODECODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.DUEDATEMODECODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DUEDATEMODECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.DUEDATEMODECODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property STARTDATEMODECODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.STARTDATEMODECODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STARTDATEMODECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.STARTDATEMODECODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INTERVALMODECODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.INTERVALMODECODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INTERVALMODECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.INTERVALMODECODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CERTIFICATECODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.CERTIFICATECODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CERTIFICATECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.CERTIFICATECODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EXCEPTIONREPORTCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.EXCEPTIONREPORTCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EXCEPTIONREPORTCODE' in table 'CALPROCEDURE' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.EXCEPTIONREPORTCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property REJECTIFBASEERROR() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.REJECTIFBASEERRORColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REJECTIFBASEERROR' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.REJECTIFBASEERRORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property REJECTIFRELATIVEERROR() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.REJECTIFRELATIVEERRORColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REJECTIFRELATIVEERROR' in table 'CALPROCEDURE' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.REJECTIFRELATIVEERRORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ADJUSTIFERROR() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ADJUSTIFERRORColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADJUSTIFERROR' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ADJUSTIFERRORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DONTADJUSTIFERROR() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.DONTADJUSTIFERRORColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DONTADJUSTIFERROR' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.DONTADJUSTIFERRORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ADJUSTTOERROR() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ADJUSTTOERRORColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADJUSTTOERROR' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ADJUSTTOERRORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EXCEPTIONTRIGGERERROR() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.EXCEPTIONTRIGGERERRORColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EXCEPTIONTRIGGERERROR' in table 'CALPROCEDURE' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.EXCEPTIONTRIGGERERRORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ERRORTYPECODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ERRORTYPECODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ERRORTYPECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ERRORTYPECODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ERRORRESOLUTION() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ERRORRESOLUTIONColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ERRORRESOLUTION' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ERRORRESOLUTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SUPERPOSMETHODCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SUPERPOSMETHODCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SUPERPOSMETHODCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SUPERPOSMETHODCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWSETERRDIRCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWSETERRDIRCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWSETERRDIRCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWSETERRDIRCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWRESETERRDIRCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWRESETERRDIRCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWRESETERRDIRCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWRESETERRDIRCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWRESETERRMULTIP() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWRESETERRMULTIPColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWRESETERRMULTIP' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWRESETERRMULTIPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INITCALDATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.INITCALDATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INITCALDATE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.INITCALDATEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
