Option Strict Off
Option Explicit On

Partial Public Class dsProcedure
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CALPROCEDURERow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DUEDATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.DUEDATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DUEDATE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.DUEDATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INTERVAL() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.INTERVALColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INTERVAL' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.INTERVALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property INTERVALUNITCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.INTERVALUNITCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INTERVALUNITCODE' in table 'CALPROCEDURE' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.INTERVALUNITCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WORKTIMENEEDED() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.WORKTIMENEEDEDColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKTIMENEEDED' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.WORKTIMENEEDEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FIELDCAL() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.FIELDCALColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FIELDCAL' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.FIELDCALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ACCEPTANCECODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ACCEPTANCECODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCEPTANCECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ACCEPTANCECODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ADVANCEMENTCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ADVANCEMENTCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADVANCEMENTCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ADVANCEMENTCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALABILITYCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALABILITYCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALABILITYCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALABILITYCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property POINTSCALECODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.POINTSCALECODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POINTSCALECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.POINTSCALECODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CALPOINTDELAY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.CALPOINTDELAYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALPOINTDELAY' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.CALPOINTDELAYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DELAYUNITCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.DELAYUNITCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELAYUNITCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.DELAYUNITCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OUTPUTPOINTS() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.OUTPUTPOINTSColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OUTPUTPOINTS' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.OUTPUTPOINTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ASFOUNDCNT() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ASFOUNDCNTColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ASFOUNDCNT' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ASFOUNDCNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ASLEFTCNT() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ASLEFTCNTColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ASLEFTCNT' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ASLEFTCNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWREPEATCOUNT() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWREPEATCOUNTColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWREPEATCOUNT' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWREPEATCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWAUTOTESTING() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWAUTOTESTINGColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWAUTOTESTING' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWAUTOTESTINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWTRAVELTIME() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWTRAVELTIMEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWTRAVELTIME' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWTRAVELTIMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWTRAVELTIMEUNITCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWTRAVELTIMEUNITCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWTRAVELTIMEUNITCODE' in table 'CALPROCEDURE' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWTRAVELTIMEUNITCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWPRESCANNING() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWPRESCANNINGColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWPRESCANNING' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWPRESCANNINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWPRESCANPOINTDELAY() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWPRESCANPOINTDELAYColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWPRESCANPOINTDELAY' in table 'CALPROCEDURE' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWPRESCANPOINTDELAYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWPRESCANPOINTDELAYUNITCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWPRESCANPOINTDELAYUNITCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWPRESCANPOINTDELAYUNITCODE' in table 'CALPROCEDURE' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWPRESCANPOINTDELAYUNITCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWSCANLOLIM() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWSCANLOLIMColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWSCANLOLIM' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWSCANLOLIMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWSCANHILIM() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWSCANHILIMColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWSCANHILIM' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWSCANHILIMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ASSIGNEDTOCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ASSIGNEDTOCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ASSIGNEDTOCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ASSIGNEDTOCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BEFORENOTE() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.BEFORENOTEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BEFORENOTE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.BEFORENOTEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ADJUSTNOTE() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ADJUSTNOTEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADJUSTNOTE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ADJUSTNOTEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AFTERNOTE() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.AFTERNOTEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AFTERNOTE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.AFTERNOTEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property USER1HEADER() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.USER1HEADERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USER1HEADER' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.USER1HEADERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property USER1COLUMN() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.USER1COLUMNColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USER1COLUMN' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.USER1COLUMNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property USER2HEADER() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.USER2HEADERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USER2HEADER' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.USER2HEADERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property USER2COLUMN() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.USER2COLUMNColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USER2COLUMN' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.USER2COLUMNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property USER3HEADER() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.USER3HEADERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USER3HEADER' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.USER3HEADERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property USER3COLUMN() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.USER3COLUMNColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USER3COLUMN' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.USER3COLUMNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DOCUMENTLINKXML() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.DOCUMENTLINKXMLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCUMENTLINKXML' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.DOCUMENTLINKXMLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFTEXT1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT1' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFTEXT1Column) = value
            End Set
        End Property
        
    End Class
    
End Class
