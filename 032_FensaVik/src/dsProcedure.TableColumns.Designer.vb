Partial Public Class dsProcedure
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CALPROCEDUREDataTable
        Inherits Global.System.Data.TypedTableBase(Of CALPROCEDURERow)
        
        Private columnCODE As Global.System.Data.DataColumn
        
        Private columnFUNCCODE As Global.System.Data.DataColumn
        
        Private columnNAME As Global.System.Data.DataColumn
        
        Private columnISACTIVE As Global.System.Data.DataColumn
        
        Private columnCLASSIFICATION As Global.System.Data.DataColumn
        
        Private columnQUALITY As Global.System.Data.DataColumn
        
        Private columnENVIRONMENT As Global.System.Data.DataColumn
        
        Private columnACCURATIO As Global.System.Data.DataColumn
        
        Private columnDRIFTMARG As Global.System.Data.DataColumn
        
        Private columnDUEDATEMODECODE As Global.System.Data.DataColumn
        
        Private columnSTARTDATEMODECODE As Global.System.Data.DataColumn
        
        Private columnINTERVALMODECODE As Global.System.Data.DataColumn
        
        Private columnCERTIFICATECODE As Global.System.Data.DataColumn
        
        Private columnEXCEPTIONREPORTCODE As Global.System.Data.DataColumn
        
        Private columnREJECTIFBASEERROR As Global.System.Data.DataColumn
        
        Private columnREJECTIFRELATIVEERROR As Global.System.Data.DataColumn
        
        Private columnADJUSTIFERROR As Global.System.Data.DataColumn
        
        Private columnDONTADJUSTIFERROR As Global.System.Data.DataColumn
        
        Private columnADJUSTTOERROR As Global.System.Data.DataColumn
        
        Private columnEXCEPTIONTRIGGERERROR As Global.System.Data.DataColumn
        
        Private columnERRORTYPECODE As Global.System.Data.DataColumn
        
        Private columnERRORRESOLUTION As Global.System.Data.DataColumn
        
        Private columnSUPERPOSMETHODCODE As Global.System.Data.DataColumn
        
        Private columnSWSETERRDIRCODE As Global.System.Data.DataColumn
        
        Private columnSWRESETERRDIRCODE As Global.System.Data.DataColumn
        
        Private columnSWRESETERRMULTIP As Global.System.Data.DataColumn
        
        Private columnINITCALDATE As Global.System.Data.DataColumn
        
        Private columnDUEDATE As Global.System.Data.DataColumn
        
        Private columnINTERVAL As Global.System.Data.DataColumn
        
        Private columnINTERVALUNITCODE As Global.System.Data.DataColumn
        
        Private columnWORKTIMENEEDED As Global.System.Data.DataColumn
        
        Private columnFIELDCAL As Global.System.Data.DataColumn
        
        Private columnACCEPTANCECODE As Global.System.Data.DataColumn
        
        Private columnADVANCEMENTCODE As Global.System.Data.DataColumn
        
        Private columnSCALABILITYCODE As Global.System.Data.DataColumn
        
        Private columnPOINTSCALECODE As Global.System.Data.DataColumn
        
        Private columnCALPOINTDELAY As Global.System.Data.DataColumn
        
        Private columnDELAYUNITCODE As Global.System.Data.DataColumn
        
        Private columnOUTPUTPOINTS As Global.System.Data.DataColumn
        
        Private columnASFOUNDCNT As Global.System.Data.DataColumn
        
        Private columnASLEFTCNT As Global.System.Data.DataColumn
        
        Private columnSWREPEATCOUNT As Global.System.Data.DataColumn
        
        Private columnSWAUTOTESTING As Global.System.Data.DataColumn
        
        Private columnSWTRAVELTIME As Global.System.Data.DataColumn
        
        Private columnSWTRAVELTIMEUNITCODE As Global.System.Data.DataColumn
        
        Private columnSWPRESCANNING As Global.System.Data.DataColumn
        
        Private columnSWPRESCANPOINTDELAY As Global.System.Data.DataColumn
        
        Private columnSWPRESCANPOINTDELAYUNITCODE As Global.System.Data.DataColumn
        
        Private columnSWSCANLOLIM As Global.System.Data.DataColumn
        
        Private columnSWSCANHILIM As Global.System.Data.DataColumn
        
        Private columnASSIGNEDTOCODE As Global.System.Data.DataColumn
        
        Private columnBEFORENOTE As Global.System.Data.DataColumn
        
        Private columnADJUSTNOTE As Global.System.Data.DataColumn
        
        Private columnAFTERNOTE As Global.System.Data.DataColumn
        
        Private columnUSER1HEADER As Global.System.Data.DataColumn
        
        Private columnUSER1COLUMN As Global.System.Data.DataColumn
        
        Private columnUSER2HEADER As Global.System.Data.DataColumn
        
        Private columnUSER2COLUMN As Global.System.Data.DataColumn
        
        Private columnUSER3HEADER As Global.System.Data.DataColumn
        
        Private columnUSER3COLUMN As Global.System.Data.DataColumn
        
        Private columnDOCUMENTLINKXML As Global.System.Data.DataColumn
        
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
        
        Private columnCALIBRATIONSTRATEGY As Global.System.Data.DataColumn
        
        Private columnLOOPSUPPLY As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR1 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR2 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR3 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR4 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR5 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERRORRESOLUTION As Global.System.Data.DataColumn
        
        Private columnSCALESERVICEERROR As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE1 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE2 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE3 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE4 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE5 As Global.System.Data.DataColumn
        
        Private columnHYSTERESISUNCERTAINTYINCLUDED As Global.System.Data.DataColumn
        
        Private columnSCAREPEATABILITYSTDDEVLIMIT As Global.System.Data.DataColumn
        
        Private columnSCAMINIMUMWEIGHTUNCERTLIMIT As Global.System.Data.DataColumn
        
        Private columnSCALEACCURACYCLASSCODE As Global.System.Data.DataColumn
        
        Private columnSCALEMASSCODE As Global.System.Data.DataColumn
        
        Private columnECCENTRICITYUNCERTAINTYCODE As Global.System.Data.DataColumn
        
        Private columnUNCERTATNOLOADPOINTCODE As Global.System.Data.DataColumn
        
        Private columnNOLOADRESOLUNCERTCODE As Global.System.Data.DataColumn
        
        Private columnSCAMINIMUMWEIGHTKVALUE As Global.System.Data.DataColumn
        
        Private columnUSEPREVIOUSCALIBRATIONPOINTS As Global.System.Data.DataColumn
        
        Private columnSWFINALRAMPDELAY As Global.System.Data.DataColumn
        
        Private columnSWFINALRAMPDELAYUNITCODE As Global.System.Data.DataColumn
        
        Private columnLOOPSUPPLYCODE As Global.System.Data.DataColumn
        
        Private columnREQUIRESTABLEOUTPUT As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR6 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR7 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR8 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR9 As Global.System.Data.DataColumn
        
        Private columnSCALEREJECTIFERROR10 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE6 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE7 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE8 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE9 As Global.System.Data.DataColumn
        
        Private columnSCALEERRORRANGE10 As Global.System.Data.DataColumn
        
        Private columnINPUTLOOPSUPPLYCODE As Global.System.Data.DataColumn
        
        Private columnREFERENCESIDECODE As Global.System.Data.DataColumn
        
        Private columnSCAMINWEIGHTUNCERTLIMITRESOL As Global.System.Data.DataColumn
        
        Private columnUSP41REPEATABILITY As Global.System.Data.DataColumn
        
        Private columnSCAREPACCURACYLIMIT As Global.System.Data.DataColumn
        
        Private columnSCAREPACCURACYLIMITRESOL As Global.System.Data.DataColumn
        
        Private columnSCASTDREPLACEMENTFACTOR As Global.System.Data.DataColumn
        
        Private columnSCASTDREPLACEMENTFACTORRESOL As Global.System.Data.DataColumn
        
        Private columnREJECTIFCALIBRATOROVERDUE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCODE = MyBase.Columns("CODE")
            Me.columnFUNCCODE = MyBase.Columns("FUNCCODE")
            Me.columnNAME = MyBase.Columns("NAME")
            Me.columnISACTIVE = MyBase.Columns("ISACTIVE")
            Me.columnCLASSIFICATION = MyBase.Columns("CLASSIFICATION")
            Me.columnQUALITY = MyBase.Columns("QUALITY")
            Me.columnENVIRONMENT = MyBase.Columns("ENVIRONMENT")
            Me.columnACCURATIO = MyBase.Columns("ACCURATIO")
            Me.columnDRIFTMARG = MyBase.Columns("DRIFTMARG")
            Me.columnDUEDATEMODECODE = MyBase.Columns("DUEDATEMODECODE")
            Me.columnSTARTDATEMODECODE = MyBase.Columns("STARTDATEMODECODE")
            Me.columnINTERVALMODECODE = MyBase.Columns("INTERVALMODECODE")
            Me.columnCERTIFICATECODE = MyBase.Columns("CERTIFICATECODE")
            Me.columnEXCEPTIONREPORTCODE = MyBase.Columns("EXCEPTIONREPORTCODE")
            Me.columnREJECTIFBASEERROR = MyBase.Columns("REJECTIFBASEERROR")
            Me.columnREJECTIFRELATIVEERROR = MyBase.Columns("REJECTIFRELATIVEERROR")
            Me.columnADJUSTIFERROR = MyBase.Columns("ADJUSTIFERROR")
            Me.columnDONTADJUSTIFERROR = MyBase.Columns("DONTADJUSTIFERROR")
            Me.columnADJUSTTOERROR = MyBase.Columns("ADJUSTTOERROR")
            Me.columnEXCEPTIONTRIGGERERROR = MyBase.Columns("EXCEPTIONTRIGGERERROR")
            Me.columnERRORTYPECODE = MyBase.Columns("ERRORTYPECODE")
            Me.columnERRORRESOLUTION = MyBase.Columns("ERRORRESOLUTION")
            Me.columnSUPERPOSMETHODCODE = MyBase.Columns("SUPERPOSMETHODCODE")
            Me.columnSWSETERRDIRCODE = MyBase.Columns("SWSETERRDIRCODE")
            Me.columnSWRESETERRDIRCODE = MyBase.Columns("SWRESETERRDIRCODE")
            Me.columnSWRESETERRMULTIP = MyBase.Columns("SWRESETERRMULTIP")
            Me.columnINITCALDATE = MyBase.Columns("INITCALDATE")
            Me.columnDUEDATE = MyBase.Columns("DUEDATE")
            Me.columnINTERVAL = MyBase.Columns("INTERVAL")
            Me.columnINTERVALUNITCODE = MyBase.Columns("INTERVALUNITCODE")
            Me.columnWORKTIMENEEDED = MyBase.Columns("WORKTIMENEEDED")
            Me.columnFIELDCAL = MyBase.Columns("FIELDCAL")
            Me.columnACCEPTANCECODE = MyBase.Columns("ACCEPTANCECODE")
            Me.columnADVANCEMENTCODE = MyBase.Columns("ADVANCEMENTCODE")
            Me.columnSCALABILITYCODE = MyBase.Columns("SCALABILITYCODE")
            Me.columnPOINTSCALECODE = MyBase.Columns("POINTSCALECODE")
            Me.columnCALPOINTDELAY = MyBase.Columns("CALPOINTDELAY")
            Me.columnDELAYUNITCODE = MyBase.Columns("DELAYUNITCODE")
            Me.columnOUTPUTPOINTS = MyBase.Columns("OUTPUTPOINTS")
            Me.columnASFOUNDCNT = MyBase.Columns("ASFOUNDCNT")
            Me.columnASLEFTCNT = MyBase.Columns("ASLEFTCNT")
            Me.columnSWREPEATCOUNT = MyBase.Columns("SWREPEATCOUNT")
            Me.columnSWAUTOTESTING = MyBase.Columns("SWAUTOTESTING")
            Me.columnSWTRAVELTIME = MyBase.Columns("SWTRAVELTIME")
            Me.columnSWTRAVELTIMEUNITCODE = MyBase.Columns("SWTRAVELTIMEUNITCODE")
            Me.columnSWPRESCANNING = MyBase.Columns("SWPRESCANNING")
            Me.columnSWPRESCANPOINTDELAY = MyBase.Columns("SWPRESCANPOINTDELAY")
            Me.columnSWPRESCANPOINTDELAYUNITCODE = MyBase.Columns("SWPRESCANPOINTDELAYUNITCODE")
            Me.columnSWSCANLOLIM = MyBase.Columns("SWSCANLOLIM")
            Me.columnSWSCANHILIM = MyBase.Columns("SWSCANHILIM")
            Me.columnASSIGNEDTOCODE = MyBase.Columns("ASSIGNEDTOCODE")
            Me.columnBEFORENOTE = MyBase.Columns("BEFORENOTE")
            Me.columnADJUSTNOTE = MyBase.Columns("ADJUSTNOTE")
            Me.columnAFTERNOTE = MyBase.Columns("AFTERNOTE")
            Me.columnUSER1HEADER = MyBase.Columns("USER1HEADER")
            Me.columnUSER1COLUMN = MyBase.Columns("USER1COLUMN")
            Me.columnUSER2HEADER = MyBase.Columns("USER2HEADER")
            Me.columnUSER2COLUMN = MyBase.Columns("USER2COLUMN")
            Me.columnUSER3HEADER = MyBase.Columns("USER3HEADER")
            Me.columnUSER3COLUMN = MyBase.Columns("USER3COLUMN")
            Me.columnDOCUMENTLINKXML = MyBase.Columns("DOCUMENTLINKXML")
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
            Me.columnCALIBRATIONSTRATEGY = MyBase.Columns("CALIBRATIONSTRATEGY")
            Me.columnLOOPSUPPLY = MyBase.Columns("LOOPSUPPLY")
            Me.columnSCALEREJECTIFERROR1 = MyBase.Columns("SCALEREJECTIFERROR1")
            Me.columnSCALEREJECTIFERROR2 = MyBase.Columns("SCALEREJECTIFERROR2")
            Me.columnSCALEREJECTIFERROR3 = MyBase.Columns("SCALEREJECTIFERROR3")
            Me.columnSCALEREJECTIFERROR4 = MyBase.Columns("SCALEREJECTIFERROR4")
            Me.columnSCALEREJECTIFERROR5 = MyBase.Columns("SCALEREJECTIFERROR5")
            Me.columnSCALEREJECTIFERRORRESOLUTION = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION")
            Me.columnSCALESERVICEERROR = MyBase.Columns("SCALESERVICEERROR")
            Me.columnSCALEERRORRANGE1 = MyBase.Columns("SCALEERRORRANGE1")
            Me.columnSCALEERRORRANGE2 = MyBase.Columns("SCALEERRORRANGE2")
            Me.columnSCALEERRORRANGE3 = MyBase.Columns("SCALEERRORRANGE3")
            Me.columnSCALEERRORRANGE4 = MyBase.Columns("SCALEERRORRANGE4")
            Me.columnSCALEERRORRANGE5 = MyBase.Columns("SCALEERRORRANGE5")
            Me.columnHYSTERESISUNCERTAINTYINCLUDED = MyBase.Columns("HYSTERESISUNCERTAINTYINCLUDED")
            Me.columnSCAREPEATABILITYSTDDEVLIMIT = MyBase.Columns("SCAREPEATABILITYSTDDEVLIMIT")
            Me.columnSCAMINIMUMWEIGHTUNCERTLIMIT = MyBase.Columns("SCAMINIMUMWEIGHTUNCERTLIMIT")
            Me.columnSCALEACCURACYCLASSCODE = MyBase.Columns("SCALEACCURACYCLASSCODE")
            Me.columnSCALEMASSCODE = MyBase.Columns("SCALEMASSCODE")
            Me.columnECCENTRICITYUNCERTAINTYCODE = MyBase.Columns("ECCENTRICITYUNCERTAINTYCODE")
            Me.columnUNCERTATNOLOADPOINTCODE = MyBase.Columns("UNCERTATNOLOADPOINTCODE")
            Me.columnNOLOADRESOLUNCERTCODE = MyBase.Columns("NOLOADRESOLUNCERTCODE")
            Me.columnSCAMINIMUMWEIGHTKVALUE = MyBase.Columns("SCAMINIMUMWEIGHTKVALUE")
            Me.columnUSEPREVIOUSCALIBRATIONPOINTS = MyBase.Columns("USEPREVIOUSCALIBRATIONPOINTS")
            Me.columnSWFINALRAMPDELAY = MyBase.Columns("SWFINALRAMPDELAY")
            Me.columnSWFINALRAMPDELAYUNITCODE = MyBase.Columns("SWFINALRAMPDELAYUNITCODE")
            Me.columnLOOPSUPPLYCODE = MyBase.Columns("LOOPSUPPLYCODE")
            Me.columnREQUIRESTABLEOUTPUT = MyBase.Columns("REQUIRESTABLEOUTPUT")
            Me.columnSCALEREJECTIFERROR6 = MyBase.Columns("SCALEREJECTIFERROR6")
            Me.columnSCALEREJECTIFERROR7 = MyBase.Columns("SCALEREJECTIFERROR7")
            Me.columnSCALEREJECTIFERROR8 = MyBase.Columns("SCALEREJECTIFERROR8")
            Me.columnSCALEREJECTIFERROR9 = MyBase.Columns("SCALEREJECTIFERROR9")
            Me.columnSCALEREJECTIFERROR10 = MyBase.Columns("SCALEREJECTIFERROR10")
            Me.columnSCALEERRORRANGE6 = MyBase.Columns("SCALEERRORRANGE6")
            Me.columnSCALEERRORRANGE7 = MyBase.Columns("SCALEERRORRANGE7")
            Me.columnSCALEERRORRANGE8 = MyBase.Columns("SCALEERRORRANGE8")
            Me.columnSCALEERRORRANGE9 = MyBase.Columns("SCALEERRORRANGE9")
            Me.columnSCALEERRORRANGE10 = MyBase.Columns("SCALEERRORRANGE10")
            Me.columnINPUTLOOPSUPPLYCODE = MyBase.Columns("INPUTLOOPSUPPLYCODE")
            Me.columnREFERENCESIDECODE = MyBase.Columns("REFERENCESIDECODE")
            Me.columnSCAMINWEIGHTUNCERTLIMITRESOL = MyBase.Columns("SCAMINWEIGHTUNCERTLIMITRESOL")
            Me.columnUSP41REPEATABILITY = MyBase.Columns("USP41REPEATABILITY")
            Me.columnSCAREPACCURACYLIMIT = MyBase.Columns("SCAREPACCURACYLIMIT")
            Me.columnSCAREPACCURACYLIMITRESOL = MyBase.Columns("SCAREPACCURACYLIMITRESOL")
            Me.columnSCASTDREPLACEMENTFACTOR = MyBase.Columns("SCASTDREPLACEMENTFACTOR")
            Me.columnSCASTDREPLACEMENTFACTORRESOL = MyBase.Columns("SCASTDREPLACEMENTFACTORRESOL")
            Me.columnREJECTIFCALIBRATOROVERDUE = MyBase.Columns("REJECTIFCALIBRATOROVERDUE")
            Me.columnCHECKLISTDESCRIPTION = MyBase.Columns("CHECKLISTDESCRIPTION")
            Me.columnREQUIRERESULTNOTE = MyBase.Columns("REQUIRERESULTNOTE")
            Me.columnWORKORDERNUMBER = MyBase.Columns("WORKORDERNUMBER")
            Me.columnWORKORDERSTATUSCODE = MyBase.Columns("WORKORDERSTATUSCODE")
            Me.columnWORKORDERSTARTDATE = MyBase.Columns("WORKORDERSTARTDATE")
            Me.columnWORKORDERENDDATE = MyBase.Columns("WORKORDERENDDATE")
            Me.columnSCALEREJECTIFERRORRESOLUTION2 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION2")
            Me.columnSCALEREJECTIFERRORRESOLUTION3 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION3")
            Me.columnSCALEREJECTIFERRORRESOLUTION4 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION4")
            Me.columnSCALEREJECTIFERRORRESOLUTION5 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION5")
            Me.columnSCALEREJECTIFERRORRESOLUTION6 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION6")
            Me.columnSCALEREJECTIFERRORRESOLUTION7 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION7")
            Me.columnSCALEREJECTIFERRORRESOLUTION8 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION8")
            Me.columnSCALEREJECTIFERRORRESOLUTION9 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION9")
            Me.columnSCALEREJECTIFERRORRESOLUTION10 = MyBase.Columns("SCALEREJECTIFERRORRESOLUTION10")
        End Sub
        
    End Class
    
End Class
