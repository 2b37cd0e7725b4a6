Option Strict Off
Option Explicit On

Partial Public Class dsProcedure
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CALPROCEDUREDataTable
        Inherits Global.System.Data.TypedTableBase(Of CALPROCEDURERow)
        
        Private columnCHECKLISTDESCRIPTION As Global.System.Data.DataColumn
        
        Private columnREQUIRERESULTNOTE As Global.System.Data.DataColumn
        
        Private columnWORKORDERNUMBER As Global.System.Data.DataColumn
        
        Private columnWORKORDERSTATUSCODE As Global.System.Data.DataColumn
        
        Private columnWORKORDERSTARTDATE As Global.System.Data.DataColumn
        
        Private columnWORKORDERENDDATE As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION2 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION3 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION4 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION5 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION6 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION7 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION8 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION9 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION10 As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CHECKLISTDESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHECKLISTDESCRIPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property REQUIRERESULTNOTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREQUIRERESULTNOTE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WORKORDERNUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDERNUMBER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WORKORDERSTATUSCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDERSTATUSCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WORKORDERSTARTDATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDERSTARTDATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WORKORDERENDDATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDERENDDATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION6
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION7
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION9Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION9
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTION10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION10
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As CALPROCEDURERow
            Get
                Return CType(Me.Rows(index),CALPROCEDURERow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALPROCEDURERowChanging As CALPROCEDURERowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALPROCEDURERowChanged As CALPROCEDURERowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALPROCEDURERowDeleting As CALPROCEDURERowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event CALPROCEDURERowDeleted As CALPROCEDURERowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddCALPROCEDURERow(ByVal row As CALPROCEDURERow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddCALPROCEDURERow(ByVal FUNCCODE As Integer, ByVal NAME As String, ByVal ISACTIVE As Integer, ByVal CLASSIFICATION As String, ByVal QUALITY As Byte, ByVal ENVIRONMENT As Byte, ByVal ACCURATIO As Double, ByVal DRIFTMARG As Double, ByVal DUEDATEMODECODE As Integer, ByVal STARTDATEMODECODE As Integer, ByVal INTERVALMODECODE As Integer, ByVal CERTIFICATECODE As Integer, ByVal EXCEPTIONREPORTCODE As Integer, ByVal REJECTIFBASEERROR As Double, ByVal REJECTIFRELATIVEERROR As Double, ByVal ADJUSTIFERROR As Double, ByVal DONTADJUSTIFERROR As Double, ByVal ADJUSTTOERROR As Double, ByVal EXCEPTIONTRIGGERERROR As Double, ByVal ERRORTYPECODE As Integer, ByVal ERRORRESOLUTION As Integer, ByVal SUPERPOSMETHODCODE As Integer, ByVal SWSETERRDIRCODE As Integer, ByVal SWRESETERRDIRCODE As Integer, ByVal SWRESETERRMULTIP As Double, ByVal INITCALDATE As Date, ByVal DUEDATE As Date, ByVal INTERVAL As Integer, ByVal INTERVALUNITCODE As Integer, ByVal WORKTIMENEEDED As Double, ByVal FIELDCAL As Byte, ByVal ACCEPTANCECODE As Integer, ByVal ADVANCEMENTCODE As Integer, ByVal SCALABILITYCODE As Integer, ByVal POINTSCALECODE As Integer, ByVal CALPOINTDELAY As Double, ByVal DELAYUNITCODE As Integer, ByVal OUTPUTPOINTS As Byte, ByVal ASFOUNDCNT As Integer, ByVal ASLEFTCNT As Integer, ByVal SWREPEATCOUNT As Integer, ByVal SWAUTOTESTING As Byte, ByVal SWTRAVELTIME As Integer, ByVal SWTRAVELTIMEUNITCODE As Integer, ByVal SWPRESCANNING As Byte, ByVal SWPRESCANPOINTDELAY As Integer, ByVal SWPRESCANPOINTDELAYUNITCODE As Integer, ByVal SWSCANLOLIM As Double, ByVal SWSCANHILIM As Double, ByVal ASSIGNEDTOCODE As Integer, ByVal BEFORENOTE As String, ByVal ADJUSTNOTE As String, ByVal AFTERNOTE As String, ByVal USER1HEADER As String, ByVal USER1COLUMN As Integer, ByVal USER2HEADER As String, ByVal USER2COLUMN As Integer, ByVal USER3HEADER As String, ByVal USER3COLUMN As Integer, ByVal DOCUMENTLINKXML As String, ByVal UFTEXT1 As String, ByVal UFTEXT2 As String, ByVal UFTEXT3 As String, ByVal UFTEXT4 As String, ByVal UFTEXT5 As String, ByVal UFBOOLEAN1 As Byte, ByVal UFBOOLEAN2 As Byte, ByVal UFBOOLEAN3 As Byte, ByVal UFBOOLEAN4 As Byte, ByVal UFBOOLEAN5 As Byte, ByVal CALIBRATIONSTRATEGY As String, ByVal LOOPSUPPLY As Byte, ByVal SCALEREJECTIFERROR1 As Double, ByVal SCALEREJECTIFERROR2 As Double, ByVal SCALEREJECTIFERROR3 As Double, ByVal SCALEREJECTIFERROR4 As Double, ByVal SCALEREJECTIFERROR5 As Double, ByVal SCALEREJECTIFERRORRESOLUTION As Integer, ByVal SCALESERVICEERROR As Byte, ByVal SCALEERRORRANGE1 As Double, ByVal SCALEERRORRANGE2 As Double, ByVal SCALEERRORRANGE3 As Double, ByVal SCALEERRORRANGE4 As Double, ByVal SCALEERRORRANGE5 As Double, ByVal HYSTERESISUNCERTAINTYINCLUDED As Byte, ByVal SCAREPEATABILITYSTDDEVLIMIT As Double, ByVal SCAMINIMUMWEIGHTUNCERTLIMIT As Double, ByVal SCALEACCURACYCLASSCODE As Integer, ByVal SCALEMASSCODE As Integer, ByVal ECCENTRICITYUNCERTAINTYCODE As Integer, ByVal UNCERTATNOLOADPOINTCODE As Integer, ByVal NOLOADRESOLUNCERTCODE As Integer, ByVal SCAMINIMUMWEIGHTKVALUE As Integer, ByVal USEPREVIOUSCALIBRATIONPOINTS As Byte, ByVal SWFINALRAMPDELAY As Integer, ByVal SWFINALRAMPDELAYUNITCODE As Integer, ByVal LOOPSUPPLYCODE As Integer, ByVal REQUIRESTABLEOUTPUT As Byte, ByVal SCALEREJECTIFERROR6 As Double, ByVal SCALEREJECTIFERROR7 As Double, ByVal SCALEREJECTIFERROR8 As Double, ByVal SCALEREJECTIFERROR9 As Double, ByVal SCALEREJECTIFERROR10 As Double, ByVal SCALEERRORRANGE6 As Double, ByVal SCALEERRORRANGE7 As Double, ByVal SCALEERRORRANGE8 As Double, ByVal SCALEERRORRANGE9 As Double, ByVal SCALEERRORRANGE10 As Double, ByVal INPUTLOOPSUPPLYCODE As Integer, ByVal REFERENCESIDECODE As Integer, ByVal SCAMINWEIGHTUNCERTLIMITRESOL As Integer, ByVal USP41REPEATABILITY As Byte, ByVal SCAREPACCURACYLIMIT As Double, ByVal SCAREPACCURACYLIMITRESOL As Integer, ByVal SCASTDREPLACEMENTFACTOR As Double, ByVal SCASTDREPLACEMENTFACTORRESOL As Integer, ByVal REJECTIFCALIBRATOROVERDUE As Byte, ByVal CHECKLISTDESCRIPTION As String, ByVal REQUIRERESULTNOTE As Integer, ByVal WORKORDERNUMBER As String, ByVal WORKORDERSTATUSCODE As Integer, ByVal WORKORDERSTARTDATE As Date, ByVal WORKORDERENDDATE As Date, ByVal SCALEREJECTIFERRORRESOLUTION2 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION3 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION4 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION5 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION6 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION7 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION8 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION9 As Integer, ByVal SCALEREJECTIFERRORRESOLUTION10 As Integer) As CALPROCEDURERow
            Dim rowCALPROCEDURERow As CALPROCEDURERow = CType(Me.NewRow,CALPROCEDURERow)
            Dim columnValuesArray() As Object = New Object() {Nothing, FUNCCODE, NAME, ISACTIVE, CLASSIFICATION, QUALITY, ENVIRONMENT, ACCURATIO, DRIFTMARG, DUEDATEMODECODE, STARTDATEMODECODE, INTERVALMODECODE, CERTIFICATECODE, EXCEPTIONREPORTCODE, REJECTIFBASEERROR, REJECTIFRELATIVEERROR, ADJUSTIFERROR, DONTADJUSTIFERROR, ADJUSTTOERROR, EXCEPTIONTRIGGERERROR, ERRORTYPECODE, ERRORRESOLUTION, SUPERPOSMETHODCODE, SWSETERRDIRCODE, SWRESETERRDIRCODE, SWRESETERRMULTIP, INITCALDATE, DUEDATE, INTERVAL, INTERVALUNITCODE, WORKTIMENEEDED, FIELDCAL, ACCEPTANCECODE, ADVANCEMENTCODE, SCALABILITYCODE, POINTSCALECODE, CALPOINTDELAY, DELAYUNITCODE, OUTPUTPOINTS, ASFOUNDCNT, ASLEFTCNT, SWREPEATCOUNT, SWAUTOTESTING, SWTRAVELTIME, SWTRAVELTIMEUNITCODE, SWPRESCANNING, SWPRESCANPOINTDELAY, SWPRESCANPOINTDELAYUNITCODE, SWSCANLOLIM, SWSCANHILIM, ASSIGNEDTOCODE, BEFORENOTE, ADJUSTNOTE, AFTERNOTE, USER1HEADER, USER1COLUMN, USER2HEADER, USER2COLUMN, USER3HEADER, USER3COLUMN, DOCUMENTLINKXML, UFTEXT1, UFTEXT2, UFTEXT3, UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, CALIBRATIONSTRATEGY, LOOPSUPPLY, SCALEREJECTIFERROR1, SCALEREJECTIFERROR2, SCALEREJECTIFERROR3, SCALEREJECTIFERROR4, SCALEREJECTIFERROR5, SCALEREJECTIFERRORRESOLUTION, SCALESERVICEERROR, SCALEERRORRANGE1, SCALEERRORRANGE2, SCALEERRORRANGE3, SCALEERRORRANGE4, SCALEERRORRANGE5, HYSTERESISUNCERTAINTYINCLUDED, SCAREPEATABILITYSTDDEVLIMIT, SCAMINIMUMWEIGHTUNCERTLIMIT, SCALEACCURACYCLASSCODE, SCALEMASSCODE, ECCENTRICITYUNCERTAINTYCODE, UNCERTATNOLOADPOINTCODE, NOLOADRESOLUNCERTCODE, SCAMINIMUMWEIGHTKVALUE, USEPREVIOUSCALIBRATIONPOINTS, SWFINALRAMPDELAY, SWFINALRAMPDELAYUNITCODE, LOOPSUPPLYCODE, REQUIRESTABLEOUTPUT, SCALEREJECTIFERROR6, SCALEREJECTIFERROR7, SCALEREJECTIFERROR8, SCALEREJECTIFERROR9, SCALEREJECTIFERROR10, SCALEERRORRANGE6, SCALEERRORRANGE7, SCALEERRORRANGE8, SCALEERRORRANGE9, SCALEERRORRANGE10, INPUTLOOPSUPPLYCODE, REFERENCESIDECODE, SCAMINWEIGHTUNCERTLIMITRESOL, USP41REPEATABILITY, SCAREPACCURACYLIMIT, SCAREPACCURACYLIMITRESOL, SCASTDREPLACEMENTFACTOR, SCASTDREPLACEMENTFACTORRESOL, REJECTIFCALIBRATOROVERDUE, CHECKLISTDESCRIPTION, REQUIRERESULTNOTE, WORKORDERNUMBER, WORKORDERSTATUSCODE, WORKORDERSTARTDATE, WORKORDERENDDATE, SCALEREJECTIFERRORRESOLUTION2, SCALEREJECTIFERRORRESOLUTION3, SCALEREJECTIFERRORRESOLUTION4, SCALEREJECTIFERRORRESOLUTION5, SCALEREJECTIFERRORRESOLUTION6, SCALEREJECTIFERRORRESOLUTION7, SCALEREJECTIFERRORRESOLUTION8, SCALEREJECTIFERRORRESOLUTION9, SCALEREJECTIFERRORRESOLUTION10}
            rowCALPROCEDURERow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCALPROCEDURERow)
            Return rowCALPROCEDURERow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByCODE(ByVal CODE As Integer) As CALPROCEDURERow
            Return CType(Me.Rows.Find(New Object() {CODE}),CALPROCEDURERow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As CALPROCEDUREDataTable = CType(MyBase.Clone,CALPROCEDUREDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New CALPROCEDUREDataTable()
        End Function
        
    End Class
    
End Class
