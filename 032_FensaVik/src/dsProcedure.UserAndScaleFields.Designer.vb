Option Strict Off
Option Explicit On

Partial Public Class dsProcedure
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CALPROCEDURERow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT2() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFTEXT2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT2' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFTEXT2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT3() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFTEXT3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT3' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFTEXT3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT4() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFTEXT4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT4' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFTEXT4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFTEXT5() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFTEXT5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFTEXT5' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFTEXT5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN1() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFBOOLEAN1Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN1' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFBOOLEAN1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN2() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFBOOLEAN2Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN2' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFBOOLEAN2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN3() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFBOOLEAN3Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN3' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFBOOLEAN3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN4() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFBOOLEAN4Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN4' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFBOOLEAN4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UFBOOLEAN5() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UFBOOLEAN5Column),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UFBOOLEAN5' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UFBOOLEAN5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CALIBRATIONSTRATEGY() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.CALIBRATIONSTRATEGYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALIBRATIONSTRATEGY' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.CALIBRATIONSTRATEGYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LOOPSUPPLY() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.LOOPSUPPLYColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LOOPSUPPLY' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.LOOPSUPPLYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEREJECTIFERROR1() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR1Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR1' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEREJECTIFERROR2() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR2Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR2' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEREJECTIFERROR3() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR3Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR3' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEREJECTIFERROR4() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR4Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR4' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEREJECTIFERROR5() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR5Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR5' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEREJECTIFERRORRESOLUTION() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTIONColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERRORRESOLUTION' in table 'CALPROCEDURE' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALESERVICEERROR() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALESERVICEERRORColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALESERVICEERROR' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALESERVICEERRORColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEERRORRANGE1() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE1Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE1' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEERRORRANGE2() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE2Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE2' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEERRORRANGE3() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE3Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE3' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEERRORRANGE4() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE4Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE4' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEERRORRANGE5() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE5Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE5' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HYSTERESISUNCERTAINTYINCLUDED() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.HYSTERESISUNCERTAINTYINCLUDEDColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HYSTERESISUNCERTAINTYINCLUDED' in table 'CALPROCEDURE' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.HYSTERESISUNCERTAINTYINCLUDEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCAREPEATABILITYSTDDEVLIMIT() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCAREPEATABILITYSTDDEVLIMITColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCAREPEATABILITYSTDDEVLIMIT' in table 'CALPROCEDURE' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCAREPEATABILITYSTDDEVLIMITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCAMINIMUMWEIGHTUNCERTLIMIT() As Double
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCAMINIMUMWEIGHTUNCERTLIMITColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCAMINIMUMWEIGHTUNCERTLIMIT' in table 'CALPROCEDURE' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCAMINIMUMWEIGHTUNCERTLIMITColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEACCURACYCLASSCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEACCURACYCLASSCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEACCURACYCLASSCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEACCURACYCLASSCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCALEMASSCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEMASSCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEMASSCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCALEMASSCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ECCENTRICITYUNCERTAINTYCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.ECCENTRICITYUNCERTAINTYCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ECCENTRICITYUNCERTAINTYCODE' in table 'CALPROCEDURE' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.ECCENTRICITYUNCERTAINTYCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UNCERTATNOLOADPOINTCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.UNCERTATNOLOADPOINTCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNCERTATNOLOADPOINTCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.UNCERTATNOLOADPOINTCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NOLOADRESOLUNCERTCODE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.NOLOADRESOLUNCERTCODEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOLOADRESOLUNCERTCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.NOLOADRESOLUNCERTCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SCAMINIMUMWEIGHTKVALUE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SCAMINIMUMWEIGHTKVALUEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCAMINIMUMWEIGHTKVALUE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SCAMINIMUMWEIGHTKVALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property USEPREVIOUSCALIBRATIONPOINTS() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.USEPREVIOUSCALIBRATIONPOINTSColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USEPREVIOUSCALIBRATIONPOINTS' in table 'CALPROCEDURE' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.USEPREVIOUSCALIBRATIONPOINTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SWFINALRAMPDELAY() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCALPROCEDURE.SWFINALRAMPDELAYColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWFINALRAMPDELAY' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALPROCEDURE.SWFINALRAMPDELAYColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
