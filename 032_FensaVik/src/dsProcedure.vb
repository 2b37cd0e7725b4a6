' Exposes each CALPROCEDURE column of a data row as a typed property that reads and writes through
' the DataRow indexer, keyed by the column objects held in tableCALPROCEDURE, which is the only
' state the properties share. A read fetches the stored value and converts it with CType. When the
' column holds DBNull, that conversion raises InvalidCastException, and the getter rethrows it as
' StrongTypingException naming the column and table. A write boxes the typed value and hands it to
' the indexer, so row state, validation and column-change events follow normal DataRow behaviour.
' Nothing is cached, so each read returns what the row holds at the moment of the call.
Partial Public Class dsProcedure
    Inherits Global.System.Data.DataSet

    Partial Public Class CALPROCEDURERow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Integer view of SWFINALRAMPDELAYUNITCODE. Reading it on a row whose column is DBNull
        ''' throws, so callers that allow an empty value must test the row for DBNull before reading
        ''' the property.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SWFINALRAMPDELAYUNITCODE() As Integer
            Get
                ' The Try covers only this return. Only InvalidCastException is caught, so any
                ' other failure escapes unchanged; for example, the indexer rejects reading a
                ' deleted row's current value.
                Try
                    ' Me(column) returns the row's default version. That is the proposed value
                    ' while an edit begun with BeginEdit is open, and the current value otherwise.
                    Return CType(Me(Me.tableCALPROCEDURE.SWFINALRAMPDELAYUNITCODEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    ' Wrapping keeps the InvalidCastException as InnerException, so callers can
                    ' catch one data-layer exception type while the conversion failure stays
                    ' visible for diagnosis.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SWFINALRAMPDELAYUNITCODE' in table 'CALPROCEDURE' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Assignment goes through the indexer, so the table's ColumnChanging and
                ' ColumnChanged events fire, and a row that was Unchanged becomes Modified.
                Me(Me.tableCALPROCEDURE.SWFINALRAMPDELAYUNITCODEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer column read like its siblings: a stored 3 comes back as 3. A missing value is
        ''' reported as StrongTypingException rather than as 0, so zero never stands in for DBNull
        ''' here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property LOOPSUPPLYCODE() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.LOOPSUPPLYCODEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LOOPSUPPLYCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Value is an Integer, so this setter can never write DBNull. Clearing the column
                ' means assigning DBNull.Value to the row indexer directly.
                Me(Me.tableCALPROCEDURE.LOOPSUPPLYCODEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as Byte rather than Boolean, so a stored 1 is returned as 1 and the caller
        ''' decides how to interpret it. The property does not check that the value is 0 or 1.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property REQUIRESTABLEOUTPUT() As Byte
            Get
                Try
                    ' If the stored value lay outside 0 to 255, CType to Byte would raise
                    ' OverflowException. That exception is not caught by this handler and would
                    ' reach the caller unwrapped.
                    Return CType(Me(Me.tableCALPROCEDURE.REQUIRESTABLEOUTPUTColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REQUIRESTABLEOUTPUT' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte)
                ' The Byte parameter limits what can be passed to 0 through 255. Under Option
                ' Strict Off, a wider argument out of that range fails at the call site before
                ' this setter runs.
                Me(Me.tableCALPROCEDURE.REQUIRESTABLEOUTPUTColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' First of five Double properties, SCALEREJECTIFERROR6 through SCALEREJECTIFERROR10, with
        ''' identical read and write logic that differs only in the column object used. A change to
        ''' this pattern should be mirrored across the whole set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERROR6() As Double
            Get
                Try
                    ' A stored Double is returned unchanged. There is no fallback such as 0.0 for
                    ' a missing value; DBNull always ends in StrongTypingException.
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR6Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR6' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                ' This setter does no range check of its own, so any Double, including NaN or a
                ' negative number, is handed to the indexer as is.
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR6Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same contract as SCALEREJECTIFERROR6, bound to the 7 column. A new row whose column has
        ''' no default value holds DBNull, so reading this before assigning it throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERROR7() As Double
            Get
                Try
                    ' CType from the boxed value to Double succeeds for any stored numeric value;
                    ' DBNull is the case that lands in the Catch below.
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR7Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR7' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR7Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Bound to SCALEREJECTIFERROR8Column. Indexing by the column object rather than by a name
        ''' string avoids a name lookup on every read and write.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERROR8() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR8Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR8' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR8Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Bound to the 9 column. Each numbered property throws independently, so a loop reading
        ''' the series stops at the first DBNull unless each read is guarded.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERROR9() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR9Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR9' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                ' Writes only the 9 column. The neighbouring numbered columns keep their values,
                ' since each setter touches exactly one column object.
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR9Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Last of the REJECTIFERROR series, following the same path as its siblings: conversion on
        ''' read, DBNull turned into StrongTypingException, plain indexer assignment on write.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERROR10() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR10Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERROR10' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERROR10Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Begins a parallel Double series, SCALEERRORRANGE6 to 10, numbered like the REJECTIFERROR
        ''' series. The two series are separate columns, so writing SCALEERRORRANGE6 leaves
        ''' SCALEREJECTIFERROR6 untouched.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEERRORRANGE6() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE6Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE6' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                ' No relation between the range and its REJECTIFERROR counterpart is checked.
                ' Storing 0.5 here beside 2.0 in SCALEREJECTIFERROR6 is accepted as is.
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE6Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Range column 7, read and written through its own column object with the same DBNull
        ''' handling as the rest of the series.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEERRORRANGE7() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE7Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE7' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE7Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Range column 8. A reader that expects a number must handle the StrongTypingException
        ''' that a DBNull here produces.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEERRORRANGE8() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE8Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE8' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE8Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Range column 9, with the same typed getter and setter pair as the other range columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEERRORRANGE9() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE9Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE9' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE9Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Range column 10, last of the series; its getter wraps only the cast failure, like every
        ''' other getter in this row class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEERRORRANGE10() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEERRORRANGE10Column), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEERRORRANGE10' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCALEERRORRANGE10Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer column separate from LOOPSUPPLYCODE. The two properties use different column
        ''' objects, so setting one never changes the other.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property INPUTLOOPSUPPLYCODE() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.INPUTLOOPSUPPLYCODEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INPUTLOOPSUPPLYCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.INPUTLOOPSUPPLYCODEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer code column. Any Integer is accepted on write, and no mapping from code to
        ''' meaning is applied here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property REFERENCESIDECODE() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.REFERENCESIDECODEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REFERENCESIDECODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.REFERENCESIDECODEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer column; DBNull on read throws rather than returning 0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCAMINWEIGHTUNCERTLIMITRESOL() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCAMINWEIGHTUNCERTLIMITRESOLColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCAMINWEIGHTUNCERTLIMITRESOL' in table 'CALPROCEDURE' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' The setter passes the value straight to the indexer; limits on the number come
                ' only from the column definition, not from this property.
                Me(Me.tableCALPROCEDURE.SCAMINWEIGHTUNCERTLIMITRESOLColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Another Byte-typed column, returned as the raw stored number. The same overflow caveat
        ''' as REQUIRESTABLEOUTPUT applies if a wider value is ever stored.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property USP41REPEATABILITY() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.USP41REPEATABILITYColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USP41REPEATABILITY' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte)
                Me(Me.tableCALPROCEDURE.USP41REPEATABILITYColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Double column whose name matches SCAREPACCURACYLIMITRESOL below. The code ties the two
        ''' together only by name; each property reads its own column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCAREPACCURACYLIMIT() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCAREPACCURACYLIMITColumn), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCAREPACCURACYLIMIT' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCAREPACCURACYLIMITColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer counterpart to the Double SCAREPACCURACYLIMIT. The two columns use different
        ''' types, so a stored 2 here comes back as the Integer 2, not as 2.0.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCAREPACCURACYLIMITRESOL() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCAREPACCURACYLIMITRESOLColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    ' The message is built by concatenating literals, producing the same text
                    ' pattern as the other getters.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCAREPACCURACYLIMITRESOL' in table 'CALPROCEDURE' is DBNull." & _
                            "", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.SCAREPACCURACYLIMITRESOLColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Double column read and written like the other Double properties; DBNull on read becomes
        ''' StrongTypingException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCASTDREPLACEMENTFACTOR() As Double
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCASTDREPLACEMENTFACTORColumn), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCASTDREPLACEMENTFACTOR' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableCALPROCEDURE.SCASTDREPLACEMENTFACTORColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer column sharing a name stem with SCASTDREPLACEMENTFACTOR; as with the
        ''' ACCURACYLIMIT pair, no logic here links the two values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCASTDREPLACEMENTFACTORRESOL() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCASTDREPLACEMENTFACTORRESOLColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCASTDREPLACEMENTFACTORRESOL' in table 'CALPROCEDURE' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.SCASTDREPLACEMENTFACTORRESOLColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Byte column returned as a raw number. Nothing restricts it to 0 or 1, so interpretation
        ''' is left to the caller.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property REJECTIFCALIBRATOROVERDUE() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.REJECTIFCALIBRATOROVERDUEColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REJECTIFCALIBRATOROVERDUE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte)
                Me(Me.tableCALPROCEDURE.REJECTIFCALIBRATOROVERDUEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String column. Any stored text is returned as is, but DBNull still throws, because VB's
        ''' CType does not turn DBNull into Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property CHECKLISTDESCRIPTION() As String
            Get
                Try
                    ' The stored text passes through untouched; no trimming or padding is applied
                    ' on read.
                    Return CType(Me(Me.tableCALPROCEDURE.CHECKLISTDESCRIPTIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHECKLISTDESCRIPTION' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCALPROCEDURE.CHECKLISTDESCRIPTIONColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Typed as Integer rather than Byte, unlike the other REQUIRE column above, so values
        ''' beyond 255 are representable here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property REQUIRERESULTNOTE() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.REQUIRERESULTNOTEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REQUIRERESULTNOTE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.REQUIRERESULTNOTEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Held as String, so values with leading zeros or letters keep their exact form; the
        ''' getter does no parsing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property WORKORDERNUMBER() As String
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.WORKORDERNUMBERColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDERNUMBER' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCALPROCEDURE.WORKORDERNUMBERColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer status code stored as a plain number. The setter accepts any Integer and checks
        ''' no transition between values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property WORKORDERSTATUSCODE() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.WORKORDERSTATUSCODEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDERSTATUSCODE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.WORKORDERSTATUSCODEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns a Date (System.DateTime). Date cannot represent DBNull, so an unset value throws
        ''' instead of returning Date.MinValue.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property WORKORDERSTARTDATE() As Date
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.WORKORDERSTARTDATEColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDERSTARTDATE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                ' The Date is stored as given; no time zone or date-part adjustment happens in
                ' this setter.
                Me(Me.tableCALPROCEDURE.WORKORDERSTARTDATEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Independent of WORKORDERSTARTDATE. Neither setter checks that the end falls on or after
        ''' the start, so a row can hold an end earlier than its start.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property WORKORDERENDDATE() As Date
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.WORKORDERENDDATEColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDERENDDATE' in table 'CALPROCEDURE' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableCALPROCEDURE.WORKORDERENDDATEColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Begins an Integer series, SCALEREJECTIFERRORRESOLUTION2 to 6, numbered from 2 while the
        ''' Double series above run from 6 to 10. Number 6 is the only index all three series share.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERRORRESOLUTION2() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION2Column), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERRORRESOLUTION2' in table 'CALPROCEDURE' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION2Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Resolution column 3, with the same Integer conversion and DBNull handling as column 2.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERRORRESOLUTION3() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION3Column), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERRORRESOLUTION3' in table 'CALPROCEDURE' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION3Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Resolution column 4. A write here changes only this column, leaving columns 3 and 5
        ''' untouched.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERRORRESOLUTION4() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION4Column), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERRORRESOLUTION4' in table 'CALPROCEDURE' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION4Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Resolution column 5, following the same pattern as the rest of the series.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERRORRESOLUTION5() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION5Column), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERRORRESOLUTION5' in table 'CALPROCEDURE' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION5Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' Resolution column 6, last property of the row class, sharing its number with
        ''' SCALEREJECTIFERROR6 and SCALEERRORRANGE6 but stored in its own Integer column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property SCALEREJECTIFERRORRESOLUTION6() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION6Column), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SCALEREJECTIFERRORRESOLUTION6' in table 'CALPROCEDURE' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Like every setter here, this one boxes the value and assigns it through the
                ' indexer, so column-change events and row state updates happen exactly as for a
                ' direct indexer write.
                Me(Me.tableCALPROCEDURE.SCALEREJECTIFERRORRESOLUTION6Column) = Value
            End Set
        End Property

    End Class

End Class
