''' <summary>
''' The dataset-level members of dsProcedure that its table and row pieces call: the CALPROCEDURE
''' table itself, its row-change event and the serializable schema.
''' </summary>
<Serializable(), System.ComponentModel.DesignerCategory("code")> _
Partial Public Class dsProcedure

    ''' <summary>
    ''' Set directly by the constructor and otherwise by InitVars; the CALPROCEDURE property returns
    ''' it unchanged.
    ''' </summary>
    Private tableCALPROCEDURE As CALPROCEDUREDataTable

    ''' <summary>
    ''' This constructor assigns the field itself and adds the table without calling InitVars,
    ''' unlike the deserialization path and Clone. The table's own constructor has already run
    ''' InitClass by the time it is added.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsProcedure"
        ' The namespace is written into the XML and schema produced by WriteXml and
        ' WriteXmlSchema, and XML read back is matched against it.
        Me.Namespace = "http://www.tempuri.org/dsProcedure.xsd"
        Me.tableCALPROCEDURE = New CALPROCEDUREDataTable()
        Me.Tables.Add(Me.tableCALPROCEDURE)
    End Sub

    ''' <summary>
    ''' Restores a serialized dsProcedure. InitVars then binds the dataset field and runs the
    ''' table's own InitVars.
    ''' </summary>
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
        ' Finds the table by name. TryCast gives Nothing if the table is missing or is not a
        ' CALPROCEDUREDataTable.
        Me.tableCALPROCEDURE = TryCast(Me.Tables("CALPROCEDURE"), CALPROCEDUREDataTable)
        ' The guard avoids a NullReferenceException when no typed table was found. When one was
        ' found, it gets its own InitVars pass as well; its column accessors return stored fields
        ' rather than looking columns up by name.
        If Me.tableCALPROCEDURE IsNot Nothing Then Me.tableCALPROCEDURE.InitVars()
    End Sub

    ''' <summary>
    ''' The base Clone copies schema and constraints without rows into a new object of the same
    ''' type, and the cast depends on that. InitVars then rebinds the copy, table included, to the
    ''' copy's own objects.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As dsProcedure = CType(MyBase.Clone(), dsProcedure)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Builds the schema object used when this dataset is serialized by writing the schema into
    ''' memory and parsing it straight back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        ' Passing Nothing as the encoding makes XmlTextWriter use UTF-8.
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream positioned at its end. Without rewinding to 0, the reader
        ' would start after all the data and find no schema.
        stream.Position = 0
        ' With Nothing as the validation handler, XmlSchema.Read throws on a schema error instead
        ' of reporting it to a callback.
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Handler signature for CALPROCEDURE row events, carrying the typed arguments defined below
    ''' instead of a plain DataRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub CALPROCEDURERowChangeEventHandler(ByVal sender As Object, ByVal e As CALPROCEDURERowChangeEvent)

    ''' <summary>The row and the change made to it, as the table's row events report them.</summary>
    Public Class CALPROCEDURERowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Both values are ReadOnly and set once in the constructor, so a handler cannot change
        ''' which row or action it was given.
        ''' </summary>
        Private ReadOnly eventRow As CALPROCEDURERow
        Private ReadOnly eventAction As DataRowAction

        ''' <summary>
        ''' Stores the row and action as passed, without checking them; a Nothing row is handed on
        ''' unchanged to every handler.
        ''' </summary>
        Public Sub New(ByVal row As CALPROCEDURERow, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' After a delete, the row is in the Deleted state, and reading its fields without asking
        ''' for DataRowVersion.Original throws DeletedRowInaccessibleException.
        ''' </summary>
        Public ReadOnly Property Row() As CALPROCEDURERow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction, such as Add, Change or Delete, that raised the event.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Partial Public Class CALPROCEDUREDataTable

        ''' <summary>
        ''' TableName is set to CALPROCEDURE, the same name the dataset's InitVars searches for, so
        ''' a rename here breaks that lookup.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "CALPROCEDURE"
            ' InitClass runs inside the BeginInit and EndInit pair that DataTable implements from
            ' ISupportInitialize, so the table is marked as initializing while its schema is
            ' built.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' InitVars runs only after the base has restored the table from serialized data, so
        ''' anything it reads from Columns is already in place.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

    End Class


    Partial Public Class CALPROCEDUREDataTable

        ''' <summary>
        ''' Unlike the other datasets, this table's column accessors return stored fields instead of
        ''' a by-name lookup. Each returns whatever its field holds, and Nothing if that field was
        ''' never assigned.
        ''' </summary>
        Public ReadOnly Property CODEColumn() As DataColumn
            Get
                Return Me.columnCODE
            End Get
        End Property

        ''' <summary>
        ''' These accessors return DataColumn objects, not values. Read a value through a row with
        ''' the column as indexer, as the SetXNull methods of the row class do.
        ''' </summary>
        Public ReadOnly Property FUNCCODEColumn() As DataColumn
            Get
                Return Me.columnFUNCCODE
            End Get
        End Property

        Public ReadOnly Property NAMEColumn() As DataColumn
            Get
                Return Me.columnNAME
            End Get
        End Property

        Public ReadOnly Property ISACTIVEColumn() As DataColumn
            Get
                Return Me.columnISACTIVE
            End Get
        End Property

        Public ReadOnly Property CLASSIFICATIONColumn() As DataColumn
            Get
                Return Me.columnCLASSIFICATION
            End Get
        End Property

        Public ReadOnly Property QUALITYColumn() As DataColumn
            Get
                Return Me.columnQUALITY
            End Get
        End Property

        Public ReadOnly Property ENVIRONMENTColumn() As DataColumn
            Get
                Return Me.columnENVIRONMENT
            End Get
        End Property

        Public ReadOnly Property ACCURATIOColumn() As DataColumn
            Get
                Return Me.columnACCURATIO
            End Get
        End Property

        Public ReadOnly Property DRIFTMARGColumn() As DataColumn
            Get
                Return Me.columnDRIFTMARG
            End Get
        End Property

        ''' <summary>
        ''' DUEDATEMODECODE, STARTDATEMODECODE and INTERVALMODECODE are separate columns from
        ''' DUEDATE, INITCALDATE and INTERVAL further down, each with its own accessor.
        ''' </summary>
        Public ReadOnly Property DUEDATEMODECODEColumn() As DataColumn
            Get
                Return Me.columnDUEDATEMODECODE
            End Get
        End Property

        Public ReadOnly Property STARTDATEMODECODEColumn() As DataColumn
            Get
                Return Me.columnSTARTDATEMODECODE
            End Get
        End Property

        Public ReadOnly Property INTERVALMODECODEColumn() As DataColumn
            Get
                Return Me.columnINTERVALMODECODE
            End Get
        End Property

        Public ReadOnly Property CERTIFICATECODEColumn() As DataColumn
            Get
                Return Me.columnCERTIFICATECODE
            End Get
        End Property

        Public ReadOnly Property EXCEPTIONREPORTCODEColumn() As DataColumn
            Get
                Return Me.columnEXCEPTIONREPORTCODE
            End Get
        End Property

        ''' <summary>
        ''' REJECTIFBASEERROR, REJECTIFRELATIVEERROR, ADJUSTIFERROR, DONTADJUSTIFERROR and
        ''' ADJUSTTOERROR are five distinct columns; none is derived from another here.
        ''' </summary>
        Public ReadOnly Property REJECTIFBASEERRORColumn() As DataColumn
            Get
                Return Me.columnREJECTIFBASEERROR
            End Get
        End Property

        Public ReadOnly Property REJECTIFRELATIVEERRORColumn() As DataColumn
            Get
                Return Me.columnREJECTIFRELATIVEERROR
            End Get
        End Property

        Public ReadOnly Property ADJUSTIFERRORColumn() As DataColumn
            Get
                Return Me.columnADJUSTIFERROR
            End Get
        End Property

        Public ReadOnly Property DONTADJUSTIFERRORColumn() As DataColumn
            Get
                Return Me.columnDONTADJUSTIFERROR
            End Get
        End Property

        Public ReadOnly Property ADJUSTTOERRORColumn() As DataColumn
            Get
                Return Me.columnADJUSTTOERROR
            End Get
        End Property

        Public ReadOnly Property EXCEPTIONTRIGGERERRORColumn() As DataColumn
            Get
                Return Me.columnEXCEPTIONTRIGGERERROR
            End Get
        End Property

        Public ReadOnly Property ERRORTYPECODEColumn() As DataColumn
            Get
                Return Me.columnERRORTYPECODE
            End Get
        End Property

        Public ReadOnly Property ERRORRESOLUTIONColumn() As DataColumn
            Get
                Return Me.columnERRORRESOLUTION
            End Get
        End Property

        Public ReadOnly Property SUPERPOSMETHODCODEColumn() As DataColumn
            Get
                Return Me.columnSUPERPOSMETHODCODE
            End Get
        End Property

        Public ReadOnly Property SWSETERRDIRCODEColumn() As DataColumn
            Get
                Return Me.columnSWSETERRDIRCODE
            End Get
        End Property

        Public ReadOnly Property SWRESETERRDIRCODEColumn() As DataColumn
            Get
                Return Me.columnSWRESETERRDIRCODE
            End Get
        End Property

        ''' <summary>
        ''' SWRESETERRMULTIP follows the same pattern: a field returned without lookup or
        ''' validation.
        ''' </summary>
        Public ReadOnly Property SWRESETERRMULTIPColumn() As DataColumn
            Get
                Return Me.columnSWRESETERRMULTIP
            End Get
        End Property

        Public ReadOnly Property INITCALDATEColumn() As DataColumn
            Get
                Return Me.columnINITCALDATE
            End Get
        End Property

        Public ReadOnly Property DUEDATEColumn() As DataColumn
            Get
                Return Me.columnDUEDATE
            End Get
        End Property

        Public ReadOnly Property INTERVALColumn() As DataColumn
            Get
                Return Me.columnINTERVAL
            End Get
        End Property

        Public ReadOnly Property INTERVALUNITCODEColumn() As DataColumn
            Get
                Return Me.columnINTERVALUNITCODE
            End Get
        End Property

        Public ReadOnly Property WORKTIMENEEDEDColumn() As DataColumn
            Get
                Return Me.columnWORKTIMENEEDED
            End Get
        End Property

        Public ReadOnly Property FIELDCALColumn() As DataColumn
            Get
                Return Me.columnFIELDCAL
            End Get
        End Property

        Public ReadOnly Property ACCEPTANCECODEColumn() As DataColumn
            Get
                Return Me.columnACCEPTANCECODE
            End Get
        End Property

        Public ReadOnly Property ADVANCEMENTCODEColumn() As DataColumn
            Get
                Return Me.columnADVANCEMENTCODE
            End Get
        End Property

        Public ReadOnly Property SCALABILITYCODEColumn() As DataColumn
            Get
                Return Me.columnSCALABILITYCODE
            End Get
        End Property

        Public ReadOnly Property POINTSCALECODEColumn() As DataColumn
            Get
                Return Me.columnPOINTSCALECODE
            End Get
        End Property

        Public ReadOnly Property CALPOINTDELAYColumn() As DataColumn
            Get
                Return Me.columnCALPOINTDELAY
            End Get
        End Property

        Public ReadOnly Property DELAYUNITCODEColumn() As DataColumn
            Get
                Return Me.columnDELAYUNITCODE
            End Get
        End Property

        ''' <summary>
        ''' OUTPUTPOINTS, ASFOUNDCNT and ASLEFTCNT are exposed only as columns; nothing in this
        ''' table ties their values to one another.
        ''' </summary>
        Public ReadOnly Property OUTPUTPOINTSColumn() As DataColumn
            Get
                Return Me.columnOUTPUTPOINTS
            End Get
        End Property

        Public ReadOnly Property ASFOUNDCNTColumn() As DataColumn
            Get
                Return Me.columnASFOUNDCNT
            End Get
        End Property

        Public ReadOnly Property ASLEFTCNTColumn() As DataColumn
            Get
                Return Me.columnASLEFTCNT
            End Get
        End Property

        Public ReadOnly Property SWREPEATCOUNTColumn() As DataColumn
            Get
                Return Me.columnSWREPEATCOUNT
            End Get
        End Property

        Public ReadOnly Property SWAUTOTESTINGColumn() As DataColumn
            Get
                Return Me.columnSWAUTOTESTING
            End Get
        End Property

        Public ReadOnly Property SWTRAVELTIMEColumn() As DataColumn
            Get
                Return Me.columnSWTRAVELTIME
            End Get
        End Property

        Public ReadOnly Property SWTRAVELTIMEUNITCODEColumn() As DataColumn
            Get
                Return Me.columnSWTRAVELTIMEUNITCODE
            End Get
        End Property

        Public ReadOnly Property SWPRESCANNINGColumn() As DataColumn
            Get
                Return Me.columnSWPRESCANNING
            End Get
        End Property

        Public ReadOnly Property SWPRESCANPOINTDELAYColumn() As DataColumn
            Get
                Return Me.columnSWPRESCANPOINTDELAY
            End Get
        End Property

        Public ReadOnly Property SWPRESCANPOINTDELAYUNITCODEColumn() As DataColumn
            Get
                Return Me.columnSWPRESCANPOINTDELAYUNITCODE
            End Get
        End Property

        Public ReadOnly Property SWSCANLOLIMColumn() As DataColumn
            Get
                Return Me.columnSWSCANLOLIM
            End Get
        End Property

        Public ReadOnly Property SWSCANHILIMColumn() As DataColumn
            Get
                Return Me.columnSWSCANHILIM
            End Get
        End Property

        Public ReadOnly Property ASSIGNEDTOCODEColumn() As DataColumn
            Get
                Return Me.columnASSIGNEDTOCODE
            End Get
        End Property

        Public ReadOnly Property BEFORENOTEColumn() As DataColumn
            Get
                Return Me.columnBEFORENOTE
            End Get
        End Property

        Public ReadOnly Property ADJUSTNOTEColumn() As DataColumn
            Get
                Return Me.columnADJUSTNOTE
            End Get
        End Property

        Public ReadOnly Property AFTERNOTEColumn() As DataColumn
            Get
                Return Me.columnAFTERNOTE
            End Get
        End Property

        ''' <summary>
        ''' USER1HEADER to USER3HEADER and USER1COLUMN to USER3COLUMN form three pairs, each member
        ''' reached through its own accessor.
        ''' </summary>
        Public ReadOnly Property USER1HEADERColumn() As DataColumn
            Get
                Return Me.columnUSER1HEADER
            End Get
        End Property

        Public ReadOnly Property USER1COLUMNColumn() As DataColumn
            Get
                Return Me.columnUSER1COLUMN
            End Get
        End Property

        Public ReadOnly Property USER2HEADERColumn() As DataColumn
            Get
                Return Me.columnUSER2HEADER
            End Get
        End Property

        Public ReadOnly Property USER2COLUMNColumn() As DataColumn
            Get
                Return Me.columnUSER2COLUMN
            End Get
        End Property

        Public ReadOnly Property USER3HEADERColumn() As DataColumn
            Get
                Return Me.columnUSER3HEADER
            End Get
        End Property

        Public ReadOnly Property USER3COLUMNColumn() As DataColumn
            Get
                Return Me.columnUSER3COLUMN
            End Get
        End Property

        Public ReadOnly Property DOCUMENTLINKXMLColumn() As DataColumn
            Get
                Return Me.columnDOCUMENTLINKXML
            End Get
        End Property

        ''' <summary>
        ''' UFTEXT1 to UFTEXT5 and UFBOOLEAN1 to UFBOOLEAN5 have no indexed accessor, so code that
        ''' walks them must name each property.
        ''' </summary>
        Public ReadOnly Property UFTEXT1Column() As DataColumn
            Get
                Return Me.columnUFTEXT1
            End Get
        End Property

        Public ReadOnly Property UFTEXT2Column() As DataColumn
            Get
                Return Me.columnUFTEXT2
            End Get
        End Property

        Public ReadOnly Property UFTEXT3Column() As DataColumn
            Get
                Return Me.columnUFTEXT3
            End Get
        End Property

        Public ReadOnly Property UFTEXT4Column() As DataColumn
            Get
                Return Me.columnUFTEXT4
            End Get
        End Property

        Public ReadOnly Property UFTEXT5Column() As DataColumn
            Get
                Return Me.columnUFTEXT5
            End Get
        End Property

        Public ReadOnly Property UFBOOLEAN1Column() As DataColumn
            Get
                Return Me.columnUFBOOLEAN1
            End Get
        End Property

        Public ReadOnly Property UFBOOLEAN2Column() As DataColumn
            Get
                Return Me.columnUFBOOLEAN2
            End Get
        End Property

        Public ReadOnly Property UFBOOLEAN3Column() As DataColumn
            Get
                Return Me.columnUFBOOLEAN3
            End Get
        End Property

        Public ReadOnly Property UFBOOLEAN4Column() As DataColumn
            Get
                Return Me.columnUFBOOLEAN4
            End Get
        End Property

        Public ReadOnly Property UFBOOLEAN5Column() As DataColumn
            Get
                Return Me.columnUFBOOLEAN5
            End Get
        End Property

        Public ReadOnly Property CALIBRATIONSTRATEGYColumn() As DataColumn
            Get
                Return Me.columnCALIBRATIONSTRATEGY
            End Get
        End Property

        ''' <summary>
        ''' LOOPSUPPLY and LOOPSUPPLYCODE are two different columns, as is INPUTLOOPSUPPLYCODE
        ''' further down, so picking the wrong accessor silently reads another field.
        ''' </summary>
        Public ReadOnly Property LOOPSUPPLYColumn() As DataColumn
            Get
                Return Me.columnLOOPSUPPLY
            End Get
        End Property

        ''' <summary>
        ''' The numbered SCALEREJECTIFERROR and SCALEERRORRANGE columns are split: 1 to 5 are here,
        ''' and 6 to 10 come later in the class. A loop over them must list all ten names.
        ''' </summary>
        Public ReadOnly Property SCALEREJECTIFERROR1Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR1
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR2Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR2
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR3Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR3
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR4Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR4
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR5Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR5
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERRORRESOLUTIONColumn() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERRORRESOLUTION
            End Get
        End Property

        Public ReadOnly Property SCALESERVICEERRORColumn() As DataColumn
            Get
                Return Me.columnSCALESERVICEERROR
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE1Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE1
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE2Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE2
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE3Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE3
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE4Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE4
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE5Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE5
            End Get
        End Property

        Public ReadOnly Property HYSTERESISUNCERTAINTYINCLUDEDColumn() As DataColumn
            Get
                Return Me.columnHYSTERESISUNCERTAINTYINCLUDED
            End Get
        End Property

        ''' <summary>
        ''' SCAMINIMUMWEIGHTUNCERTLIMIT here and SCAMINWEIGHTUNCERTLIMITRESOL later are separate
        ''' columns with similar names, so check which one a change needs.
        ''' </summary>
        Public ReadOnly Property SCAREPEATABILITYSTDDEVLIMITColumn() As DataColumn
            Get
                Return Me.columnSCAREPEATABILITYSTDDEVLIMIT
            End Get
        End Property

        Public ReadOnly Property SCAMINIMUMWEIGHTUNCERTLIMITColumn() As DataColumn
            Get
                Return Me.columnSCAMINIMUMWEIGHTUNCERTLIMIT
            End Get
        End Property

        Public ReadOnly Property SCALEACCURACYCLASSCODEColumn() As DataColumn
            Get
                Return Me.columnSCALEACCURACYCLASSCODE
            End Get
        End Property

        Public ReadOnly Property SCALEMASSCODEColumn() As DataColumn
            Get
                Return Me.columnSCALEMASSCODE
            End Get
        End Property

        Public ReadOnly Property ECCENTRICITYUNCERTAINTYCODEColumn() As DataColumn
            Get
                Return Me.columnECCENTRICITYUNCERTAINTYCODE
            End Get
        End Property

        Public ReadOnly Property UNCERTATNOLOADPOINTCODEColumn() As DataColumn
            Get
                Return Me.columnUNCERTATNOLOADPOINTCODE
            End Get
        End Property

        Public ReadOnly Property NOLOADRESOLUNCERTCODEColumn() As DataColumn
            Get
                Return Me.columnNOLOADRESOLUNCERTCODE
            End Get
        End Property

        Public ReadOnly Property SCAMINIMUMWEIGHTKVALUEColumn() As DataColumn
            Get
                Return Me.columnSCAMINIMUMWEIGHTKVALUE
            End Get
        End Property

        Public ReadOnly Property USEPREVIOUSCALIBRATIONPOINTSColumn() As DataColumn
            Get
                Return Me.columnUSEPREVIOUSCALIBRATIONPOINTS
            End Get
        End Property

        Public ReadOnly Property SWFINALRAMPDELAYColumn() As DataColumn
            Get
                Return Me.columnSWFINALRAMPDELAY
            End Get
        End Property

        Public ReadOnly Property SWFINALRAMPDELAYUNITCODEColumn() As DataColumn
            Get
                Return Me.columnSWFINALRAMPDELAYUNITCODE
            End Get
        End Property

        Public ReadOnly Property LOOPSUPPLYCODEColumn() As DataColumn
            Get
                Return Me.columnLOOPSUPPLYCODE
            End Get
        End Property

        Public ReadOnly Property REQUIRESTABLEOUTPUTColumn() As DataColumn
            Get
                Return Me.columnREQUIRESTABLEOUTPUT
            End Get
        End Property

        ''' <summary>
        ''' Second block of the numbered SCALEREJECTIFERROR columns, continuing the 1 to 5 declared
        ''' earlier.
        ''' </summary>
        Public ReadOnly Property SCALEREJECTIFERROR6Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR6
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR7Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR7
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR8Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR8
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR9Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR9
            End Get
        End Property

        Public ReadOnly Property SCALEREJECTIFERROR10Column() As DataColumn
            Get
                Return Me.columnSCALEREJECTIFERROR10
            End Get
        End Property

        ''' <summary>
        ''' Second block of the numbered SCALEERRORRANGE columns, pairing by number with
        ''' SCALEREJECTIFERROR6 to 10 only by name.
        ''' </summary>
        Public ReadOnly Property SCALEERRORRANGE6Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE6
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE7Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE7
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE8Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE8
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE9Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE9
            End Get
        End Property

        Public ReadOnly Property SCALEERRORRANGE10Column() As DataColumn
            Get
                Return Me.columnSCALEERRORRANGE10
            End Get
        End Property

        Public ReadOnly Property INPUTLOOPSUPPLYCODEColumn() As DataColumn
            Get
                Return Me.columnINPUTLOOPSUPPLYCODE
            End Get
        End Property

        Public ReadOnly Property REFERENCESIDECODEColumn() As DataColumn
            Get
                Return Me.columnREFERENCESIDECODE
            End Get
        End Property

        Public ReadOnly Property SCAMINWEIGHTUNCERTLIMITRESOLColumn() As DataColumn
            Get
                Return Me.columnSCAMINWEIGHTUNCERTLIMITRESOL
            End Get
        End Property

        Public ReadOnly Property USP41REPEATABILITYColumn() As DataColumn
            Get
                Return Me.columnUSP41REPEATABILITY
            End Get
        End Property

        ''' <summary>
        ''' SCAREPACCURACYLIMIT and SCASTDREPLACEMENTFACTOR each have a matching ...RESOL column
        ''' with its own accessor.
        ''' </summary>
        Public ReadOnly Property SCAREPACCURACYLIMITColumn() As DataColumn
            Get
                Return Me.columnSCAREPACCURACYLIMIT
            End Get
        End Property

        Public ReadOnly Property SCAREPACCURACYLIMITRESOLColumn() As DataColumn
            Get
                Return Me.columnSCAREPACCURACYLIMITRESOL
            End Get
        End Property

        Public ReadOnly Property SCASTDREPLACEMENTFACTORColumn() As DataColumn
            Get
                Return Me.columnSCASTDREPLACEMENTFACTOR
            End Get
        End Property

        Public ReadOnly Property SCASTDREPLACEMENTFACTORRESOLColumn() As DataColumn
            Get
                Return Me.columnSCASTDREPLACEMENTFACTORRESOL
            End Get
        End Property

        ''' <summary>
        ''' The last accessor; a column added to the table needs both a field and an accessor like
        ''' this one.
        ''' </summary>
        Public ReadOnly Property REJECTIFCALIBRATOROVERDUEColumn() As DataColumn
            Get
                Return Me.columnREJECTIFCALIBRATOROVERDUE
            End Get
        End Property

    End Class

    Partial Public Class CALPROCEDURERow

        ''' <summary>
        ''' Me.tableCALPROCEDURE here belongs to the row, not to the dataset, since a nested class
        ''' cannot reach the outer instance's fields. Writing DBNull marks the field null, and on a
        ''' row in the table it moves an Unchanged row to Modified.
        ''' </summary>
        Public Sub SetREFERENCESIDECODENull()
            Me(Me.tableCALPROCEDURE.REFERENCESIDECODEColumn) = Convert.DBNull
        End Sub

        Public Sub SetERRORTYPECODENull()
            ' Addresses the column by object rather than by name. If the column's AllowDBNull is
            ' False, this assignment throws NoNullAllowedException.
            Me(Me.tableCALPROCEDURE.ERRORTYPECODEColumn) = Convert.DBNull
        End Sub

        Public Sub SetERRORRESOLUTIONNull()
            ' Same pattern for ERRORRESOLUTION, going through the row's own table reference.
            Me(Me.tableCALPROCEDURE.ERRORRESOLUTIONColumn) = Convert.DBNull
        End Sub

        Public Sub SetSUPERPOSMETHODCODENull()
            ' Same pattern for SUPERPOSMETHODCODE; the change stays pending until AcceptChanges or
            ' RejectChanges on the row or table.
            Me(Me.tableCALPROCEDURE.SUPERPOSMETHODCODEColumn) = Convert.DBNull
        End Sub

    End Class

End Class
