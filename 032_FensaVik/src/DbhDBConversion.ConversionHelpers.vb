' Holds the helper steps that a database conversion runs inside one OleDb connection and
' transaction, all passed in by the caller. They insert checklist items, document parents and
' model rows, and rename two standard ranges. They also copy loop-supply values into code columns,
' turn XML document links into rows of the DOCUMENTS table, and clear or delete non-numeric
' values. The SQL is sent through the ExecuteConversionSentence family. Where a method both reads
' and writes, it collects all rows first and closes the reader before sending any statement on the
' same transaction.
Imports System.Xml

Imports ValtaRa.Constants

Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region "Private Methods"
    Private Function GetTruncatedActionText(ByVal sActionReference As String,
        ByVal sActionText As String) As String

        ' The text comes from uiText.GetUniversalText, with the reference and the given action
        ' text passed in.
        Dim saTemp As String = uiText.GetUniversalText(sActionReference, sActionText)
        ' Math.Min keeps Substring inside the string: an 80-character text is cut to its first 64
        ' characters, and a 10-character text is returned whole.
        GetTruncatedActionText = saTemp.Substring(0, Math.Min(saTemp.Length, 64))
    End Function

    ''' <summary>
    ''' Writes one CHECKLISTITEM row per check, in list order, under one checklist group; an empty
    ''' list inserts nothing.
    ''' </summary>
    Private Sub InsertChecksToDb(ByVal code As Integer, ByVal groupCode As Integer, _
        ByVal checks As List(Of CheckItem),
        ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Dim itemIndex As Integer = 0
        For Each check As CheckItem In checks
            ' Code, group code and index are put into the SQL text, while Id and Description are
            ' bound to the two ? placeholders by position, so the parameter order must stay Id
            ' then Description.
            ExecuteConversionSentenceWith2Parameters("INSERT INTO CHECKLISTITEM " & _
                "(CODE, CHECKLISTGROUPCODE, ITEMINDEX, ID, DESCRIPTION) " &
                "VALUES (" & code.ToString & ", " & groupCode & ", " & itemIndex.ToString & ", " & _
                "?, ?)", "IDPARAM", check.Id, "DESCRIPTIONPARAMATER", check.Description, _
                connection, transaction)

            ' Codes count down while indexes count up: a starting code of 100 with three checks
            ' gives (100,0), (99,1) and (98,2).
            code -= 1
            itemIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Renames the two sourced standard ranges whose DIOMCODE is -2 for one module model and
    ''' calibrator pair, telling them apart by RANGE0 being 0.03 or 1.8.
    ''' </summary>
    Private Sub ConvertMC2MC4ModuleRangeNames(ByVal mModCode As Integer, ByVal cModCode As Integer, _
        ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Try
            Dim sbNewText As New System.Text.StringBuilder
            Dim strSourced As String = "sourced"
            ' The word "sourced" is swapped for the text that GetUniversalText returns before it
            ' is put into both range names.
            strSourced = uiText.GetUniversalText("DBconv_spec_sourced", strSourced)

            ' The builder is emptied before each statement so the second UPDATE does not carry the
            ' first one's text.
            sbNewText.Length = 0
            With sbNewText
                .Append("UPDATE STDRANGE ")
                .Append("SET RANGENAME = 'cpm/0.03-600000/" & strSourced & "' ")
                .Append(" WHERE (MODULEMODELCODE = ? AND CALIBRATORMODELCODE = ? AND DIOMCODE = -2 AND RANGE0 = 0.03)")
            End With
            ' Both model codes are bound as strings to the two ? placeholders, module model first
            ' and then calibrator model.
            ExecuteConversionSentenceWith2Parameters(sbNewText.ToString, "MODMODEL", mModCode.ToString, _
                "CALMODEL", cModCode.ToString, connection, transaction)

            sbNewText.Length = 0
            With sbNewText
                .Append("UPDATE STDRANGE ")
                .Append("SET RANGENAME = 'cph/1.8-36000000/" & strSourced & "' ")
                .Append(" WHERE (MODULEMODELCODE = ? AND CALIBRATORMODELCODE = ? AND DIOMCODE = -2 AND RANGE0 = 1.8)")
            End With
            ' If the first update throws, control goes to the Catch and this second update never
            ' runs; the exception is not passed to the caller.
            ExecuteConversionSentenceWith2Parameters(sbNewText.ToString, "MODMODEL", mModCode.ToString, _
                "CALMODEL", cModCode.ToString, connection, transaction)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Copies LOOPSUPPLY into LOOPSUPPLYCODE row by row, first in CALPROCEDURE, keyed by CODE, and
    ''' then in CALPROCEDUREHISTORY, keyed by EVENTCODE.
    ''' </summary>
    Private Sub ConvertBooleanLoopsupplyToLoopsupplycode(ByVal connection As OleDb.OleDbConnection, _
        ByVal transaction As OleDb.OleDbTransaction)
        Dim cmdCommand As IDbCommand = Nothing
        Dim sbSql As New System.Text.StringBuilder
        Dim rtReader As IDataReader = Nothing
        Dim colProcs As New ArrayList
        Dim prcData As ProcLoopSupply

        'CALPROCEDURE
        sbSql.Length = 0
        sbSql.Append("SELECT CODE, LOOPSUPPLY FROM CALPROCEDURE")
        cmdCommand = New OleDb.OleDbCommand(sbSql.ToString, connection, transaction)
        ' All rows are read into colProcs before any UPDATE runs, so the reader is closed before
        ' further commands go out on the same connection and transaction.
        rtReader = cmdCommand.ExecuteReader(CommandBehavior.SingleResult)
        Do While rtReader.Read
            prcData.ProcCode = CType(rtReader("CODE"), Integer)
            If rtReader("LOOPSUPPLY") Is DBNull.Value Then
                ' A NULL LOOPSUPPLY becomes 0, so each row gets a numeric LOOPSUPPLYCODE.
                prcData.LoopSupply = 0
            Else
                prcData.LoopSupply = CType(rtReader("LOOPSUPPLY"), Integer)
            End If
            colProcs.Add(prcData)
        Loop
        rtReader.Close()
        cmdCommand.Dispose()
        For Each oTempData As Object In colProcs
            prcData = CType(oTempData, ProcLoopSupply)
            sbSql.Length = 0
            sbSql.Append("UPDATE CALPROCEDURE SET LOOPSUPPLYCODE = ")
            sbSql.Append(prcData.LoopSupply)
            sbSql.Append(" WHERE (CODE = ")
            sbSql.Append(prcData.ProcCode)
            sbSql.Append(")")
            ExecuteConversionSentence(sbSql.ToString, connection, transaction)
        Next

        'CALPROCEDUREHISTORY
        colProcs = New ArrayList
        sbSql.Length = 0
        sbSql.Append("SELECT EVENTCODE, LOOPSUPPLY FROM CALPROCEDUREHISTORY")
        cmdCommand = New OleDb.OleDbCommand(sbSql.ToString, connection, transaction)
        rtReader = cmdCommand.ExecuteReader(CommandBehavior.SingleResult)
        Do While rtReader.Read
            prcData.ProcCode = CType(rtReader("EVENTCODE"), Integer)
            If rtReader("LOOPSUPPLY") Is DBNull.Value Then
                prcData.LoopSupply = 0
            Else
                prcData.LoopSupply = CType(rtReader("LOOPSUPPLY"), Integer)
            End If
            colProcs.Add(prcData)
        Loop
        rtReader.Close()
        cmdCommand.Dispose()
        For Each oTempData As Object In colProcs
            prcData = CType(oTempData, ProcLoopSupply)
            sbSql.Length = 0
            sbSql.Append("UPDATE CALPROCEDUREHISTORY SET LOOPSUPPLYCODE = ")
            sbSql.Append(prcData.LoopSupply)
            sbSql.Append(" WHERE (EVENTCODE = ")
            sbSql.Append(prcData.ProcCode)
            sbSql.Append(")")
            ExecuteConversionSentence(sbSql.ToString, connection, transaction)
        Next
    End Sub

    ''' <summary>
    ''' Adds one DOCUMENTPARENTTABLE row with the given code, marked as not removed.
    ''' </summary>
    Private Sub InsertDocumentParent(ByVal lCode As Integer, ByVal sName As String, _
        ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        With sbSql
            .Append("INSERT INTO DOCUMENTPARENTTABLE ")
            .Append("(CODE, VALUE, REMOVED) VALUES (")
            .Append(lCode.ToString)
            .Append(", ?, 0)")
        End With
        ' A Nothing name is bound as an empty string, so the VALUE parameter always has a string.
        ExecuteConversionSentenceWithParameter(sbSql.ToString, "VALUEPARAM", If(sName, String.Empty), _
            connection, transaction)
    End Sub

    ''' <summary>
    ''' Turns the DOCUMENTLINKXML text of each row in sTable into DOCUMENTS rows. Each one is tied
    ''' to that row's sCodeField value and to the given parent type.
    ''' </summary>
    Private Sub ConvertDocumentLinkXMLToDocumentsTable(ByVal sTable As String, _
        ByVal sCodeField As String, ByVal nParentType As ParentTypes, _
        ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Dim cmdData As IDbCommand = Nothing
        Dim sbSql As New System.Text.StringBuilder
        Dim drData As IDataReader = Nothing
        Dim colParents As New ArrayList
        Dim linksData As XMLDocLink
        Dim lTempCode As Integer = 0

        sbSql.Length = 0
        With sbSql
            .Append("SELECT ")
            .Append(sCodeField)
            .Append(", DOCUMENTLINKXML FROM ")
            .Append(sTable)
            ' Oracle stores an empty string as NULL, so there the IS NULL test alone drops empty
            ' values; other databases also need the <> '' test.
            If ValleRo.Helpers.IsOracle Then
                .Append(" WHERE (NOT (DOCUMENTLINKXML IS NULL ))")
            Else
                .Append(" WHERE (NOT (DOCUMENTLINKXML IS NULL ) AND DOCUMENTLINKXML <> '')")
            End If
        End With
        cmdData = New OleDb.OleDbCommand(sbSql.ToString, connection, transaction)
        drData = cmdData.ExecuteReader(CommandBehavior.SingleResult)
        Do While drData.Read
            ' The loop checks for NULL and for zero length again, so only rows with some XML text
            ' are collected.
            If Not (drData("DOCUMENTLINKXML") Is DBNull.Value) Then
                If CType(drData("DOCUMENTLINKXML"), String).Length > 0 Then
                    linksData.Code = CType(drData(sCodeField), Integer)
                    linksData.XMLPATH = CType(drData("DOCUMENTLINKXML"), String)
                    colParents.Add(linksData)
                End If
            End If
        Loop
        drData.Close()
        cmdData.Dispose()

        If colParents.Count > 0 Then
            For Each oTemp As Object In colParents
                linksData = CType(oTemp, XMLDocLink)
                If linksData.XMLPATH IsNot Nothing Then
                    If linksData.XMLPATH.Trim.Length > 0 Then
                        Dim xtrXMLPaths As XmlTextReader
                        xtrXMLPaths = New XmlTextReader(New IO.StringReader(linksData.XMLPATH))
                        ' With the resolver set to Nothing, the reader does not fetch external
                        ' resources named in the stored XML.
                        xtrXMLPaths.XmlResolver = Nothing
                        Dim colTemp As New ArrayList
                        Try
                            Do While xtrXMLPaths.Read
                                If xtrXMLPaths.NodeType = XmlNodeType.Element Then
                                    ' Each Document element becomes one link: its Path attribute
                                    ' is the name, and its text, read by ReadString, is the
                                    ' description.
                                    If xtrXMLPaths.Name = "Document" Then
                                        Dim newLink As New ValleRo.RenleRo.DocumentLink("", 0)
                                        newLink.ParentType = nParentType
                                        newLink.ParentCode = linksData.Code
                                        newLink.Name = xtrXMLPaths.GetAttribute("Path")
                                        newLink.Description = xtrXMLPaths.ReadString
                                        colTemp.Add(newLink)
                                    End If
                                End If
                            Loop
                        Catch ex As Exception
                        Finally
                            ' A parse error stops reading this row's XML but is not passed on, and
                            ' the links found before the error are still inserted below.
                            xtrXMLPaths.Close()
                        End Try
                        If colTemp.Count > 0 Then
                            For Each oLink As ValleRo.RenleRo.DocumentLink In colTemp
                                sbSql.Length = 0
                                With sbSql
                                    .Append("INSERT INTO DOCUMENTS ")
                                    .Append("(PARENTCODE, PARENTTYPECODE, DESCRIPTION, NAME, ")
                                    .Append("SENDTOCALIBRATOR, FILESTOREDINDATABASE) ")
                                    .Append("VALUES(")
                                    .Append(oLink.ParentCode.ToString)
                                    .Append(",")
                                    .Append(oLink.ParentType.ToString)
                                    .Append(",?,?,0,0)")
                                End With
                                ' Description is bound before name because the OleDb placeholders
                                ' are matched by position to DESCRIPTION and then NAME.
                                ExecuteConversionSentenceWith2Parameters(sbSql.ToString, _
                                    "docLinkDescPARAM", oLink.Description, _
                                    "docLinkNamePARAM", oLink.Name, _
                                    connection, transaction)

                            Next
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets DOCUMENTLINKXML to NULL on every row of sTable. Running it before
    ''' ConvertDocumentLinkXMLToDocumentsTable on the same table would leave that method nothing to
    ''' read.
    ''' </summary>
    Private Sub ClearDocumentLinkXMLField(ByVal sTable As String, _
        ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        With sbSql
            .Append("UPDATE ")
            .Append(sTable)
            .Append(" SET DOCUMENTLINKXML = NULL")
        End With
        ExecuteConversionSentence(sbSql.ToString, connection, transaction)
    End Sub

    Private Sub InfiniteValueCorrection(ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)
        ' ISNUMERIC is a SQL Server function, so the whole clean-up is skipped on Oracle.
        If Not ValleRo.Helpers.IsOracle Then
            Dim lLoop As Integer = 0
            ' Each pass runs every statement from the start, and an exception begins a new pass.
            ' lLoop runs from 0 to 16, giving at most 17 passes, and the first pass with no error
            ' leaves through Exit Do. Statements already applied match no rows, so running them
            ' again changes nothing.
            Do
                Try
                    ' The UPDATEs set non-numeric range, setpoint and scan-limit values to NULL
                    ' and keep their rows.
                    ExecuteConversionSentence("UPDATE ENTITY SET RANGE0 = NULL " & _
                        "WHERE ISNUMERIC(RANGE0)=0 AND RANGE0 IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE ENTITY SET RANGE100 = NULL " & _
                        "WHERE ISNUMERIC(RANGE100)=0 AND RANGE100 IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE ENTITYHISTORY SET RANGE0 = NULL " & _
                        "WHERE ISNUMERIC(RANGE0)=0 AND RANGE0 IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE ENTITYHISTORY SET RANGE100 = NULL " & _
                        "WHERE ISNUMERIC(RANGE100)=0 AND RANGE100 IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE FUNC SET SWSETPOINT = NULL " & _
                        "WHERE ISNUMERIC(SWSETPOINT)=0 AND SWSETPOINT IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE FUNC SET SWRESETPOINT = NULL " & _
                        "WHERE ISNUMERIC(SWRESETPOINT)=0 AND SWRESETPOINT IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE FUNC SET SWDEADBAND = NULL " & _
                        "WHERE ISNUMERIC(SWDEADBAND)=0 AND SWDEADBAND IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE FUNCHISTORY SET SWSETPOINT = NULL " & _
                        "WHERE ISNUMERIC(SWSETPOINT)=0 AND SWSETPOINT IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE FUNCHISTORY SET SWRESETPOINT = NULL " & _
                        "WHERE ISNUMERIC(SWRESETPOINT)=0 AND SWRESETPOINT IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE FUNCHISTORY SET SWDEADBAND = NULL " & _
                        "WHERE ISNUMERIC(SWDEADBAND)=0 AND SWDEADBAND IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SWSCANLOLIM = NULL " & _
                        "WHERE ISNUMERIC(SWSCANLOLIM)=0 AND SWSCANLOLIM IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SWSCANHILIM = NULL " & _
                        "WHERE ISNUMERIC(SWSCANHILIM)=0 AND SWSCANHILIM IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE CALPROCEDURE SET SWSCANLOLIM = NULL " & _
                        "WHERE ISNUMERIC(SWSCANLOLIM)=0 AND SWSCANLOLIM IS NOT NULL", connection, transaction)

                    ExecuteConversionSentence("UPDATE CALPROCEDURE SET SWSCANHILIM = NULL " & _
                        "WHERE ISNUMERIC(SWSCANHILIM)=0 AND SWSCANHILIM IS NOT NULL", connection, transaction)

                    ' The DELETE statements remove whole point and result rows whose value is not
                    ' numeric. They have no IS NOT NULL test, and ISNUMERIC treats NULL as not
                    ' numeric, so rows with a NULL value are deleted too.
                    ExecuteConversionSentence("DELETE FROM CALPOINT " & _
                        "WHERE ISNUMERIC(POINTVALUE)=0", connection, transaction)

                    ExecuteConversionSentence("DELETE FROM CALPOINTHISTORY " & _
                        "WHERE ISNUMERIC(POINTVALUE)=0", connection, transaction)

                    ExecuteConversionSentence("DELETE FROM REGULARAVERAGERESULT " & _
                        "WHERE ISNUMERIC(OUTPUT)=0", connection, transaction)

                    Exit Do
                Catch ex As Exception
                End Try

                lLoop += 1
            Loop While lLoop <= 16
        End If
    End Sub

    ''' <summary>
    ''' sData must hold the rest of the VALUES list for the seven named columns, including the
    ''' closing parenthesis and one ? placeholder, which is bound to sDBText.
    ''' </summary>
    Private Sub InsertCalibratorModel(ByVal sDBText As String, ByVal sData As String, _
        ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Dim sbSql As New System.Text.StringBuilder
        Dim sInsert As String = "INSERT INTO CALMODEL(CODE,CALRID,MODEL,DESCRIPTION," & _
            "MANUFCODE,ISWEIGHTSET,REMOVED) VALUES("

        sbSql.Length = 0
        With sbSql
            .Append(sInsert)
            .Append(sData)
        End With
        ExecuteConversionSentenceWithParameter(sbSql.ToString, "VALUEPARAM", sDBText, _
            connection, transaction)
    End Sub

    ''' <summary>
    ''' Builds the same way as InsertCalibratorModel, but sData must cover the eight MODULEMODEL
    ''' columns and hold the single ? that receives sDBText.
    ''' </summary>
    Private Sub InsertModuleModel(ByVal sDBText As String, ByVal sData As String, _
        ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Dim sbSql As New System.Text.StringBuilder
        Dim sInsert As String = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME," & _
            "TYPECODE,EXTERNALMODULE,MANUFCODE,REMOVED) VALUES("

        sbSql.Length = 0
        With sbSql
            .Append(sInsert)
            .Append(sData)
        End With
        ExecuteConversionSentenceWithParameter(sbSql.ToString, "VALUEPARAM", sDBText, _
            connection, transaction)
    End Sub
#End Region
End Class
